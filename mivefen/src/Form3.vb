' Edits the display settings kept in a text file beside the executable, stored one "Key:Value"
' line per setting. On load, ShowSelected builds the list of checked data items from Form1's check
' boxes, and ShowPara then fills the text boxes and radio buttons from the file. Saving checks the
' input with CheckValue and rewrites the whole file from the current controls. The save and the
' check both read strSelectIndex, so ShowSelected has to run before either of them.
Imports System.IO
Public Class Form3
    ''' <summary>
    ''' Comma-separated check box numbers such as "11,1,3". They are listed in ShowSelected's fixed
    ''' order (11, then 1-5, 12, 6-10, 13, 14), not in numeric order. The value is saved as ShowData
    ''' but is rebuilt from Form1 each time the form loads.
    ''' </summary>
    Public strSelectIndex As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Validation comes first, so rejected input leaves the existing file untouched.
        If CheckValue() = False Then Exit Sub
        Dim mypath As String
        Dim fsw As StreamWriter
        Dim strPara As String
        mypath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        strPara = Path.Combine(mypath, Form1.ParaFileName)
        ' CreateText replaces any existing file. It runs before the error trap is set, so a
        ' failure to create the file raises an exception here.
        fsw = File.CreateText(strPara)
        ' From here on, a failing write does not stop the remaining lines. The first error is
        ' reported through Err after Close.
        On Error Resume Next
        fsw.WriteLine("FontSize:" & txtFontSize.Text)
        fsw.WriteLine("FormTop:" & txtFormTop.Text)
        fsw.WriteLine("FormLeft:" & txtFormLeft.Text)
        fsw.WriteLine("ShowData:" & strSelectIndex)
        fsw.WriteLine("MapProgramFile:" & txtFormMapProgram.Text)
        fsw.WriteLine("RunFormWidth:" & txtRunFormWidth.Text)
        fsw.WriteLine("RunFormHeight:" & txtRunFormHeight.Text)
        ' Multi-line mode is saved as 1 and anything else as 0, which is how ShowPara reads it
        ' back.
        If rdMultiLine.Checked = True Then
            fsw.WriteLine("SingleOrMultiLine:1")
        Else
            fsw.WriteLine("SingleOrMultiLine:0")
        End If
        fsw.Close()
        If Err.Number = 0 Then
            MessageBox.Show("保存成功！")
        Else
            MessageBox.Show(Err.Description)
        End If
    End Sub

    Private Sub ShowSelected()
        ' Both outputs are cleared so that a repeated call does not add to the previous result.
        strSelectIndex = ""
        Label5.Text = ""
        If Form1.CheckBox11.Checked Then
            ' Each checked item adds a leading comma, and the block at the end strips the first
            ' one.
            Label5.Text = "," & Form1.Label11.Text
            strSelectIndex = ",11"
        End If
        If Form1.CheckBox1.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label1.Text
            strSelectIndex = strSelectIndex & ",1"
        End If
        If Form1.CheckBox2.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label2.Text
            strSelectIndex = strSelectIndex & ",2"
        End If
        If Form1.CheckBox3.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label3.Text
            strSelectIndex = strSelectIndex & ",3"
        End If
        If Form1.CheckBox4.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label4.Text
            strSelectIndex = strSelectIndex & ",4"
        End If
        If Form1.CheckBox5.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label5.Text
            strSelectIndex = strSelectIndex & ",5"
        End If
        If Form1.CheckBox12.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label12.Text
            strSelectIndex = strSelectIndex & ",12"
        End If

        If Form1.CheckBox6.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label6.Text
            strSelectIndex = strSelectIndex & ",6"
        End If
        If Form1.CheckBox7.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label7.Text
            strSelectIndex = strSelectIndex & ",7"
        End If
        If Form1.CheckBox8.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label8.Text
            strSelectIndex = strSelectIndex & ",8"
        End If
        If Form1.CheckBox9.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label9.Text
            strSelectIndex = strSelectIndex & ",9"
        End If
        If Form1.CheckBox10.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label10.Text
            strSelectIndex = strSelectIndex & ",10"
        End If
        If Form1.CheckBox13.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label13.Text
            strSelectIndex = strSelectIndex & ",13"
        End If
        If Form1.CheckBox14.Checked Then
            Label5.Text = Label5.Text & "," & Form1.Label14.Text
            strSelectIndex = strSelectIndex & ",14"
        End If
        ' Example: CheckBox11 and CheckBox3 checked give ",11,3". Mid(...,2) removes the first
        ' character, leaving "11,3", and Label5 is trimmed the same way. When nothing is checked,
        ' both stay empty.
        If strSelectIndex <> "" AndAlso strSelectIndex.Substring(0, 1) = "," Then
            strSelectIndex = Mid(strSelectIndex, 2)
            Label5.Text = Mid(Label5.Text, 2)
        End If

    End Sub

    Private Sub ShowPara()
        Dim mypath As String
        Dim fsr As StreamReader
        Dim strPara As String
        Dim str As String
        mypath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        strPara = Path.Combine(mypath, Form1.ParaFileName)

        ' If the file is missing or unreadable, the controls keep their designer values and only
        ' the error description is shown.
        On Error Resume Next
        fsr = File.OpenText(strPara)
        str = fsr.ReadLine()
        While Not (str Is Nothing)
            ' A line is matched when it contains the key anywhere, so every line is tested against
            ' every key. A line with no matching key, such as ShowData, is skipped.
            If str.IndexOf("FontSize") <> -1 Then
                txtFontSize.Text = GetPara(str)
            End If
            If str.IndexOf("FormTop") <> -1 Then
                txtFormTop.Text = GetPara(str)
            End If
            If str.IndexOf("FormLeft") <> -1 Then
                txtFormLeft.Text = GetPara(str)
            End If
            If str.IndexOf("MapProgramFile") <> -1 Then
                txtFormMapProgram.Text = GetPara(str)
            End If
            If str.IndexOf("RunFormWidth") <> -1 Then
                txtRunFormWidth.Text = GetPara(str)
            End If
            If str.IndexOf("RunFormHeight") <> -1 Then
                txtRunFormHeight.Text = GetPara(str)
            End If
            If str.IndexOf("SingleOrMultiLine") <> -1 Then
                Dim s As String
                s = GetPara(str)
                If s = "1" Then
                    '多行显示=1
                    rdMultiLine.Checked = True
                Else
                    rdSingleLine.Checked = True
                End If
            End If
            str = fsr.ReadLine()
        End While
        fsr.Close()
        If Err.Number <> 0 Then
            MessageBox.Show(Err.Description)
        End If
    End Sub
    ''' <summary>
    ''' IndexOf is zero-based and Mid is one-based, so i + 2 starts just after the first colon.
    ''' "FontSize:12" has its colon at index 8, so Mid(...,10) gives "12". With no colon, i is -1
    ''' and the whole line comes back. Only the first colon counts, so "MapProgramFile:C:\a.exe"
    ''' keeps the path intact.
    ''' </summary>
    Private Function GetPara(ByVal Para As String) As String
        Dim i As Long
        i = Para.IndexOf(":")
        Return Mid(Para, i + 2)
    End Function
    Private Sub Form3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.Text = "行云流水－行车数据设置"
        ' ShowSelected must run before any save so that strSelectIndex is set when CheckValue
        ' reads it.
        ShowSelected()
        ShowPara()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Function CheckValue() As Boolean
        ' At least one data item must be checked on Form1.
        If strSelectIndex.Trim = "" Then
            MessageBox.Show("请至少选择一项行车参数")
            Return False
        End If
        ' OrElse stops before Double.Parse when the text is not numeric, so Parse only sees
        ' numbers. The font size must be between 2 and 80 inclusive.
        If Not IsNumeric(txtFontSize.Text) OrElse (Double.Parse(txtFontSize.Text) < 2 Or Double.Parse(txtFontSize.Text) > 80) Then
            MessageBox.Show("字号大小超出范围")
            Return False
        End If
        ' Both margins must be between 1 and 500. Only these three fields and the selection are
        ' checked.
        If Not IsNumeric(txtFormTop.Text) OrElse (Double.Parse(txtFormTop.Text) < 1 Or Double.Parse(txtFormTop.Text) > 500) Then
            MessageBox.Show("上边距超出范围")
            Return False
        End If
        If Not IsNumeric(txtFormLeft.Text) OrElse (Double.Parse(txtFormLeft.Text) < 1 Or Double.Parse(txtFormLeft.Text) > 500) Then
            MessageBox.Show("左边距超出范围")
            Return False
        End If
        Return True
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        OpenFileDialog1.Filter = "exe file(*.exe)|*.exe|all file(*.*)|*.*"
        ' FilterIndex is one-based, so the dialog opens on the exe filter.
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.InitialDirectory = ""

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The chosen path only goes into the text box and is written to the file when the
            ' settings are saved.
            txtFormMapProgram.Text = OpenFileDialog1.FileName
        End If
    End Sub
End Class
