''' <summary>
''' Lets the user enter a remaining fuel amount and accepts it only if IsNumeric passes. The value
''' is written as RemFuel under the HKLM key named by Form1.strRegUrl, then copied into
''' Form1.TextBox13, and the form closes.
''' </summary>
Public Class Form5

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "设置剩余油量"
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not IsNumeric(TextBox1.Text) Then
            MessageBox.Show("请输入正确的剩余油量")
            Exit Sub
        End If
        SaveToReg("保存剩余油量成功")
        Form1.TextBox13.Text = TextBox1.Text
        Me.Close()
    End Sub
    Private Sub SaveToReg(ByVal Msg As String)
        Dim mreg As Microsoft.Win32.RegistryKey
        mreg = Microsoft.Win32.Registry.LocalMachine

        Dim aKey As Microsoft.Win32.RegistryKey
        ' Errors don't throw here. A failed write still lets Button1_Click update Form1 and close,
        ' and only the message shown differs.
        On Error Resume Next
        aKey = mreg.OpenSubKey(Form1.strRegUrl, True)

        If aKey Is Nothing Then
            mreg.CreateSubKey(Form1.strRegUrl).Close()
            aKey = mreg.OpenSubKey(Form1.strRegUrl, True)
        End If
        aKey.SetValue("RemFuel", TextBox1.Text)
        aKey.Close()

        If Err.Number = 0 Then
            ' An empty Msg suppresses the success popup, while errors are still reported.
            If Msg <> "" Then
                MessageBox.Show(Msg)
            End If


        Else
            MessageBox.Show(Err.Description)
        End If

    End Sub
End Class
