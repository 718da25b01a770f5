''' <summary>
''' Shows the values of the fields ticked on Form1 as text in a single always-on-top label, and a
''' tap on it returns to Form1. InitForm reads the window position, font size and run-size settings
''' from Form1, fills the label through ShowRunData, and then sizes the label and the window.
''' Tapping the form or the label shows Form1, hides this form and brings back the Windows CE
''' taskbar through the coredll imports. The class has no fields of its own, so every setting and
''' value it displays is read from Form1.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Windows CE window lookup by class name. It returns the handle as an Integer, which the click
    ''' handler passes directly to ShowWindow.
    ''' </summary>
    <Runtime.InteropServices.DllImport("coredll.dll")> _
Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    End Function
    '使窗口无效的api
    <Runtime.InteropServices.DllImport("coredll.dll")> _
    Friend Shared Function EnableWindow(ByVal hwnd As Integer, ByVal fEnable As Integer) As Integer
    End Function
    '用于隐藏窗口的 API函数
    <Runtime.InteropServices.DllImport("coredll.dll")> _
    Friend Shared Function ShowWindow(ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    End Function
    ''' <summary>
    ''' This handles taps on both the form and its label, so the whole visible area acts as the way
    ''' back to Form1.
    ''' </summary>
    Private Sub Form2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click, Label1.Click
        Form1.Show()
        Me.Hide()
        Dim HPDA As Integer
        Dim r As Integer
        '获取句柄
        HPDA = FindWindow("HHTaskBar", vbNullString)
        '显示任务栏
        r = ShowWindow(HPDA, 1)
    End Sub
    ''' <summary>
    ''' Rebuilds Label1 from Form1's checked rows in a fixed order: 11, 1 to 5, 12, 6 to 10, 13, 14.
    ''' Each row is written as "label:value " plus a separator. For two checked rows A=x and B=y,
    ''' mode "1" gives each row on its own line, and any other mode gives "A:x B:y " on one line.
    ''' </summary>
    Sub ShowRunData()
        Dim TmpSingleOrMultiLine As String = ""
        Label1.Text = ""
        ' Any value other than "1" leaves the separator empty, so the rows are divided only by the
        ' trailing space.
        If Form1.SingleOrMultiLine = "1" Then
            TmpSingleOrMultiLine = vbNewLine
        End If
        '先逐项遍历
        If Form1.CheckBox11.Checked Then
            ' Assigning here has the same effect as appending, because Label1 was cleared just
            ' above.
            Label1.Text = Form1.Label11.Text & ":" & Form1.TextBox11.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox1.Checked Then
            Label1.Text = Label1.Text & Form1.Label1.Text & ":" & Form1.TextBox1.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox2.Checked Then
            Label1.Text = Label1.Text & Form1.Label2.Text & ":" & Form1.TextBox2.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox3.Checked Then
            Label1.Text = Label1.Text & Form1.Label3.Text & ":" & Form1.TextBox3.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox4.Checked Then
            Label1.Text = Label1.Text & Form1.Label4.Text & ":" & Form1.TextBox4.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox5.Checked Then
            Label1.Text = Label1.Text & Form1.Label5.Text & ":" & Form1.TextBox5.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox12.Checked Then
            Label1.Text = Label1.Text & Form1.Label12.Text & ":" & Form1.TextBox12.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox6.Checked Then
            Label1.Text = Label1.Text & Form1.Label6.Text & ":" & Form1.TextBox6.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox7.Checked Then
            Label1.Text = Label1.Text & Form1.Label7.Text & ":" & Form1.TextBox7.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox8.Checked Then
            Label1.Text = Label1.Text & Form1.Label8.Text & ":" & Form1.TextBox8.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox9.Checked Then
            Label1.Text = Label1.Text & Form1.Label9.Text & ":" & Form1.TextBox9.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox10.Checked Then
            Label1.Text = Label1.Text & Form1.Label10.Text & ":" & Form1.TextBox10.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox13.Checked Then
            Label1.Text = Label1.Text & Form1.Label13.Text & ":" & Form1.TextBox13.Text & " " & TmpSingleOrMultiLine
        End If
        If Form1.CheckBox14.Checked Then
            Label1.Text = Label1.Text & Form1.Label14.Text & ":" & Form1.TextBox14.Text & " " & TmpSingleOrMultiLine
        End If
    End Sub
    Sub InitForm()
        '无滚动条
        Me.AutoScroll = False
        Me.TopMost = True
        Me.Text = "行云流水"
        Me.Top = Form1.FormTop
        Me.Left = Form1.FormLeft
        Label1.Location = New Point(1, 1)
        ' The font is applied before ShowRunData fills in the text.
        Label1.Font = New Drawing.Font("宋体", Form1.FontSize, FontStyle.Regular)
        Label1.Text = ""
        ShowRunData()
        ' The label's size comes from Form1's stored run dimensions plus 70 in width, not from the
        ' length of the text. Longer text is not grown to fit.
        Label1.Width = Form1.RunFormWidth + 70
        Label1.Height = Form1.RunFormHeight
        Me.Top = Form1.FormTop
        Me.Left = Form1.FormLeft
        ' The window takes the label's size, so the label, placed at (1,1), fills the form, and
        ' taps land on the click handler.
        Me.Width = Label1.Size.Width
        Me.Height = Label1.Size.Height
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
