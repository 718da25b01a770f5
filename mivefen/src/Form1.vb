Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Reflection
Public Class Form1

    Private Declare Function FindWindow Lib "coredll.dll" Alias "FindWindow" (ByVal lpClassName As String, _
                            ByVal lpWindowName As String) As Int32
    Friend Declare Function EnableWindow Lib "coredll.dll" Alias "EnableWindow" (ByVal hwnd As Integer, ByVal fEnable As Integer) As Integer
    Friend Declare Function ShowWindow Lib "coredll.dll" Alias "ShowWindow" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    Public ParaFileName As String = "Parameter.txt"    '运行参数文件名
    Public FontSize As Integer
    Public FormTop As Integer
    Public FormLeft As Integer
    Public MapProgramFile As String = ""       '地图程序文件
    Public RunFormWidth As Integer
    Public RunFormHeight As Integer
    Public SingleOrMultiLine As String = ""       '多行显示＝０，单行显示＝１
    Private RunTime As Int16 = 3     '已经运行的次数,运行三次后退出，用于体验版

    Private IsRegProduct As Boolean          '是否是注册版
    Public strRegUrl As String = "software\torneria"

    Public LastTotalRuel As String '启动时重新记录的总耗油量

    Public Const AlarmMile As Int16 = 50     '报警的里程
    Public IsPermitRun As Boolean = True    '是否允许运行，体验版到时间的时候会置为False,注册版始终是True

    ''' <summary>
    ''' Rereads the parameter file so that the values are current when Form2.InitForm is called
    ''' after Form2 is shown. If the map program cannot be started (for example, when MapProgramFile
    ''' is empty), the error text is shown with a prompt to choose one. Form1 hides in either case,
    ''' because On Error Resume Next carries on past the failure.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GetRunPara()

        Form2.Show()
        Form2.InitForm()

        On Error Resume Next
        System.Diagnostics.Process.Start(MapProgramFile, "")
        If Err.Number <> 0 Then
            MessageBox.Show(Err.Description & vbCrLf & "请先指定地图程序")
        End If
        Me.Hide()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form3.ShowDialog()
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' The fuel values are saved only when TextBox13 holds a nonzero number. For example,
        ' "12.5" is saved, but a blank, "0" or "abc" skips SaveToReg1.
        If (TextBox13.Text.Trim <> "" And TextBox13.Text <> "0" And IsNumeric(TextBox13.Text)) Then
            SaveToReg1()
        End If

        ' The port is closed only after the fuel values have been written.
        DataReceive.COM1.Close()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboPort.Visible = False
        txtReceived.Visible = False

        ' Passing 0 also loads the saved RemFuel into TextBox13 and TotalFuel into LastTotalRuel,
        ' before the serial port is set up below.
        IsRegProduct = CheckReg(0)

        GetRunPara()
        WindowState = FormWindowState.Maximized
        If Not IsRegProduct Then
            Me.Text = "行云流水(体验版)－行车数据显示"
        Else
            Me.Text = "行云流水－行车数据显示"
        End If

        DataReceive.ComPortInit()


    End Sub


    ''' <summary>
    ''' Reads "Key:value" lines from ParaFileName in the executable's folder, not the working
    ''' directory. A missing file or a bad number does not stop the method: execution resumes at the
    ''' next statement, and the error's description is shown after the loop.
    ''' </summary>
    Private Sub GetRunPara()
        '取得数据显示设置
        Dim filepath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim File As String = System.IO.Path.Combine(filepath, ParaFileName)
        Dim Sr As System.IO.StreamReader
        Dim str As String
        Dim ii As Integer
        Dim ShowData As String = ""

        On Error Resume Next
        Sr = System.IO.File.OpenText(File)
        str = Sr.ReadLine()
        While Not str Is Nothing
            ' IndexOf is 0-based and Mid is 1-based, so Mid(str, ii + 2) starts just after the
            ' colon. For "FontSize:12", ii is 8 and Mid(str, 10) gives "12". Each key is matched
            ' anywhere in the line, so a line that contains two key names sets both fields.
            ii = str.IndexOf(":")
            If str.IndexOf("FontSize") <> -1 Then FontSize = Int(Mid(str, ii + 2))
            If str.IndexOf("FormTop") <> -1 Then FormTop = Int(Mid(str, ii + 2))
            If str.IndexOf("FormLeft") <> -1 Then FormLeft = Int(Mid(str, ii + 2))
            If str.IndexOf("ShowData") <> -1 Then ShowData = Mid(str, ii + 2)
            If str.IndexOf("MapProgramFile") <> -1 Then MapProgramFile = Mid(str, ii + 2)
            If str.IndexOf("RunFormWidth") <> -1 Then RunFormWidth = Int(Mid(str, ii + 2))
            If str.IndexOf("RunFormHeight") <> -1 Then RunFormHeight = Int(Mid(str, ii + 2))
            If str.IndexOf("SingleOrMultiLine") <> -1 Then SingleOrMultiLine = Mid(str, ii + 2)
            str = Sr.ReadLine()
        End While
        Sr.Close()

        If Err.Number <> 0 Then
            MessageBox.Show(Err.Description)
        End If

        ' ShowData is a comma-separated list such as "1,3,14", which checks boxes 1, 3 and 14.
        ' Entries with spaces, such as " 3", match no case. Boxes are only ever checked here,
        ' never cleared, so a box checked before this call stays checked.
        Dim rr() As String = ShowData.Split(",")
        For ii = 0 To rr.Length - 1
            Select Case rr(ii)
                Case "1"
                    CheckBox1.Checked = True
                Case "2"
                    CheckBox2.Checked = True
                Case "3"
                    CheckBox3.Checked = True
                Case "4"
                    CheckBox4.Checked = True
                Case "5"
                    CheckBox5.Checked = True
                Case "6"
                    CheckBox6.Checked = True
                Case "7"
                    CheckBox7.Checked = True
                Case "8"
                    CheckBox8.Checked = True
                Case "9"
                    CheckBox9.Checked = True
                Case "10"
                    CheckBox10.Checked = True
                Case "11"
                    CheckBox11.Checked = True
                Case "12"
                    CheckBox12.Checked = True
                Case "13"
                    CheckBox13.Checked = True
                Case "14"
                    CheckBox14.Checked = True
            End Select
        Next ii
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hashes the string's bytes in the system's default encoding and returns the digest as 32
    ''' lowercase hex characters, two per byte. CheckReg compares a slice of this against the stored
    ''' RegCode.
    ''' </summary>
    Public Function GetMD5String(ByVal StrSource As String) As String
        Dim md5Hasher As MD5 = System.Security.Cryptography.MD5.Create()
        Dim virtuBytes As Byte() = md5Hasher.ComputeHash(Encoding.Default.GetBytes(StrSource))

        Dim StrTarget As New System.Text.StringBuilder()
        For i As Integer = 0 To virtuBytes.Length - 1
            StrTarget.Append(virtuBytes(i).ToString("x2"))
        Next
        Return StrTarget.ToString()
    End Function

    Public Sub ChecknQuit()
        ' The condition reduces to IsRegProduct Or IsPermitRun. After that, the method also
        ' returns while Form4 is shown in its normal state. Otherwise it makes Form1 visible,
        ' shows the trial message and closes COM1.
        If IsRegProduct Or (Not IsRegProduct And IsPermitRun) Then
            Exit Sub
        End If

        If Form4.Visible And Form4.WindowState = FormWindowState.Normal Then
            Exit Sub
        End If
        If Not Me.Visible Then
            Me.Show()
        End If
        MessageBox.Show("您使用的是体验版，已超过允许的运行时间，程序将退出。")
        DataReceive.COM1.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped first, so a message box below cannot let another tick run inside
        ' this one. It is restarted only on the two branches that allow the program to keep
        ' running.
        Timer1.Enabled = False

        If IsRegProduct Or (Not IsRegProduct And IsPermitRun) Then
            Timer1.Enabled = True
        Else
            If Form4.Visible And Form4.WindowState = FormWindowState.Normal Then
                Timer1.Enabled = True
            Else
                MessageBox.Show("您使用的是体验版，已超过允许的运行时间，程序将退出。")
                On Error Resume Next
                Me.Dispose()
            End If
        End If

        ' The DataReceive tick and the Form2 refresh run on every tick, whichever branch was taken
        ' above.
        DataReceive.Form1_Timer1_Tick()

        If Form2.Visible Then
            Form2.ShowRunData()
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Form4.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the key under HKLM read-only; a missing key means the product is unregistered. The
    ''' product counts as registered when ten characters of the MD5 hex of SN, starting at index 3,
    ''' equal RegCode. For example, a hash beginning "0123456789abcdef" yields "3456789abc".
    ''' </summary>
    Public Function CheckReg(ByVal FirstCheck As Int16) As Boolean
        Dim reg As RegistryKey = Registry.LocalMachine
        Dim regkey As RegistryKey = reg.OpenSubKey(strRegUrl, False)

        If regkey Is Nothing Then
            Return False
        Else
            If FirstCheck = 0 Then
                TextBox13.Text = regkey.GetValue("RemFuel")
                LastTotalRuel = regkey.GetValue("TotalFuel")
            End If

            ' A value that is absent comes back as Nothing, which compares equal to "" here, so a
            ' missing SN or RegCode also means unregistered.
            If regkey.GetValue("SN") = "" Or regkey.GetValue("RegCode") = "" Then
                Return False
            End If

            If GetMD5String(regkey.GetValue("SN")).Substring(3, 10) = regkey.GetValue("RegCode") Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Form5.ShowDialog()
    End Sub


    ''' <summary>
    ''' Opens the key for writing, creating it and reopening it if it does not exist, then stores
    ''' RemFuel. Msg is shown only when no error occurred and Msg is not empty; otherwise the
    ''' error's description is shown.
    ''' </summary>
    Private Sub SaveToReg(ByVal Msg As String)

        Dim reg As RegistryKey = Registry.LocalMachine
        Dim regkey As RegistryKey

        On Error Resume Next

        regkey = reg.OpenSubKey(strRegUrl, True)

        If regkey Is Nothing Then
            reg.CreateSubKey(strRegUrl)
            regkey = reg.OpenSubKey(strRegUrl, True)    '先创建后打开
        End If

        regkey.SetValue("RemFuel", TextBox13.Text)

        If Err.Number = 0 Then
            If Not Msg = "" Then
                MessageBox.Show(Msg)
            End If
        Else
            MessageBox.Show((Err.Description))
        End If

        regkey.Close()
        reg.Close()

    End Sub

    ''' <summary>
    ''' Used on closing. Unlike SaveToReg, it writes both RemFuel and TotalFuel, and it reports only
    ''' errors.
    ''' </summary>
    Private Sub SaveToReg1()

        Dim reg As RegistryKey = Registry.LocalMachine
        Dim regkey As RegistryKey

        On Error Resume Next

        regkey = reg.OpenSubKey(strRegUrl, True)

        If regkey Is Nothing Then
            reg.CreateSubKey(strRegUrl)
            regkey = reg.OpenSubKey(strRegUrl, True)    '先创建后打开
        End If

        regkey.SetValue("RemFuel", TextBox13.Text)
        regkey.SetValue("TotalFuel", TextBox8.Text)

        If Err.Number <> 0 Then
            MessageBox.Show((Err.Description))
        End If

        regkey.Close()
        reg.Close()

    End Sub

    Public Shared Sub Main()
        ' Runs the message loop on the default instance of Form1, which is the same instance that
        ' Form1 refers to elsewhere in the program.
        Application.Run(My.Forms.Form1)
    End Sub

End Class
