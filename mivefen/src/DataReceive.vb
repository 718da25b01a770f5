' Finds the serial port on which a device sends fixed 28-byte frames at 1200 baud, then parses
' those frames and shows their fields on Form1. ComPortInit fills the port list, opens the first
' port and starts Timer1. Form1_Timer1_Tick then moves to the next port each time it runs, until
' updateTextBox completes a frame and disables the timer. DataReceived queues updateTextBox on the
' UI thread, which drains the port into the 256-byte ring dataRead and steps a frame state machine
' held in frameStep, frameChecksum, frameByte, readCounter and processCounter. A successful open
' resets these fields to zero. Each complete frame is decoded into text boxes and colours, and
' ShowRuel and CheckRegAgain update a derived reading and a permission flag.
Imports System.IO.Ports

Module DataReceive

    Delegate Sub myDelegate() 'A delegate for the UI
    Public WithEvents COM1 As New IO.Ports.SerialPort
    Private n, i As Integer
    Private isHex As Boolean
    ''' <summary>
    ''' frameStep is the parser state: 0 waits for the 0xFF header, 1 for 0xFE, 2 to 24 collect
    ''' payload, 25 is the checksum, 26 and 27 are the 0xFF 0xFD trailer, and 28 means a whole
    ''' frame.
    ''' </summary>
    Public frameStep, frameChecksum As Byte
    ''' <summary>
    ''' Holds the 28 bytes (indices 0 to 27) of the frame being assembled, in wire order.
    ''' </summary>
    Public frameByte(27) As Byte
    ''' <summary>
    ''' The ring has 256 entries so that the Byte counters below index it directly and wrap through
    ''' addbyte at the same point as the ring.
    ''' </summary>
    Public dataRead(255) As Byte
    ''' <summary>
    ''' readCounter is where the next received byte goes, and processCounter is the next byte the
    ''' parser examines; when they are equal, every stored byte has been parsed.
    ''' </summary>
    Public readCounter, processCounter As Byte
    Private arrPort() As String
    Private IsFirst As Boolean = True
    ''' <summary>
    ''' Counts calls to CheckRegAgain so the registration check runs only periodically.
    ''' </summary>
    Private framecounter As Integer = 0            'vb.net2003 中为0

    Private LastTotalRuel As String
    ''' <summary>
    ''' True while updateTextBox is in ChecknQuit. DataReceived queues updateTextBox without waiting,
    ''' so a call can start inside the message box that ChecknQuit shows; that call returns at once.
    ''' </summary>
    Private IsCheckingQuit As Boolean
    ''' <summary>
    ''' Every UI read and write in this module goes through this reference to Form1.
    ''' </summary>
    Private FrmCar As Form1 = Form1

    ''' <summary>
    ''' The port list is filled only here; if no port exists, the timer is not started and no
    ''' scanning happens.
    ''' </summary>
    Public Sub ComPortInit()
        Dim arrPort() As String
        Dim n As Integer
        FrmCar.Text = "寻找行车显示器"
        Try
            arrPort = SerialPort.GetPortNames
            If arrPort.Length > 0 Then
                For n = 0 To arrPort.Length - 1
                    FrmCar.cboPort.Items.Add(arrPort(n))
                Next
                FrmCar.cboPort.SelectedIndex = 0
                ''' Initialize COM1
                COM1.PortName = FrmCar.cboPort.SelectedItem.ToString
                COM1.BaudRate = 1200
                COM1.Parity = IO.Ports.Parity.None
                COM1.Encoding = System.Text.Encoding.Unicode
                ' A failed Open is swallowed but the timer still starts, so the next tick simply
                ' tries the following port.
                Try
                    If COM1.IsOpen Then COM1.Close()
                    COM1.Open()
                    FrmCar.txtReceived.Text = ""
                    frameStep = 0
                    readCounter = 0
                    processCounter = 0
                Catch myError As Exception
                End Try
                ' One-second ticks give each port about a second to deliver a valid frame before
                ' the scan moves on.
                FrmCar.Timer1.Interval = 1000
                FrmCar.Timer1.Enabled = True
            End If
        Catch ex1 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Raised on a serial worker thread; BeginInvoke queues the parser on the UI thread because it
    ''' writes to the form's controls. It does not wait for it: Close waits for this handler.
    ''' </summary>
    Private Sub DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles COM1.DataReceived
        'Put a delegate call in here, seems to be the common way of doing updates and the like in here
        'this is what actually updates the text box for us
        FrmCar.txtReceived.BeginInvoke(New myDelegate(AddressOf updateTextBox), New Object() {})
    End Sub

    ''' <summary>
    ''' Adds a signed step to a ring index and wraps the result into 0 to 255. For example,
    ''' addbyte(255, 1) = 0, and addbyte(5, -23) gives -18, which becomes (256 - 18) Mod 256 = 238.
    ''' It also serves as the running mod-256 checksum.
    ''' </summary>
    Private Function addbyte(ByVal byte1 As Byte, ByVal int1 As Short) As Byte
        If ((int1 + byte1) >= 0) Then
            addbyte = (int1 + byte1) Mod 256
        Else
            addbyte = (256 - ((0 - int1 - byte1) Mod 256)) Mod 256
        End If
    End Function

    ''' <summary>
    ''' Drains everything waiting on COM1 and feeds each byte through the frame state machine. On
    ''' every completed frame it decodes the fields onto Form1, and afterwards it calls ChecknQuit
    ''' once.
    ''' </summary>
    Public Sub updateTextBox()
        Dim Value(999) As Byte
        Dim ReadI As Integer
        Dim hexstr As String
        Dim hexstr1 As String
        Dim DisplayItem As String
        Dim temp() As String
        Dim DisplayData As String
        Dim i As Integer
        ReDim temp(27)
        If IsCheckingQuit Then Exit Sub
        ' BytesToRead is converted to Boolean here, so the loop runs until the port reports zero
        ' bytes or is closed.
        While COM1.IsOpen AndAlso COM1.BytesToRead()
            ' Value holds 1000 bytes, so at most 1000 are requested per Read; ReadI is the count
            ' actually read.
            If COM1.BytesToRead() > 1000 Then
                ReadI = COM1.Read(Value, 0, 1000)
            Else
                ReadI = COM1.Read(Value, 0, COM1.BytesToRead())
            End If
            If ReadI > 1000 Then
                ReadI = 1000
            End If
            Dim str As String = ""
            If ReadI > 0 Then
                For i = 0 To ReadI - 1 Step 1
                    ' The byte is stored before parsing, and the inner loop then parses until it
                    ' catches up. Because of this, at most the few bytes rewound on a failed frame
                    ' are pending, well under the 256-entry ring.
                    dataRead(readCounter) = Value(i)
                    readCounter = addbyte(readCounter, 1)
                    While processCounter <> readCounter
                        If frameStep = 0 Then
                            If dataRead(processCounter) = 255 Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)

                            End If
                            ' Bytes other than 0xFF are skipped one at a time while hunting for a
                            ' header.
                            processCounter = addbyte(processCounter, 1)
                        ElseIf frameStep = 1 Then
                            If (dataRead(processCounter) = 254) Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                ' The checksum covers only the 23 payload bytes at frame positions
                                ' 2 to 24, not the header.
                                frameChecksum = 0
                                processCounter = addbyte(processCounter, 1)
                            Else
                                ' processCounter is not advanced, so the same byte is retested in
                                ' state 0 as a possible new header. For example, in FF FF FE the
                                ' second FF restarts the frame.
                                frameStep = 0
                            End If
                        ElseIf frameStep < 25 Then
                            frameByte(frameStep) = dataRead(processCounter)
                            frameChecksum = addbyte(frameChecksum, dataRead(processCounter))
                            frameStep = addbyte(frameStep, 1)
                            processCounter = addbyte(processCounter, 1)
                        ElseIf frameStep = 25 Then
                            ' This runs once for each candidate frame that reaches its checksum
                            ' byte, whether or not the checksum then matches.
                            CheckRegAgain()
                            If dataRead(processCounter) = frameChecksum Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                processCounter = addbyte(processCounter, 1)
                            Else
                                frameStep = 0
                                ' processCounter is at frame offset 25 here, so stepping back 23
                                ' resumes scanning at offset 2, the first payload byte, in case a
                                ' real header lies inside the rejected frame.
                                processCounter = addbyte(processCounter, -23)
                            End If
                        ElseIf frameStep = 26 Then
                            If dataRead(processCounter) = 255 Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                processCounter = addbyte(processCounter, 1)
                            Else
                                frameStep = 0
                                ' From offset 26, stepping back 24 also lands on offset 2.
                                processCounter = addbyte(processCounter, -24)
                            End If
                        ElseIf frameStep = 27 Then
                            If dataRead(processCounter) = 253 Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                processCounter = addbyte(processCounter, 1)
                            Else
                                frameStep = 0
                                ' From offset 27, stepping back 25 again lands on offset 2.
                                processCounter = addbyte(processCounter, -25)
                            End If
                        Else
                            frameStep = 0
                        End If
                        hexstr = Hex(Value(i))
                        If Len(hexstr) < 2 Then
                            hexstr = "0" & hexstr
                        End If
                        str = str & hexstr & " "
                        ' A frame is complete only after the 0xFD trailer moves frameStep to 28.
                        ' Disabling Timer1 then stops the port scan on the port that produced it.
                        If frameStep = 28 Then
                            FrmCar.Timer1.Enabled = False
                            hexstr1 = ""
                            FrmCar.Text = "找到行车显示器"
                            ' frameStep doubles as the loop index over the 28 stored bytes and is
                            ' reset afterwards so parsing restarts at the header.
                            frameStep = 0
                            Do
                                hexstr = Hex(frameByte(frameStep))
                                If Len(hexstr) < 2 Then
                                    hexstr = "0" & hexstr
                                End If
                                hexstr1 = hexstr1 & hexstr & " "
                                frameStep = frameStep + 1
                            Loop While frameStep <= 27
                            frameStep = 0
                            ' hexstr1 ends with a space, so the split gives one extra empty entry,
                            ' and temp(k) is the two-digit hex text of frameByte(k).
                            temp = hexstr1.Split(New [Char]() {" "c})
                            ' The two bytes are shown as their hex digits rather than as a number.
                            ' For example, 0x12 and 0x05 become "1205".
                            FrmCar.TextBox11.Text = Hex1(frameByte(2)) & Hex1(frameByte(3))       'Year
                            ' Multi-byte fields are big-endian. For example, 0x30 0x39 gives
                            ' 12345, and dividing by 1000 shows 12.345.
                            FrmCar.TextBox12.Text = ConvertData_byte(frameByte(4) * 256 + frameByte(5), 1000)       'V1
                            ' Signed fields use two's complement. For example, 0xFF 0x38 is 65336,
                            ' giving (65536 - 65336) / 10 = "-20".
                            FrmCar.TextBox1.Text = ConvertData_Sign_byte(frameByte(6) * 256 + frameByte(7), 10)      'V2
                            FrmCar.TextBox2.Text = ConvertData_byte(frameByte(8) * 256 + frameByte(9), 1)       'hertz
                            FrmCar.TextBox3.Text = ConvertData_Sign_byte(frameByte(10) * 256 + frameByte(11), 100)     'SysPressure
                            FrmCar.TextBox4.Text = ConvertData_byte(frameByte(12) * 256 + frameByte(13), 100)      'V
                            DisplayData = ConvertData_Sign_byte(frameByte(14) * 256 + frameByte(15), 100)       'H
                            FrmCar.TextBox6.Text = ConvertData_byte(frameByte(16), 1)       'Knot

                            ' A negative value, or a "0" in TextBox6, turns TextBox5 red. The
                            ' minus sign itself is removed before display, so colour alone marks
                            ' the sign.
                            If DisplayData.StartsWith("-") Or FrmCar.TextBox6.Text = "0" Then
                                FrmCar.TextBox5.ForeColor = Color.Red
                                FrmCar.Label5.ForeColor = Color.Blue
                                If DisplayData.StartsWith("-") Then
                                    DisplayData = DisplayData.Substring(1)
                                    If DisplayData.StartsWith(".") Then
                                        DisplayData = "0" & DisplayData
                                    End If

                                End If

                            Else
                                FrmCar.TextBox5.ForeColor = Color.Black
                                FrmCar.Label5.ForeColor = Color.Black
                            End If
                            FrmCar.TextBox5.Text = DisplayData       'Arm

                            FrmCar.TextBox7.Text = ConvertData_byte(frameByte(17) * 256 + frameByte(18), 10)      'Date
                            FrmCar.TextBox8.Text = ConvertData_byte(frameByte(19) * 256 + frameByte(20), 100)       'Motor_hour
                            FrmCar.TextBox9.Text = ConvertData_byte(frameByte(21) * 256 + frameByte(22), 100)       'TotalHour

                            ' Bytes 23 and 24 share bits: the low 5 bits of byte 23 and the low 6
                            ' bits of byte 24 form this two-digit time. For example, 0x45 and 0x80
                            ' show "05:00".
                            FrmCar.TextBox10.Text = ConvertData_Time_byte(frameByte(23), 32) & ":" & ConvertData_Time_byte(frameByte(24), 64)
                            ' The remaining bits form an index from 0 to 15: bits 5 and 6 of byte
                            ' 23 times 4, plus bits 6 and 7 of byte 24. For example, 0x45 gives
                            ' (69 Mod 128) \ 32 = 2, so 8, and 0x80 \ 64 = 2, so the index is
                            ' "10".
                            DisplayItem = ConvertData_Display(temp(23), temp(24))
                            ShowRuel()
                            Form2.ShowRunData()
                            ' Bit 7 of byte 23, or index 15, selects the alarm layout: all boxes
                            ' light yellow, and TextBox1 red unless the index is 15.
                            If frameByte(23) > 127 Or DisplayItem = "15" Then
                                If DisplayItem <> "15" Then
                                    FrmCar.TextBox1.ForeColor = Color.Red
                                    FrmCar.Label1.ForeColor = Color.Red
                                    If DisplayItem = "0" Then
                                        FrmCar.TextBox1.BackColor = Color.LightGray
                                    ElseIf DisplayItem = "10" Then
                                        FrmCar.TextBox1.BackColor = Color.Pink
                                    Else
                                        FrmCar.TextBox1.BackColor = Color.LightYellow
                                    End If
                                Else
                                    FrmCar.TextBox1.BackColor = Color.LightYellow
                                End If
                                FrmCar.TextBox2.BackColor = Color.LightYellow
                                FrmCar.TextBox3.BackColor = Color.LightYellow
                                FrmCar.TextBox4.BackColor = Color.LightYellow
                                FrmCar.TextBox5.BackColor = Color.LightYellow
                                FrmCar.TextBox6.BackColor = Color.LightYellow
                                FrmCar.TextBox7.BackColor = Color.LightYellow
                                FrmCar.TextBox8.BackColor = Color.LightYellow
                                FrmCar.TextBox9.BackColor = Color.LightYellow
                                FrmCar.TextBox10.BackColor = Color.LightYellow
                                FrmCar.TextBox11.BackColor = Color.LightYellow
                                FrmCar.TextBox12.BackColor = Color.LightYellow

                            Else
                                FrmCar.TextBox1.ForeColor = Color.Black
                                FrmCar.Label1.ForeColor = Color.Black
                                If DisplayItem = "0" Then
                                    FrmCar.TextBox1.BackColor = Color.LightGray
                                ElseIf DisplayItem = "10" Then
                                    FrmCar.TextBox1.BackColor = Color.Pink
                                Else
                                    FrmCar.TextBox1.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "1" Then
                                    FrmCar.TextBox2.BackColor = Color.LightGray
                                Else
                                    FrmCar.TextBox2.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "2" Then
                                    FrmCar.TextBox3.BackColor = Color.LightGray
                                Else
                                    FrmCar.TextBox3.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "3" Then
                                    FrmCar.TextBox4.BackColor = Color.LightGray
                                ElseIf DisplayItem = "11" Then
                                    FrmCar.TextBox4.BackColor = Color.Pink
                                Else
                                    FrmCar.TextBox4.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "4" Then
                                    FrmCar.TextBox5.BackColor = Color.LightGray
                                Else
                                    FrmCar.TextBox5.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "5" Then
                                    FrmCar.TextBox6.BackColor = Color.LightGray
                                Else
                                    FrmCar.TextBox6.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "6" Then
                                    FrmCar.TextBox7.BackColor = Color.LightGray
                                ElseIf DisplayItem = "12" Then
                                    FrmCar.TextBox7.BackColor = Color.Pink
                                Else
                                    FrmCar.TextBox7.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "7" Then
                                    FrmCar.TextBox8.BackColor = Color.LightGray
                                ElseIf DisplayItem = "13" Then
                                    FrmCar.TextBox8.BackColor = Color.Pink
                                Else
                                    FrmCar.TextBox8.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "8" Then
                                    FrmCar.TextBox9.BackColor = Color.LightGray
                                Else
                                    FrmCar.TextBox9.BackColor = Color.LightYellow
                                End If
                                If DisplayItem = "9" Then
                                    FrmCar.TextBox10.BackColor = Color.LightGray
                                ElseIf DisplayItem = "14" Then
                                    FrmCar.TextBox10.BackColor = Color.Pink
                                Else
                                    FrmCar.TextBox10.BackColor = Color.LightYellow
                                End If
                                FrmCar.TextBox11.BackColor = Color.LightYellow
                                FrmCar.TextBox12.BackColor = Color.LightYellow
                            End If

                        End If
                    End While
                Next
            End If

        End While
        ' The guard is held while ChecknQuit runs, so updateTextBox calls that start meanwhile
        ' return without reading the port.
        IsCheckingQuit = True
        FrmCar.ChecknQuit()
        IsCheckingQuit = False
    End Sub

    ''' <summary>
    ''' These string variants take hex text, for example "FF38", parse it with Convert.ToInt32 in
    ''' base 16, and scale it like the _byte versions below.
    ''' </summary>
    Private Function ConvertData(ByVal PortData As String, ByVal cs As Integer) As String
        ConvertData = Convert.ToInt32(PortData, 16) / cs
    End Function

    Private Function ConvertData_Sign(ByVal PortData As String, ByVal cs As Integer) As String
        ConvertData_Sign = Convert.ToInt32(PortData, 16) / cs
        ' Values above 32767 are treated as negative 16-bit numbers. For example, "FFFF" with cs 1
        ' gives "-1".
        If Convert.ToInt32(PortData, 16) > 32767 Then
            ConvertData_Sign = (65536 - Convert.ToInt32(PortData, 16)) / cs
            ConvertData_Sign = "-" & ConvertData_Sign
        End If
    End Function

    Private Function ConvertData_Time(ByVal PortData As String, ByVal cs As Integer) As String
        ' Keeps the remainder by cs and pads it to two characters, as in the clock display.
        ConvertData_Time = Convert.ToInt32(PortData, 16) Mod cs
        If ConvertData_Time.Length < 2 Then
            ConvertData_Time = "0" & ConvertData_Time
        End If
    End Function

    Private Function ConvertData_Alarm(ByVal PortData As String) As String
        If Convert.ToInt32(PortData, 16) > 127 Then
            ConvertData_Alarm = "Yes"
        Else
            ConvertData_Alarm = "No"
        End If
    End Function

    ''' <summary>
    ''' This uses the same bit layout as the time fields: the result is a decimal string from "0" to
    ''' "15".
    ''' </summary>
    Private Function ConvertData_Display(ByVal PortDataHour As String, ByVal PortDataMinute As String) As String
        ConvertData_Display = Int((Convert.ToInt32(PortDataHour, 16) Mod 128) / 32) * 4 + Int(Convert.ToInt32(PortDataMinute, 16) / 64)
    End Function

    ''' <summary>
    ''' Returns two-digit uppercase hex. For example, 0x5 becomes "05".
    ''' </summary>
    Private Function Hex1(ByVal PortData As Byte) As String
        Hex1 = Hex(PortData)
        If Len(Hex1) < 2 Then
            Hex1 = "0" & Hex1
        End If
    End Function

    ''' <summary>
    ''' Integer division by cs is done in floating point, so 12345 / 1000 returns "12.345" rather
    ''' than a truncated value.
    ''' </summary>
    Private Function ConvertData_byte(ByVal PortData As Integer, ByVal cs As Integer) As String
        ConvertData_byte = PortData / cs
    End Function

    Private Function ConvertData_Sign_byte(ByVal PortData As Integer, ByVal cs As Integer) As String
        If PortData > 32767 Then
            ConvertData_Sign_byte = (65536 - PortData) / cs
            ConvertData_Sign_byte = "-" & ConvertData_Sign_byte
        Else
            ConvertData_Sign_byte = PortData / cs
        End If

    End Function

    ''' <summary>
    ''' For example, 0xA5 (165) Mod 32 = 5, which becomes "05".
    ''' </summary>
    Private Function ConvertData_Time_byte(ByVal PortData As Integer, ByVal cs As Integer) As String
        ConvertData_Time_byte = PortData Mod cs
        If ConvertData_Time_byte.Length < 2 Then
            ConvertData_Time_byte = "0" & ConvertData_Time_byte
        End If

    End Function

    ''' <summary>
    ''' Each call closes the current port, moves to the next entry and reopens it. Every step is
    ''' wrapped separately, so one failure does not stop the others.
    ''' </summary>
    Public Sub Form1_Timer1_Tick()
        Try
            FrmCar.Text = "转换"      'from resume to "find".
            If COM1.IsOpen Then COM1.Close()
        Catch ex As Exception
        End Try
        ' Wraps from the last port back to the first. With no port in the list, none is chosen.
        Try
            If FrmCar.cboPort.SelectedIndex < FrmCar.cboPort.Items.Count - 1 Then
                FrmCar.cboPort.SelectedIndex = FrmCar.cboPort.SelectedIndex + 1
            Else
                FrmCar.cboPort.SelectedIndex = 0
            End If

            ' Without a selected item this line throws, and the Try skips the port change.
            COM1.PortName = FrmCar.cboPort.SelectedItem.ToString
        Catch ex As Exception
        End Try
        COM1.BaudRate = 1200
        COM1.Parity = IO.Ports.Parity.None
        COM1.Encoding = System.Text.Encoding.Unicode

        Try

            If COM1.IsOpen Then COM1.Close()
            COM1.Open()
            FrmCar.Text = "寻找..."
            ' The parser state is cleared only after a successful open, so a half-read frame from
            ' the previous port cannot carry over.
            frameStep = 0
            readCounter = 0
            processCounter = 0
        Catch ex As Exception
        End Try

        Try
            ' The list is rebuilt so ports added or removed since the last tick are scanned.
            Dim arrPort() As String = SerialPort.GetPortNames
            ' Items.Clear drops the selection, so the index is saved first and restored after
            ' refilling.
            Dim intPort As Integer = FrmCar.cboPort.SelectedIndex
            Dim n As Integer

            FrmCar.cboPort.Items.Clear()
            If arrPort.Length > 0 Then
                For n = 0 To arrPort.Length - 1
                    FrmCar.cboPort.Items.Add(arrPort(n))
                Next

            End If
            FrmCar.cboPort.SelectedIndex = intPort
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lowers TextBox13 by however much TextBox8 has risen since the previous frame, then derives
    ''' TextBox14 as TextBox13 / TextBox9 * 100. For example, 50 with TextBox8 going from 10.00 to
    ''' 10.25 becomes 49.75, and with TextBox9 at 20 TextBox14 is 248.75.
    ''' </summary>
    Private Sub ShowRuel()

        If Not IsNumeric(FrmCar.TextBox13.Text.Trim) Or Not IsNumeric(FrmCar.TextBox8.Text.Trim) Then
            Exit Sub
        End If
        If Convert.ToDouble(FrmCar.TextBox13.Text) > 0 Then
            ' On the first frame the baseline comes from Form1's stored value if numeric, else
            ' from the current reading, so that frame subtracts nothing in the second case.
            If IsFirst Then
                If IsNumeric(FrmCar.LastTotalRuel) Then
                    LastTotalRuel = FrmCar.LastTotalRuel
                Else
                    LastTotalRuel = FrmCar.TextBox8.Text
                End If

            End If
            ' Only an increase is subtracted; a reading that stays the same or falls leaves
            ' TextBox13 unchanged.
            If IsNumeric(LastTotalRuel.Trim) And Convert.ToDouble(FrmCar.TextBox8.Text) > Convert.ToDouble(LastTotalRuel) Then
                FrmCar.TextBox13.Text = Format(Convert.ToDouble(FrmCar.TextBox13.Text) - (Convert.ToDouble(FrmCar.TextBox8.Text) - Convert.ToDouble(LastTotalRuel)), "0.00")
            End If
            ' IsFirst is cleared only once TextBox13 has been positive, so the baseline is seeded
            ' on the first such frame.
            IsFirst = False

            If Convert.ToDouble(FrmCar.TextBox9.Text) > 0 Then
                FrmCar.TextBox14.Text = Format(Convert.ToDouble(FrmCar.TextBox13.Text) / Convert.ToDouble(FrmCar.TextBox9.Text) * 100, "0.00")
            End If
            ' The red background is set when the value falls below Form1.AlarmMile and is not
            ' reset to another colour here.
            If Convert.ToDouble(FrmCar.TextBox14.Text) < Form1.AlarmMile Then
                FrmCar.TextBox14.BackColor = Color.Red
            End If
            ' The current reading becomes the baseline for the next frame.
            LastTotalRuel = FrmCar.TextBox8.Text

        End If
    End Sub

    ''' <summary>
    ''' Runs Form1.CheckReg(1) about once every 500 calls and stores the result in IsPermitRun. The
    ''' counter climbs to 10000, then resets to 0, which also triggers a check.
    ''' </summary>
    Private Sub CheckRegAgain()
        If framecounter < 10000 Then
            framecounter = framecounter + 1
        Else
            framecounter = 0
        End If
        If framecounter Mod 500 = 0 Then
            If FrmCar.CheckReg(1) Then
                FrmCar.IsPermitRun = True
            Else
                FrmCar.IsPermitRun = False

            End If

        End If
    End Sub

End Module
