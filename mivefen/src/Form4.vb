Imports Microsoft.Win32
Public Class Form4
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "注册"
        Button3.Visible = False
        ' A new serial is generated each time the form loads. The accepted code is derived from
        ' whatever serial is shown, so reopening the form changes which code passes.
        Label2.Text = getGUID()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Nothing is written to the registry unless the code matches the serial shown.
        If Not CheckValue() Then Exit Sub
        Dim mreg As RegistryKey
        mreg = Registry.LocalMachine

        Dim aKey As RegistryKey
        ' From here on, a failing open, create or SetValue doesn't throw. Err.Number, checked
        ' after both writes, decides which message appears.
        On Error Resume Next
        aKey = mreg.OpenSubKey(Form1.strRegUrl, True)

        If aKey Is Nothing Then
            mreg.CreateSubKey(Form1.strRegUrl)
            aKey = mreg.OpenSubKey(Form1.strRegUrl, True)
        End If
        aKey.SetValue("SN", Label2.Text)
        aKey.SetValue("RegCode", txtRegCode.Text)
        If Err.Number = 0 Then
            MessageBox.Show("注册成功")
        Else
            MessageBox.Show(Err.Description)
        End If

        aKey.Close()
        mreg.Close()
    End Sub
    Private Function getGUID() As String
        getGUID = System.Guid.NewGuid.ToString()
        ' This keeps 10 characters starting at index 3 of the default 8-4-4-4-12 GUID text, so the
        ' serial includes the hyphen at index 8.
        getGUID = getGUID.Substring(3, 10)
    End Function
    Private Function CheckValue() As Boolean
        If txtRegCode.Text = "" Then
            MessageBox.Show("请输入产品注册码")
            Return False
        End If

        ' Length is checked on the untrimmed text, so a code with surrounding spaces fails here
        ' even though the comparison below trims.
        If txtRegCode.Text.Length <> 10 Then
            MessageBox.Show("产品注册码长度有误，请重新输入")
            Return False
        End If

        ' The expected code is characters 3 to 12 of Form1.GetMD5String applied to the shown
        ' serial, and the comparison is case-sensitive.
        If Form1.GetMD5String(Label2.Text).Substring(3, 10) <> txtRegCode.Text.Trim Then
            MessageBox.Show("产品注册码有误，请重新输入")
            Return False
        End If

        Return True
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    '测试读取注册表的类
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim mreg As RegistryKey
        mreg = Registry.LocalMachine
        Dim aKey As RegistryKey

        ' The key is opened read-only and shows the values written by this form and by Form5.
        aKey = mreg.OpenSubKey(Form1.strRegUrl, False)
        If aKey Is Nothing Then
            MessageBox.Show("未创建")
        Else
            MessageBox.Show("SN:" + aKey.GetValue("SN") + vbNewLine + "RegCode:" + aKey.GetValue("RegCode") + vbNewLine + "RemFuel:" + aKey.GetValue("RemFuel") + vbNewLine + "TotalFuel:" + aKey.GetValue("TotalFuel"))

        End If

        aKey.Close()
        mreg.Close()
    End Sub
End Class
