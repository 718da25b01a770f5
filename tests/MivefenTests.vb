Imports System.IO
Imports mivefen

''' <summary>
''' mivefen, started by Form1.Main, unregistered, the trip computer played by stubs/trip-computer.
''' </summary>
Public Class MivefenTests

    ''' <summary>
    ''' Text of the message box the unregistered program shows when its trial runs out;
    ''' EndsTheTrialAfter500ChecksumBytes compares program.Message() against it.
    ''' </summary>
    Private Const Expired As String = "您使用的是体验版，已超过允许的运行时间，程序将退出。"

    ''' <summary>
    ''' Each test that needs the program launches it through Form1.Main inside Running and then
    ''' reaches its forms through the returned object.
    ''' </summary>
    Private Shared Function Start() As Running
        Return New Running(AddressOf Form1.Main)
    End Function

    ''' <summary>
    ''' Casts program.Main to Form1 so the tests can reach its controls, which they mostly read and
    ''' change through program.Ui.
    ''' </summary>
    Private Shared Function Main(ByVal program As Running) As Form1
        Return CType(program.Main, Form1)
    End Function

    ''' <summary>
    ''' Parameter.txt is looked up beside the test assembly in
    ''' AppDomain.CurrentDomain.BaseDirectory, and the settings tests read and rewrite it there.
    ''' </summary>
    Private Shared Function Settings() As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Parameter.txt")
    End Function

    ''' <summary>
    ''' Runs the body with Parameter.txt as given (Nothing: as shipped), and puts the shipped one back.
    ''' </summary>
    Private Shared Sub WithSettings(ByVal content As String, ByVal body As Action)
        ' The file is read before anything changes it, so it must already exist; the Finally block
        ' writes this text back even when the body fails an assertion.
        Dim shipped As String = File.ReadAllText(Settings())
        Try
            ' Passing Nothing leaves the file untouched, so the body sees the shipped settings.
            If content IsNot Nothing Then File.WriteAllText(Settings(), content)
            body()
        Finally
            File.WriteAllText(Settings(), shipped)
        End Try
    End Sub

    ''' <summary>
    ''' Stands in for the map program: a script that leaves a mark when it starts.
    ''' </summary>
    Private Shared ReadOnly MapProgram As String = Path.Combine(Path.GetTempPath(), "map-program")

    ''' <summary>
    ''' Reads a value under HKEY_LOCAL_MACHINE at RegistryKeyName and returns Nothing when the key
    ''' is absent, so Assert.Null can check that nothing was stored.
    ''' </summary>
    Private Shared Function Registered(ByVal name As String) As Object
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegistryKeyName)
        Return If(key Is Nothing, Nothing, key.GetValue(name))
    End Function

    <Fact>
    Public Sub LoadsTheSavedSelectionWithNoErrorBox()
        Fresh(Sub()
                  Dim program As Running = Start()
                  Dim form As Form1 = Main(program)
                  Assert.Equal("寻找行车显示器", program.Ui(Function() form.Text))
                  ' No other open form means no error box came up while loading.
                  Assert.Empty(program.Ui(Function() Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToArray()))
                  ' Both the port combo box and the received-text box stay hidden.
                  Assert.False(program.Ui(Function() form.cboPort.Visible OrElse form.txtReceived.Visible))
                  ' Looks at CheckBox1 to CheckBox14 and expects exactly 1, 2, 6 and 13 ticked,
                  ' the same selection the save test writes back as ShowData:1,2,6,13 from the
                  ' shipped file.
                  Assert.Equal({1, 2, 6, 13}, program.Ui(Function() Enumerable.Range(1, 14).Where(Function(k) CType(form.Controls("CheckBox" & k), CheckBox).Checked).ToArray()))
              End Sub)
    End Sub

    <Fact>
    Public Sub FindsTheTripComputerAndShowsItsFrame()
        Fresh(Sub()
                  Using device As New TripComputer(Payload(3000))
                      Dim program As Running = Start()
                      Dim form As Form1 = Main(program)
                      ' Waits on the title instead of a fixed delay, because the port search
                      ' finishes only once the device answers.
                      WaitFor(Function() program.Ui(Function() form.Text = "找到行车显示器"), "the trip computer")
                      ' Once the device is found, Timer1 is off.
                      Assert.False(program.Ui(Function() form.Timer1.Enabled))
                      ' The twelve TextBoxes hold the fields of the frame built from
                      ' Payload(3000); the second one is the 3000 passed in.
                      Assert.Equal({"90", "3000", "-5", "5", "6", "60", "1234.5", "12.34", "6.66", "10:05", "1A2B", "13.94"},
                                   program.Ui(Function() Enumerable.Range(1, 12).Select(Function(k) form.Controls("TextBox" & k).Text).ToArray()))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ShowsNoBrokenFrameAndResyncs()
        ' A shared check, also run by VBGPSTestTests, given the entry point and a way to fetch the
        ' form that shows the fields.
        Fresh(Sub() CheckParser(AddressOf Form1.Main, Function() mivefen.My.MyProject.Forms.Form1))
    End Sub

    <Fact>
    Public Sub ColoursTheFieldsByDisplayIndexAlarmAndSign()
        Fresh(Sub() CheckColours(AddressOf Form1.Main, Function() mivefen.My.MyProject.Forms.Form1))
    End Sub

    <Fact>
    Public Sub UnpluggingWhileBytesWaitNeitherHangsNorRaises()
        ' Also hands over the port object and the tick handler of DataReceive, so the check can
        ' use the port and run the timer tick directly.
        Fresh(Sub() CheckUnplugging(AddressOf Form1.Main, Function() mivefen.My.MyProject.Forms.Form1, Function() DataReceive.COM1, AddressOf DataReceive.Form1_Timer1_Tick))
    End Sub

    <Fact>
    Public Sub LowersTheRemainingFuelByWhatTheTotalRises()
        Fresh(Sub()
                  Using line As New Line()
                      Dim program As Running = Start()
                      Dim form As Form1 = Main(program)
                      ' After Find, the form shows a frame built from Payload(1000), as the
                      ' run-window test also relies on.
                      Find(program, Function() form, line, 1000)
                      ' The remaining fuel is set by hand; the range in the next frame is worked
                      ' out from it.
                      program.Ui(Sub() form.TextBox13.Text = "50")
                      line.Send(Frame(Payload(1001)))
                      ' 750.75 over the remaining 50 gives 15.015 of range per unit of fuel.
                      WaitFor(Function() program.Ui(Function() form.TextBox14.Text = "750.75"), "the range")
                      ' Only the total field differs, besides the 1002; waiting for TextBox2 to
                      ' read 1002 makes sure this frame was handled before the fuel is read.
                      line.Send(Frame(Payload(1002, total:="05 06")))
                      WaitFor(Function() program.Ui(Function() form.TextBox2.Text = "1002"), "the next frame")
                      ' 50 − 49.48 = 0.52 is how far the total rose between the two frames, and
                      ' 49.48 × 15.015 ≈ 742.94 keeps the same ratio for the range.
                      Assert.Equal("49.48", program.Ui(Function() form.TextBox13.Text))
                      Assert.Equal("742.94", program.Ui(Function() form.TextBox14.Text))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub EndsTheTrialAfter500ChecksumBytes()
        Fresh(Sub()
                  ' The test relies on these 900 frames pushing the unregistered program past its
                  ' limit while it waits for the message.
                  Using device As New TripComputer(Payload(3000), count:=900, interval:="0.005")
                      Dim program As Running = Start()
                      Dim form As Form1 = Main(program)
                      Assert.Equal(Expired, program.Message())
                      ' After the message, IsPermitRun is False and the port is closed.
                      Assert.False(program.Ui(Function() form.IsPermitRun))
                      WaitFor(Function() Not DataReceive.COM1.IsOpen, "the port to close")
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub SettingsShowTheSelectionSaveAndPickTheMapProgram()
        Fresh(Sub() WithSettings(Nothing,
            Sub()
                Dim program As Running = Start()
                Dim form As Form1 = Main(program)
                ' Button1 on Form1 opens the settings form Form3.
                Dim settingsForm As Form3 = CType(program.Open(Function() form.Button1, GetType(Form3)), Form3)
                ' Values expected from the shipped Parameter.txt: the four selected field names,
                ' font size 12, top and left 10, width 400 and height 60.
                Assert.Equal({"水温,转速,车速,剩余油量", "12", "10", "10", "400", "60"},
                             program.Ui(Function() {settingsForm.Label5.Text, settingsForm.txtFontSize.Text, settingsForm.txtFormTop.Text,
                                                    settingsForm.txtFormLeft.Text, settingsForm.txtRunFormWidth.Text, settingsForm.txtRunFormHeight.Text}))

                ' The click is queued rather than made inside Ui, since the file dialog it opens
                ' stays up until the test answers it.
                program.ClickLater(Function() settingsForm.Button3)
                ' More than two open forms, Form1 and Form3, means the dialog is up.
                WaitFor(Function() program.Ui(Function() Application.OpenForms.Count > 2), "the file dialog")
                program.Ui(Sub()
                               ' The dialog's non-public fields fileNameComboBox and
                               ' openSaveButton are read by reflection on FileDialog, so a path
                               ' can be typed and Open pressed as a user would.
                               Dim dialogField As Func(Of String, Object) = Function(name) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(settingsForm.OpenFileDialog1)
                               CType(dialogField("fileNameComboBox"), ComboBox).Text = "/bin/sh"
                               CType(dialogField("openSaveButton"), Button).PerformClick()
                           End Sub)
                WaitFor(Function() program.Ui(Function() settingsForm.txtFormMapProgram.Text = "/bin/sh"), "the map program")

                ' 20 lies inside the accepted font-size range, unlike the 81 refused in
                ' SettingsRefuseWhatIsOutOfRange, so this save succeeds.
                program.Ui(Sub() settingsForm.txtFontSize.Text = "20")
                program.ClickLater(Function() settingsForm.Button1)
                Assert.Equal("保存成功！", program.Message())
                ' Saved lines in the order Form3 writes them: FontSize is the changed value,
                ' MapProgramFile is the path picked above, and SingleOrMultiLine stays 0.
                Assert.Equal({"FontSize:20", "FormTop:10", "FormLeft:10", "ShowData:1,2,6,13", "MapProgramFile:/bin/sh", "RunFormWidth:400", "RunFormHeight:60", "SingleOrMultiLine:0"},
                             File.ReadAllLines(Settings()))

                program.Ui(Sub() settingsForm.Button2.PerformClick())
                WaitFor(Function() program.Ui(Function() Not settingsForm.Visible), "Form3 to close")
            End Sub))
    End Sub

    <Fact>
    Public Sub SettingsRefuseWhatIsOutOfRange()
        Fresh(Sub() WithSettings(Nothing,
            Sub()
                Dim program As Running = Start()
                Dim form As Form1 = Main(program)
                Dim settingsForm As Form3 = CType(program.Open(Function() form.Button1, GetType(Form3)), Form3)
                ' Each triple is control name, value to enter and expected refusal text: font size
                ' 81 or empty, top 0 and left 501 are each outside their range.
                For Each refusal As String() In {({"txtFontSize", "81", "字号大小超出范围"}), ({"txtFontSize", "", "字号大小超出范围"}), ({"txtFormTop", "0", "上边距超出范围"}), ({"txtFormLeft", "501", "左边距超出范围"})}
                    Dim saved As String = program.Ui(Function() settingsForm.Controls(refusal(0)).Text)
                    program.Ui(Sub() settingsForm.Controls(refusal(0)).Text = refusal(1))
                    program.ClickLater(Function() settingsForm.Button1)
                    Assert.Equal(refusal(2), program.Message())
                    ' The valid value is put back so that the next case fails only on its own
                    ' field.
                    program.Ui(Sub() settingsForm.Controls(refusal(0)).Text = saved)
                Next
                program.Ui(Sub() settingsForm.Button2.PerformClick())

                ' Unticking every CheckBox on Form1 leaves the next save with an empty selection.
                program.Ui(Sub()
                               For Each box As CheckBox In form.Controls.OfType(Of CheckBox)()
                                   box.Checked = False
                               Next
                           End Sub)
                settingsForm = CType(program.Open(Function() form.Button1, GetType(Form3)), Form3)
                program.ClickLater(Function() settingsForm.Button1)
                Assert.Equal("请至少选择一项行车参数", program.Message())
                ' The refused saves leave the file at the shipped FontSize:12.
                Assert.Contains("FontSize:12", File.ReadAllLines(Settings()))
            End Sub))
    End Sub

    <Fact>
    Public Sub RunWindowFollowsTheFramesAndAClickOnItBringsForm1Back()
        ' Writes a shell script that touches the path plus .started, so the test can tell that the
        ' script ran.
        File.WriteAllText(MapProgram, "#!/bin/sh" & vbLf & "touch """ & MapProgram & ".started""" & vbLf)
        ' ACCESSPERMS sets every read, write and execute bit, so the script can be executed.
        Mono.Unix.Native.Syscall.chmod(MapProgram, Mono.Unix.Native.FilePermissions.ACCESSPERMS)
        ' Removes any mark left by an earlier run, so the final wait proves that this run started
        ' the script.
        File.Delete(MapProgram & ".started")
        ' Settings that show only fields 1 and 2 at left 20, top 30 and height 50, on a single
        ' line, with the script as the map program.
        Fresh(Sub() WithSettings("FontSize:12" & vbLf & "FormTop:30" & vbLf & "FormLeft:20" & vbLf & "ShowData:1,2" & vbLf & "MapProgramFile:" & MapProgram & vbLf &
                                 "RunFormWidth:300" & vbLf & "RunFormHeight:50" & vbLf & "SingleOrMultiLine:0" & vbLf,
            Sub()
                Using line As New Line()
                    Dim program As Running = Start()
                    Dim form As Form1 = Main(program)
                    Find(program, Function() form, line, 1000)
                    ' Button2 hides Form1 and shows the run window Form2.
                    program.Ui(Sub() form.Button2.PerformClick())
                    Dim run As Form2 = CType(program.Shown(GetType(Form2)), Form2)
                    Assert.False(program.Ui(Function() form.Visible))
                    Assert.True(program.Ui(Function() run.TopMost))
                    ' Left 20, top 30 and height 50 come from the settings written above.
                    Assert.Equal(New Rectangle(20, 30, 370, 50), program.Ui(Function() run.Bounds))
                    ' In single-line mode, each shown field is a label, a colon, the value and a
                    ' trailing space.
                    Assert.Equal("水温:90 转速:1000 ", program.Ui(Function() run.Label1.Text))
                    line.Send(Frame(Payload(2000)))
                    WaitFor(Function() program.Ui(Function() run.Label1.Text = "水温:90 转速:2000 "), "the run window to follow")

                    ' OnClick is protected on Control, so it is invoked by reflection to simulate
                    ' a click on the label.
                    program.Ui(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(run.Label1, {EventArgs.Empty}))
                    Assert.True(program.Ui(Function() form.Visible AndAlso Not run.Visible))

                    ' Switching the file to multi-line before pressing Button2 again shows that
                    ' the run window rereads Parameter.txt, after which each field ends with a
                    ' newline.
                    File.WriteAllText(Settings(), File.ReadAllText(Settings()).Replace("SingleOrMultiLine:0", "SingleOrMultiLine:1"))
                    program.Ui(Sub() form.Button2.PerformClick())
                    Assert.Equal("水温:90 " & vbNewLine & "转速:2000 " & vbNewLine, program.Ui(Function() run.Label1.Text))
                End Using
            End Sub))
        ' The wait comes last, after the program has run, so that the script has had time to leave
        ' its mark.
        WaitFor(Function() File.Exists(MapProgram & ".started"), "the map program")
    End Sub

    ''' <summary>
    ''' Enters the remaining fuel in Form5, opened by 剩余油量, and returns what the message box says.
    ''' </summary>
    Private Shared Function EnterRemainingFuel(ByVal program As Running, ByVal value As String) As String
        ' Button4 on Form1 opens Form5.
        Dim fuel As Form5 = CType(program.Open(Function() Main(program).Button4, GetType(Form5)), Form5)
        program.Ui(Sub() fuel.TextBox1.Text = value)
        program.ClickLater(Function() fuel.Button1)
        Return program.Message()
    End Function

    <Fact>
    Public Sub RemainingFuelIsSavedAndShown()
        Fresh(Sub()
                  Dim program As Running = Start()
                  Dim form As Form1 = Main(program)
                  Assert.Equal("保存剩余油量成功", EnterRemainingFuel(program, "35.5"))
                  WaitFor(Function() program.Ui(Function() form.TextBox13.Text = "35.5"), "the remaining fuel")
                  ' The value is stored under RemFuel as the same text that TextBox13 shows.
                  Assert.Equal("35.5", Registered("RemFuel"))
              End Sub)
    End Sub

    <Fact>
    Public Sub RemainingFuelRefusesWhatIsNoNumber()
        Fresh(Sub()
                  Dim program As Running = Start()
                  Dim form As Form1 = Main(program)
                  Assert.Equal("请输入正确的剩余油量", EnterRemainingFuel(program, "half"))
                  ' A refused entry leaves the remaining-fuel box empty.
                  Assert.Equal("", program.Ui(Function() form.TextBox13.Text))
              End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationShowsANewSerialNumberEachTime()
        Fresh(Sub()
                  Dim program As Running = Start()
                  Dim form As Form1 = Main(program)
                  Dim serials As New List(Of String)
                  ' Form4 is opened twice, with Button2 closing it in between, so that the two
                  ' serials can be compared.
                  For opening As Integer = 1 To 2
                      Dim registration As Form4 = CType(program.Open(Function() form.Button5, GetType(Form4)), Form4)
                      serials.Add(program.Ui(Function() registration.Label2.Text))
                      program.Ui(Sub() registration.Button2.PerformClick())
                      WaitFor(Function() program.Ui(Function() Not registration.Visible), "Form4 to close")
                  Next
                  ' Each serial is ten characters of lowercase hex digits and hyphens.
                  Assert.All(serials, Sub(serial) Assert.Matches("^[0-9a-f-]{10}$", serial))
                  Assert.NotEqual(serials(0), serials(1))
              End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesAnEmptyAShortAndAWrongCode()
        Fresh(Sub()
                  Dim program As Running = Start()
                  Dim form As Form1 = Main(program)
                  Dim registration As Form4 = CType(program.Open(Function() form.Button5, GetType(Form4)), Form4)
                  ' Empty, five characters, and ten letters outside the hex range each get their
                  ' own message, and none of them stores a RegCode.
                  For Each refusal As String() In {({"", "请输入产品注册码"}), ({"12345", "产品注册码长度有误，请重新输入"}), ({"ghijklmnop", "产品注册码有误，请重新输入"})}
                      program.Ui(Sub() registration.txtRegCode.Text = refusal(0))
                      program.ClickLater(Function() registration.Button1)
                      Assert.Equal(refusal(1), program.Message())
                  Next
                  Assert.Null(Registered("RegCode"))
              End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheFuelThatTheNextStartReads()
        Fresh(Sub()
                  ' The first body closes the program and the second starts it again, so the
                  ' second depends on what the first stored in the registry.
                  Using device As New TripComputer(Payload(3000))
                      Dim program As Running = Start()
                      Dim form As Form1 = Main(program)
                      WaitFor(Function() program.Ui(Function() form.TextBox8.Text = "12.34"), "the trip computer")
                      program.Ui(Sub() form.TextBox13.Text = "42")
                      program.Ui(Sub() form.Button3.PerformClick())
                      WaitFor(Function() form.IsDisposed, "Form1 to close")
                      ' Closing through Button3 has stored the remaining 42 and the last frame's
                      ' total 12.34 under RemFuel and TotalFuel, and closed the port.
                      Assert.Equal({"42", "12.34"}, {Registered("RemFuel"), Registered("TotalFuel")})
                      Assert.False(DataReceive.COM1.IsOpen)
                  End Using
              End Sub,
              Sub()
                  ' This frame carries a total that differs from the one saved by the first run.
                  Using device As New TripComputer(Payload(3000, total:="05 04"))
                      Dim program As Running = Start()
                      Dim form As Form1 = Main(program)
                      ' 41.50 is the saved 42 lowered by 0.50, the rise from the saved total 12.34
                      ' to this frame's total, as in LowersTheRemainingFuelByWhatTheTotalRises.
                      WaitFor(Function() program.Ui(Function() form.TextBox13.Text = "41.50"), "the fuel from the saved total")
                  End Using
              End Sub)
    End Sub

End Class
