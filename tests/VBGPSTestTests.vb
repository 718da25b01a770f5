<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' VBGPSTest, started by frmGPS.Main, the trip computer played by stubs/trip-computer.
''' </summary>
Public Class VBGPSTestTests

    ''' <summary>
    ''' In this program the twelve field TextBoxes sit on frmCar rather than the start form, so the
    ''' shared checks are given this accessor.
    ''' </summary>
    Private Shared Function FrmCar() As Form
        Return VBGPSTest.My.MyProject.Forms.frmCar
    End Function

    <Fact>
    Public Sub StartsWithOnlyTheShowButton()
        Fresh(Sub()
                  Dim program As New Running(AddressOf VBGPSTest.frmGPS.Main)
                  Dim gps As VBGPSTest.frmGPS = CType(program.Main, VBGPSTest.frmGPS)
                  Assert.Equal("寻找行车显示器", program.Ui(Function() gps.Text))
                  ' The visible controls, sorted by name, are just Button1 and the status label
                  ' staSerial.
                  Assert.Equal({"Button1", "staSerial"}, program.Ui(Function() gps.Controls.Cast(Of Control).Where(Function(c) c.Visible).Select(Function(c) c.Name).OrderBy(Function(n) n).ToArray()))
              End Sub)
    End Sub

    <Fact>
    Public Sub ShowButtonPutsFrmCarInPlaceOfFrmGPS()
        Fresh(Sub()
                  Dim program As New Running(AddressOf VBGPSTest.frmGPS.Main)
                  Dim gps As VBGPSTest.frmGPS = CType(program.Main, VBGPSTest.frmGPS)
                  program.Ui(Sub() gps.Location = New Point(60, 40))
                  program.Ui(Sub() gps.Button1.PerformClick())
                  Dim car As Form = program.Shown(GetType(VBGPSTest.frmCar))
                  ' frmCar opens at frmGPS's location of 60, 40, and frmGPS is hidden.
                  Assert.Equal(New Point(60, 40), program.Ui(Function() car.Location))
                  Assert.False(program.Ui(Function() gps.Visible))
              End Sub)
    End Sub

    <Fact>
    Public Sub FindsTheTripComputerAndShowsItsFrameOnFrmCar()
        Fresh(Sub()
                  Using device As New TripComputer(Payload(3000))
                      Dim program As New Running(AddressOf VBGPSTest.frmGPS.Main)
                      Dim gps As VBGPSTest.frmGPS = CType(program.Main, VBGPSTest.frmGPS)
                      ' Here the found status shows on staSerial instead of the form title.
                      WaitFor(Function() program.Ui(Function() gps.staSerial.Text = "找到行车显示器"), "the trip computer")
                      Assert.False(program.Ui(Function() gps.Timer1.Enabled))
                      ' The same values as in the mivefen test, read from frmCar.
                      Assert.Equal({"90", "3000", "-5", "5", "6", "60", "1234.5", "12.34", "6.66", "10:05", "1A2B", "13.94"},
                                   program.Ui(Function() Enumerable.Range(1, 12).Select(Function(k) FrmCar().Controls("TextBox" & k).Text).ToArray()))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ShowsNoBrokenFrameAndResyncs()
        Fresh(Sub() CheckParser(AddressOf VBGPSTest.frmGPS.Main, AddressOf FrmCar))
    End Sub

    <Fact>
    Public Sub ColoursTheFieldsByDisplayIndexAlarmAndSign()
        Fresh(Sub() CheckColours(AddressOf VBGPSTest.frmGPS.Main, AddressOf FrmCar))
    End Sub

    <Fact>
    Public Sub UnpluggingWhileBytesWaitNeitherHangsNorRaises()
        Fresh(Sub()
                  ' COM1 and Timer1_Tick are non-public members of frmGPS, so they are reached by
                  ' reflection on the default frmGPS instance.
                  Dim gps As Func(Of Object) = Function() VBGPSTest.My.MyProject.Forms.frmGPS
                  Dim own As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                  CheckUnplugging(AddressOf VBGPSTest.frmGPS.Main, AddressOf FrmCar, Function() GetType(VBGPSTest.frmGPS).GetProperty("COM1", own).GetValue(gps()),
                                  Sub() GetType(VBGPSTest.frmGPS).GetMethod("Timer1_Tick", own).Invoke(gps(), {Nothing, EventArgs.Empty}))
              End Sub)
    End Sub

End Class
