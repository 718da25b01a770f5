' Scans the machine's serial ports at 1200 baud for a device that streams fixed 28-byte frames,
' and shows the first valid frame it decodes on frmCar. Load lists the ports, opens the first one
' and starts Timer1, whose one-second ticks close the current port, step to the next one in the
' list and reopen it. Each DataReceived event queues updateTextBox on the UI thread, which pushes
' the raw bytes through a ring buffer and a frame state machine; a complete frame stops Timer1, so
' scanning halts on the port that answered. The parser state (frameStep, readCounter,
' processCounter) is reset whenever a port is opened, so a partial frame from one port never mixes
' with bytes from another. The remaining buttons are manual test tools that Load hides.
Imports System.IO.Ports

Public Class frmGPS
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

#End Region

#Region " Global define "

    ' Global variables
    Dim n As Integer
    Dim i As Integer
    Dim isHex As Boolean            ' Hex or ASCII flag
    ''' <summary>
    ''' Created with SerialPort defaults apart from the baud rate, parity and encoding set below, so
    ''' it runs at 8 data bits, one stop bit and no handshake; WithEvents lets DataReceived be
    ''' attached through Handles.
    ''' </summary>
    Private WithEvents COM1 As New System.IO.Ports.SerialPort

#End Region

    ''' <summary>
    ''' Runs before the form appears: hides the manual test controls, fills cboPort, opens the first
    ''' port and starts the scan timer. The timer is started only when at least one port exists, and
    ''' it is started even if opening the first port failed, so the scan moves on to the next port
    ''' after a second.
    ''' </summary>
    Private Sub frmGPS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim sPortName() As String

        Me.Hide()
        Me.Text = "寻找行车显示器"

        lblPort.Visible = False
        lblBand.Visible = False
        cboPort.Visible = False
        cboBand.Visible = False
        btnConnect.Visible = False
        btnDisConnect.Visible = False
        TxtProperty.Visible = False
        btnChange.Visible = False
        btnFresh.Visible = False
        btnOpen.Visible = False
        btnSave.Visible = False
        Button2.Visible = False
        txtReceived.Visible = False
        txtData.Visible = False

        Try
            'get serial port
            sPortName = SerialPort.GetPortNames
            ' With no ports, nothing is opened and Timer1 stays off; the cboBand selection below
            ' still runs.
            If sPortName.Length > 0 Then
                For i = 0 To sPortName.Length - 1
                    cboPort.Items.Add(sPortName(i))
                Next
                cboPort.SelectedIndex = 0
                'initialize port
                COM1.PortName = cboPort.SelectedItem.ToString
                COM1.BaudRate = 1200
                COM1.Parity = IO.Ports.Parity.None
                ' Encoding only affects the string and char read and write methods; the parser
                ' reads raw bytes with Read into a Byte array, so this setting does not change
                ' what it sees.
                COM1.Encoding = System.Text.Encoding.Unicode
                Try
                    'open port
                    If COM1.IsOpen = True Then COM1.Close()
                    COM1.Open()
                    btnConnect.Enabled = False
                    btnDisConnect.Enabled = True
                    txtReceived.Text = ""
                    ' Clears the parser state so the new port's bytes start a fresh frame search
                    ' from an empty ring buffer.
                    frameStep = 0
                    readCounter = 0
                    processCounter = 0
                Catch ex As Exception
                    'output
                    MsgBox(ex.Message)
                End Try
                Timer1.Interval = 1000
                Timer1.Enabled = True
            End If
            ' Throws when cboBand has no items, which the outer Catch reports; the port has
            ' already been opened by then.
            cboBand.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Show()

    End Sub

    ''' <summary>
    ''' Leaves the port name and settings in COM1 so btnConnect can reopen with new choices; does
    ''' nothing when the port is already closed.
    ''' </summary>
    Private Sub btnDisConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisConnect.Click
        Try
            'close the serial port
            If COM1.IsOpen = True Then
                COM1.Close()
                staSerial.Text = COM1.PortName.ToString & "口关闭"
                btnConnect.Enabled = True
                btnDisConnect.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Load and Timer1_Tick, takes the baud rate from cboBand, so this manual path can use
    ''' rates other than 1200.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click

        'initialize serial properties according to the user inputs
        COM1.PortName = cboPort.SelectedItem.ToString
        COM1.BaudRate = CInt(cboBand.SelectedItem.ToString)
        COM1.Parity = IO.Ports.Parity.None
        ' not necessary, by default is system default encoding
        COM1.Encoding = System.Text.Encoding.Unicode

        Try
            'open serial port
            If COM1.IsOpen = True Then COM1.Close()
            COM1.Open()
            staSerial.Text = COM1.PortName.ToString & "口打开"
            btnConnect.Enabled = False
            btnDisConnect.Enabled = True
            txtReceived.Text = ""
            frameStep = 0
            readCounter = 0
            processCounter = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one line per setting, separated by Lf, from the live COM1 values, so it shows
    ''' whatever Load, Timer1_Tick or btnConnect last applied.
    ''' </summary>
    Private Sub btnFresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFresh.Click
        'display the setting of the serial
        Try
            TxtProperty.Text = "PortName=" & COM1.PortName.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "IsOpen=" & COM1.IsOpen.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "BaudRate=" & COM1.BaudRate.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "DataBits=" & COM1.DataBits.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "HandShake=" & COM1.Handshake.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "Parity=" & COM1.Parity.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "ReadBufferSize=" & COM1.ReadBufferSize.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "ReadTimeOut=" & COM1.ReadTimeout.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "StopBits=" & COM1.StopBits.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "WriteBufferSize=" & COM1.WriteBufferSize.ToString
            TxtProperty.Text = TxtProperty.Text & ControlChars.Lf & "WriteTimeOut  =" & COM1.WriteTimeout.ToString
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ' this routine handles data received interrupt
    Private Sub DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles COM1.DataReceived
        ' better use BeginInvoke, as we directly change UI and Close waits for this handler: Invoke
        ' would wait in turn for the UI thread that is in Close
        txtReceived.BeginInvoke(New myDelegate(AddressOf updateTextBox))
    End Sub

    ''' <summary>
    ''' Index into frameByte of the next expected frame byte, 0 to 27; 28 means a whole frame has
    ''' been accepted.
    ''' </summary>
    Private frameStep As Byte
    ''' <summary>
    ''' Sum mod 256 of frame bytes 2 to 24, restarted when the FE header byte is accepted.
    ''' </summary>
    Private frameChecksum As Byte
    ''' <summary>
    ''' One frame: FF FE header at 0 and 1, 23 data bytes at 2 to 24, the checksum at 25 and the FF
    ''' FD trailer at 26 and 27.
    ''' </summary>
    Private frameByte(27) As Byte
    ''' <summary>
    ''' A 256-slot ring buffer indexed by the Byte counters below, so their wrap from 255 to 0
    ''' through addbyte lines up with the array bounds.
    ''' </summary>
    Private dataRead(255) As Byte
    ''' <summary>
    ''' Next ring slot to write; the ring is empty when this equals processCounter.
    ''' </summary>
    Private readCounter As Byte
    ''' <summary>
    ''' Next ring slot the state machine examines; it is moved back when a frame is rejected so that
    ''' frame's data bytes are rescanned.
    ''' </summary>
    Private processCounter As Byte
    Delegate Sub myDelegate()

    ''' <summary>
    ''' Adds a signed offset to a byte-sized counter and wraps the result into 0 to 255, letting the
    ''' ring counters step both forward and back. E.g. byte1 = 5, int1 = -23: the sum -18 is
    ''' negative, so (256 - (23 - 5) Mod 256) Mod 256 = 238, the slot 23 places before 5.
    ''' </summary>
    Private Function addbyte(ByVal byte1 As Byte, ByVal int1 As Int16) As Byte
        If int1 + byte1 >= 0 Then
            ' For a non-negative sum, e.g. 255 + 1 = 256, Mod gives 0.
            addbyte = (int1 + byte1) Mod 256
        Else
            ' The outer Mod 256 turns an exact multiple, e.g. byte1 = 0 and int1 = -256, from 256
            ' back to 0.
            addbyte = (256 - ((0 - int1) - byte1) Mod 256) Mod 256
        End If
    End Function
    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke, as does Timer1_Tick. The parser state and the
    ''' controls are therefore never touched by two threads at once.
    ''' </summary>
    Public Sub updateTextBox()
        ' Each byte read is stored at readCounter and parsed at once until processCounter catches
        ' up, so the unparsed part of the ring never exceeds about one frame's length, well inside
        ' its 256 slots.
        Dim byteread(999) As Byte
        Dim hexData(27) As String
        Dim myString As String
        Dim r As Integer
        Dim buf As String
        Dim displayItem As String
        Dim n As Integer

        ' Bytes that arrive while a batch is being parsed are read on the next pass, in this same
        ' call. A call queued before the port was closed reads nothing.
        Do Until Not COM1.IsOpen OrElse COM1.BytesToRead = 0

            ' Read copies at most the requested count and returns how many bytes it actually
            ' copied, which becomes n; the 1000 cap matches byteread's size.
            If COM1.BytesToRead > 1000 Then
                n = COM1.Read(byteread, 0, 1000)
            Else
                n = COM1.Read(byteread, 0, COM1.BytesToRead)
            End If
            If n > 1000 Then n = 1000

            buf = ""
            If n > 0 Then
                For r = 0 To n - 1
                    dataRead(readCounter) = byteread(r)
                    readCounter = addbyte(readCounter, 1)
                    ' Runs the state machine over every unparsed byte, including any that a
                    ' rejected frame sent back for rescanning, before the next byte is stored.
                    Do Until processCounter = readCounter
                        ' part 1 - extract data frame
                        If frameStep = 0 Then
                            ' Any byte other than FF is skipped while hunting for the start of a
                            ' frame.
                            If dataRead(processCounter) = &HFF Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                            End If
                            processCounter = addbyte(processCounter, 1)
                        ElseIf frameStep = 1 Then
                            If dataRead(processCounter) = &HFE Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                frameChecksum = 0
                                processCounter = addbyte(processCounter, 1)
                            Else
                                ' processCounter is not advanced, so the same byte is tested again
                                ' as a possible FF start; in FF FF FE the second FF becomes the
                                ' new frame start.
                                frameStep = 0
                            End If
                        ElseIf frameStep < 25 Then
                            frameByte(frameStep) = dataRead(processCounter)
                            ' Sum mod 256, e.g. data bytes C8 and 64 hex (200 + 100 = 300) give 44
                            ' (2C hex).
                            frameChecksum = addbyte(frameChecksum, dataRead(processCounter))
                            frameStep = addbyte(frameStep, 1)
                            processCounter = addbyte(processCounter, 1)
                        ElseIf frameStep = 25 Then
                            ' The checksum byte must equal that sum; the two header bytes are not
                            ' part of it.
                            If dataRead(processCounter) = frameChecksum Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                processCounter = addbyte(processCounter, 1)
                            Else
                                frameStep = 0
                                ' processCounter points at the rejected checksum, 23 places after
                                ' the first data byte; stepping back 23 resumes the search at that
                                ' data byte, so an FF FE inside the rejected data can still start
                                ' a frame.
                                processCounter = addbyte(processCounter, -23)
                            End If
                        ElseIf frameStep = 26 Then
                            If dataRead(processCounter) = &HFF Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                processCounter = addbyte(processCounter, 1)
                            Else
                                frameStep = 0
                                ' Here processCounter is one past the checksum, so 24 back lands
                                ' on the same first data byte as above.
                                processCounter = addbyte(processCounter, -24)
                            End If
                        ElseIf frameStep = 27 Then
                            If dataRead(processCounter) = &HFD Then
                                frameByte(frameStep) = dataRead(processCounter)
                                frameStep = addbyte(frameStep, 1)
                                processCounter = addbyte(processCounter, 1)
                            Else
                                frameStep = 0
                                ' One place further along, so 25 back again reaches the first data
                                ' byte of the rejected frame.
                                processCounter = addbyte(processCounter, -25)
                            End If
                        Else
                            frameStep = 0
                        End If

                        myString = Hex(byteread(r))
                        If Len(myString) < 2 Then myString = "0" + myString
                        buf = buf & myString + " "

                        ' A complete, checksummed frame: stop the port scan so the current port
                        ' stays open, then show and decode it.
                        If frameStep = 28 Then
                            Timer1.Enabled = False
                            txtData.Text = ""
                            staSerial.Text = "找到行车显示器"
                            frameStep = 0
                            ' frameStep is borrowed as the loop index over the 28 stored bytes and
                            ' reset to 0 afterwards, ready for the next frame.
                            Do Until frameStep > 27
                                myString = Hex(frameByte(frameStep))
                                If Len(myString) < 2 Then myString = "0" + myString
                                txtData.Text = txtData.Text & myString + " "
                                frameStep = frameStep + 1
                            Loop
                            frameStep = 0

                            ' The space-separated hex pairs give one element per frame byte plus a
                            ' trailing empty one; ConvertData_Display below reads elements 23 and
                            ' 24.
                            hexData = txtData.Text.Split(" ")

                            ' Bytes 2 and 3 shown as four hex digits, e.g. 01 and 0A give 010A.
                            frmCar.TextBox11.Text = Hex1(frameByte(2)) & Hex1(frameByte(3))           '故障码

                            ' Two-byte fields are big-endian: bytes 30 and 39 hex give 48 * 256 +
                            ' 57 = 12345, and dividing by 1000 shows 12.345.
                            frmCar.TextBox12.Text = ConvertData_byte(frameByte(4) * 256 + frameByte(5), 1000)              '蓄电池电压

                            ' Signed fields use two's complement: bytes FF and F6 give 65526,
                            ' above 7FFF, so the text is "-" followed by (65536 - 65526) / 10,
                            ' i.e. -1.
                            frmCar.TextBox1.Text = ConvertData_Sign_byte(frameByte(6) * 256 + frameByte(7), 10)              '水温

                            frmCar.TextBox2.Text = ConvertData_byte(frameByte(8) * 256 + frameByte(9), 1)            '转速

                            frmCar.TextBox3.Text = ConvertData_Sign_byte(frameByte(10) * 256 + frameByte(11), 100)          '点火提前角
                            frmCar.TextBox4.Text = ConvertData_byte(frameByte(12) * 256 + frameByte(13), 100)              '喷油脉宽
                            ' Kept in myString rather than shown at once because its sign and the
                            ' speed below decide how TextBox5 is coloured and written.
                            myString = ConvertData_Sign_byte(frameByte(14) * 256 + frameByte(15), 100)           '瞬时油耗
                            frmCar.TextBox6.Text = ConvertData_byte(frameByte(16), 1)               '车速
                            ' A negative reading or a speed of exactly 0 turns TextBox5 red and
                            ' Label5 blue; a negative value is then shown without its minus sign,
                            ' with a 0 put in front if a decimal point would lead.
                            If myString.StartsWith("-") Or frmCar.TextBox6.Text = "0" Then
                                frmCar.TextBox5.ForeColor = Color.Red
                                frmCar.Label5.ForeColor = Color.Blue
                                If myString.StartsWith("-") Then
                                    myString = myString.Substring(1)
                                    If myString.StartsWith(".") Then
                                        myString = "0" & myString
                                    End If
                                End If
                            Else
                                frmCar.TextBox5.ForeColor = Color.Black
                                frmCar.Label5.ForeColor = Color.Black
                            End If
                            frmCar.TextBox5.Text = myString

                            frmCar.TextBox7.Text = ConvertData_byte(frameByte(17) * 256 + frameByte(18), 10)        '里程
                            frmCar.TextBox8.Text = ConvertData_byte(frameByte(19) * 256 + frameByte(20), 100)              '总耗油量
                            frmCar.TextBox9.Text = ConvertData_byte(frameByte(21) * 256 + frameByte(22), 100)              '平均油耗
                            ' Byte 23 carries the hour in its low 5 bits and byte 24 the minute in
                            ' its low 6 bits, each padded to two digits; e.g. 65 and 80 hex give
                            ' 05:00. Their upper bits are read separately as flags.
                            frmCar.TextBox10.Text = ConvertData_Time_byte(frameByte(23), 32) & ":" & ConvertData_Time_byte(frameByte(24), 64)

                            ' The remaining upper bits select a display item from 0 to 15; for
                            ' bytes 65 and 80 hex this gives 3 * 4 + 2 = 14.
                            displayItem = ConvertData_Display(hexData(23), hexData(24))
                            ' Bit 7 of byte 23, the same test ConvertData_Alarm uses, or item 15
                            ' takes this branch: TextBox1 gets red text unless the item is 15,
                            ' keeps its grey or pink item highlight, and every other box is set
                            ' back to light yellow.
                            If frameByte(23) > &H7F Or displayItem = "15" Then
                                If displayItem <> "15" Then
                                    frmCar.TextBox1.ForeColor = Color.Red
                                    frmCar.Label1.ForeColor = Color.Red
                                    If displayItem = "0" Then
                                        frmCar.TextBox1.BackColor = Color.LightGray
                                    ElseIf displayItem = "10" Then
                                        frmCar.TextBox1.BackColor = Color.Pink
                                    Else
                                        frmCar.TextBox1.BackColor = Color.LightYellow
                                    End If
                                Else
                                    frmCar.TextBox1.BackColor = Color.LightYellow
                                End If

                                frmCar.TextBox2.BackColor = Color.LightYellow
                                frmCar.TextBox3.BackColor = Color.LightYellow
                                frmCar.TextBox4.BackColor = Color.LightYellow
                                frmCar.TextBox5.BackColor = Color.LightYellow
                                frmCar.TextBox6.BackColor = Color.LightYellow
                                frmCar.TextBox7.BackColor = Color.LightYellow
                                frmCar.TextBox8.BackColor = Color.LightYellow
                                frmCar.TextBox9.BackColor = Color.LightYellow
                                frmCar.TextBox10.BackColor = Color.LightYellow
                                frmCar.TextBox11.BackColor = Color.LightYellow
                                frmCar.TextBox12.BackColor = Color.LightYellow
                            Else
                                ' Otherwise the item number picks one box to highlight: items 0 to
                                ' 9 grey out TextBox1 to TextBox10 in order, items 10 to 14 turn
                                ' TextBox1, 4, 7, 8 or 10 pink, and every other box is reset to
                                ' light yellow.
                                frmCar.TextBox1.ForeColor = Color.Black
                                frmCar.Label1.ForeColor = Color.Black
                                If displayItem = "0" Then
                                    frmCar.TextBox1.BackColor = Color.LightGray
                                ElseIf displayItem = "10" Then
                                    frmCar.TextBox1.BackColor = Color.Pink
                                Else
                                    frmCar.TextBox1.BackColor = Color.LightYellow
                                End If

                                If displayItem = "1" Then
                                    frmCar.TextBox2.BackColor = Color.LightGray
                                Else
                                    frmCar.TextBox2.BackColor = Color.LightYellow
                                End If
                                If displayItem = "2" Then
                                    frmCar.TextBox3.BackColor = Color.LightGray
                                Else
                                    frmCar.TextBox3.BackColor = Color.LightYellow
                                End If
                                If displayItem = "3" Then
                                    frmCar.TextBox4.BackColor = Color.LightGray
                                ElseIf displayItem = "11" Then
                                    frmCar.TextBox4.BackColor = Color.Pink
                                Else
                                    frmCar.TextBox4.BackColor = Color.LightYellow
                                End If
                                If displayItem = "4" Then
                                    frmCar.TextBox5.BackColor = Color.LightGray
                                Else
                                    frmCar.TextBox5.BackColor = Color.LightYellow
                                End If
                                If displayItem = "5" Then
                                    frmCar.TextBox6.BackColor = Color.LightGray
                                Else
                                    frmCar.TextBox6.BackColor = Color.LightYellow
                                End If
                                If displayItem = "6" Then
                                    frmCar.TextBox7.BackColor = Color.LightGray
                                ElseIf displayItem = "12" Then
                                    frmCar.TextBox7.BackColor = Color.Pink
                                Else
                                    frmCar.TextBox7.BackColor = Color.LightYellow
                                End If
                                If displayItem = "7" Then
                                    frmCar.TextBox8.BackColor = Color.LightGray
                                ElseIf displayItem = "13" Then
                                    frmCar.TextBox8.BackColor = Color.Pink
                                Else
                                    frmCar.TextBox8.BackColor = Color.LightYellow
                                End If
                                If displayItem = "8" Then
                                    frmCar.TextBox9.BackColor = Color.LightGray
                                Else
                                    frmCar.TextBox9.BackColor = Color.LightYellow
                                End If
                                If displayItem = "9" Then
                                    frmCar.TextBox10.BackColor = Color.LightGray
                                ElseIf displayItem = "14" Then
                                    frmCar.TextBox10.BackColor = Color.Pink
                                Else
                                    frmCar.TextBox10.BackColor = Color.LightYellow
                                End If
                                frmCar.TextBox11.BackColor = Color.LightYellow
                                frmCar.TextBox12.BackColor = Color.LightYellow
                            End If

                        End If

                    Loop
                Next r
            End If
        Loop

    End Sub

   
    ''' <summary>
    ''' Flips isHex between True and False on each click.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        If isHex Then
            isHex = False
        Else
            isHex = True
        End If
    End Sub

    ''' <summary>
    ''' Writes txtReceived's text, appending to an existing file and creating a new one otherwise.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sf As SaveFileDialog = New SaveFileDialog

        sf.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"

        If sf.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(sf.FileName) Then
                Using sw As System.IO.StreamWriter = System.IO.File.AppendText(sf.FileName)
                    sw.Write(txtReceived.Text)
                    sw.Flush()
                    sw.Close()
                End Using
            Else
                Using sw As System.IO.StreamWriter = System.IO.File.CreateText(sf.FileName)
                    sw.Write(txtReceived.Text)
                    sw.Flush()
                    sw.Close()
                End Using
            End If

        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim [of] As OpenFileDialog = New OpenFileDialog
        Dim fileText As String
        Dim outText As String
        Dim charArray() As Char
        Dim i As Int32

        [of].Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"

        If [of].ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Using sr As System.IO.StreamReader = System.IO.File.OpenText([of].FileName)
                fileText = sr.ReadToEnd
                outText = ""
                charArray = fileText.ToCharArray

                For i = 0 To fileText.Length - 1
                    ' Each character becomes its UTF-16 code in decimal with no separator, so "AB"
                    ' turns into "6566".
                    outText = outText & Convert.ToInt32(charArray(i)).ToString
                Next i
                ' Also reports the first character's code on its own, and nothing when the file is
                ' empty.
                If charArray.Length > 0 Then MessageBox.Show(Convert.ToInt32(charArray(0)).ToString)

                txtReceived.Text = outText
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Places frmCar at this form's position and swaps the two, leaving the serial scan running in
    ''' this hidden form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        frmCar.Location = New Point(Me.Location.X, Me.Location.Y)
        frmCar.Show()

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Decodes the hex text that updateTextBox put in txtData, through the string-based converters,
    ''' into one labelled line per field; a frame must have been shown there first.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim dataRead(27) As String
        Dim s1 As String


        ' The Split result replaces the 28-slot array declared above, which shadows the class
        ' field of the same name within this method.
        dataRead = txtData.Text.Split(" ")

        s1 = "数据头:" & dataRead(0) & dataRead(1) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "故障码:" & dataRead(2) & dataRead(3) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "电瓶电压:" & ConvertData(dataRead(4) & dataRead(5), 1000) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "水温:" & ConvertData_Sign(dataRead(6) & dataRead(7), 10) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "转速:" & ConvertData(dataRead(8) & dataRead(9), 1) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "点火提前角:" & ConvertData_Sign(dataRead(10) & dataRead(11), 100) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "喷油脉宽:" & ConvertData(dataRead(12) & dataRead(13), 100) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "瞬时油耗:" & ConvertData_Sign(dataRead(14) & dataRead(15), 100) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "车速:" & ConvertData(dataRead(16), 1) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "里程:" & ConvertData(dataRead(17) & dataRead(18), 10) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "总耗油量:" & ConvertData(dataRead(19) & dataRead(20), 100) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "平均油耗:" & ConvertData(dataRead(21) & dataRead(22), 100) & ControlChars.Lf & ControlChars.Cr
        ' Hour and minute come from the low bits of bytes 23 and 24, and the alarm and display
        ' item from their upper bits, as in updateTextBox.
        s1 = s1 & "时钟:" & ConvertData_Time(dataRead(23), 32) & ":" & ConvertData_Time(dataRead(24), 64) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "水温报警:" & ConvertData_Alarm(dataRead(23)) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "显示项目:" & ConvertData_Display(dataRead(23), dataRead(24)) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "累加和:" & dataRead(25) & ControlChars.Lf & ControlChars.Cr
        s1 = s1 & "数据尾:" & dataRead(26) & dataRead(27)

        MessageBox.Show(s1)
    End Sub

    ''' <summary>
    ''' PortData is a hex string of one or two bytes.
    ''' </summary>
    Private Function ConvertData(ByVal PortData As String, ByVal cs As Integer) As String
        ' Adjacent hex pairs are joined before parsing, e.g. "30" & "39" = "3039" = 12345, which
        ' with cs = 1000 gives "12.345"; the / yields a Double that becomes the returned text.
        ConvertData = Convert.ToInt32(PortData, 16) / cs
    End Function

    Private Function ConvertData_Sign(ByVal PortData As String, ByVal cs As Integer) As String
        ' Values above 7FFF are read as negative 16-bit numbers: "FFF6" with cs = 10 gives "-1".
        ConvertData_Sign = Convert.ToInt32(PortData, 16) / cs
        If Convert.ToInt32(PortData, 16) > &H7FFF Then
            ConvertData_Sign = (65536 - Convert.ToInt32(PortData, 16)) / cs
            ConvertData_Sign = "-" & ConvertData_Sign
        End If
    End Function
    Private Function ConvertData_Time(ByVal PortData As String, ByVal cs As Integer) As String
        ' Keeps the low bits through Mod (cs = 32 for the hour, 64 for the minute) and pads to two
        ' digits.
        ConvertData_Time = Convert.ToInt32(PortData, 16) Mod cs
        If ConvertData_Time.Length < 2 Then ConvertData_Time = "0" & ConvertData_Time
    End Function
    ''' <summary>
    ''' "Yes" when bit 7 of the byte is set, e.g. for "85".
    ''' </summary>
    Private Function ConvertData_Alarm(ByVal PortData As String) As String
        If Convert.ToInt32(PortData, 16) > &H7F Then
            ConvertData_Alarm = "Yes"
        Else
            ConvertData_Alarm = "No"
        End If
    End Function
    Private Function ConvertData_Display(ByVal PortDataHour As String, ByVal PortDataMinute As String) As String
        ' Bits 5 and 6 of the hour byte form the high two bits, and bits 6 and 7 of the minute
        ' byte the low two bits, of a number from 0 to 15 returned as text such as "14".
        ConvertData_Display = (Int((Convert.ToInt32(PortDataHour, 16) Mod &H80) / 32)) * 4 + Int(Convert.ToInt32(PortDataMinute, 16) / 64)
    End Function
    ''' <summary>
    ''' Two-digit upper-case hex of one byte, e.g. 10 gives "0A".
    ''' </summary>
    Private Function Hex1(ByVal PortData As Byte) As String
        Hex1 = Hex(PortData)
        If Len(Hex1) < 2 Then Hex1 = "0" & Hex1
    End Function
    ''' <summary>
    ''' Byte-value counterpart of ConvertData, taking the already combined number.
    ''' </summary>
    Private Function ConvertData_byte(ByVal PortData As Integer, ByVal cs As Integer) As String
        ConvertData_byte = PortData / cs
    End Function
    ''' <summary>
    ''' Byte-value counterpart of ConvertData_Sign; e.g. 65526 with cs = 10 gives "-1".
    ''' </summary>
    Private Function ConvertData_Sign_byte(ByVal PortData As Integer, ByVal cs As Integer) As String
        If PortData > &H7FFF Then
            ConvertData_Sign_byte = (65536 - PortData) / cs
            ConvertData_Sign_byte = "-" & ConvertData_Sign_byte
        Else
            ConvertData_Sign_byte = PortData / cs
        End If
    End Function
    ''' <summary>
    ''' Byte-value counterpart of ConvertData_Time.
    ''' </summary>
    Private Function ConvertData_Time_byte(ByVal PortData As Integer, ByVal cs As Integer) As String
        ConvertData_Time_byte = PortData Mod cs
        If ConvertData_Time_byte.Length < 2 Then ConvertData_Time_byte = "0" & ConvertData_Time_byte
    End Function

    ''' <summary>
    ''' Fires every second until a frame stops the timer; each tick tries the next port in cboPort,
    ''' wrapping to the first, at 1200 baud, then rebuilds the list so added or removed ports are
    ''' picked up. Each step swallows its own exceptions, so one bad port does not stop the scan.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim portindex As Integer
        Dim i As Integer
        Dim sPortName() As String

        Try
            staSerial.Text = "转换"
            ' The port must be closed before PortName can change.
            If COM1.IsOpen = True Then
                COM1.Close()
                btnConnect.Enabled = True
                btnDisConnect.Enabled = False
            End If
        Catch ex As Exception

        End Try
        ' following lines added to avoid exception for com1.open
        Try
            ' After the list refresh below has left no selection, SelectedIndex is -1, which is
            ' below Count - 1 whenever any port exists, so this step selects index 0.
            If cboPort.SelectedIndex < cboPort.Items.Count - 1 Then
                cboPort.SelectedIndex = cboPort.SelectedIndex + 1
            Else
                cboPort.SelectedIndex = 0
            End If
            COM1.PortName = cboPort.SelectedItem.ToString
        Catch ex As Exception

        End Try
        COM1.BaudRate = 1200
        COM1.Parity = IO.Ports.Parity.None
        COM1.Encoding = System.Text.Encoding.Unicode
        Try
            If COM1.IsOpen = True Then COM1.Close()
            COM1.Open()
            staSerial.Text = "寻找..."
            btnConnect.Enabled = False
            btnDisConnect.Enabled = True
            ' Resets the parser so bytes from the previous port cannot complete a frame on this
            ' one.
            frameStep = 0
            readCounter = 0
            processCounter = 0
        Catch ex As Exception

        End Try
        Try
            sPortName = SerialPort.GetPortNames
            portindex = cboPort.SelectedIndex
            cboPort.Items.Clear()
            If sPortName.Length > 0 Then
                For i = 0 To sPortName.Length - 1
                    cboPort.Items.Add(sPortName(i))
                Next
            End If
            ' Restores the selection by position; when the refreshed list is shorter, the
            ' out-of-range index throws, the Catch ignores it and the selection stays cleared
            ' until the next tick.
            cboPort.SelectedIndex = portindex
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Entry point that runs the default instance of this form, the same instance My.Forms hands
    ''' out elsewhere.
    ''' </summary>
    Public Shared Sub Main()

        Application.Run(My.Forms.frmGPS)

    End Sub
End Class
