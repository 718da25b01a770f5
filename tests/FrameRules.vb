Imports System.Threading

''' <summary>
''' Frames, and the rules of the frame parser and of the field colours that both programs follow,
''' checked through the window that shows a program's fields TextBox1 to TextBox12.
''' </summary>
Friend Module FrameRules

    ''' <summary>
    ''' Payload bytes 2 to 24: fault code 1A2B, 13.94 V, 90 degrees, the given revolutions, advance
    ''' -5, pulse 5, the given instant consumption and speed, 1234.5 km, the given total fuel
    ''' (12.34), 6.66, then the hour and minute bytes.
    ''' </summary>
    Friend Function Payload(ByVal rpm As Integer, Optional ByVal instant As String = "02 58", Optional ByVal speed As String = "3C",
                            Optional ByVal hour As String = "0A", Optional ByVal minute As String = "05", Optional ByVal total As String = "04 D2") As String
        Return "1A 2B 36 74 03 84 " & (rpm \ 256).ToString("X2") & " " & (rpm Mod 256).ToString("X2") & " FE 0C 01 F4 " &
            instant & " " & speed & " 30 39 " & total & " 02 9A " & hour & " " & minute
    End Function

    Friend Function Frame(ByVal payload As String, Optional ByVal checksumError As Integer = 0, Optional ByVal trailer As String = "FF FD") As String
        Dim sum As Integer = payload.Split(" "c).Sum(Function(b) Convert.ToInt32(b, 16)) + checksumError
        Return "FF FE " & payload & " " & (sum Mod 256).ToString("X2") & " " & trailer
    End Function

    Friend Function Text(ByVal program As Running, ByVal display As Func(Of Form), ByVal name As String) As String
        Return program.Ui(Function() display().Controls(name).Text)
    End Function

    ''' <summary>
    ''' Sends the frame until the program has found the port and shows the frame's revolutions.
    ''' </summary>
    Friend Sub Find(ByVal program As Running, ByVal display As Func(Of Form), ByVal line As Line, ByVal rpm As Integer)
        WaitFor(Function()
                    line.Send(Frame(Payload(rpm)))
                    Thread.Sleep(200)
                    Return Text(program, display, "TextBox2") = rpm.ToString()
                End Function, "the first frame")
    End Sub

    ''' <summary>
    ''' A frame with a wrong checksum or a broken trailer is not shown; after either, the parser goes
    ''' back to the byte after FE, so a frame that starts inside the rejected one is shown, and FF FF
    ''' FE still starts a frame.
    ''' </summary>
    Friend Sub CheckParser(ByVal start As ThreadStart, ByVal display As Func(Of Form))
        Using line As New Line()
            Dim program As New Running(start)
            Find(program, display, line, 1000)

            line.Send(Frame(Payload(2000), checksumError:=1))
            Thread.Sleep(300)
            Assert.Equal("1000", Text(program, display, "TextBox2"))
            line.Send("FF FE " & Frame(Payload(3000)))
            WaitFor(Function() Text(program, display, "TextBox2") = "3000", "the frame inside a rejected one")

            line.Send(Frame(Payload(4000), trailer:="FF 00"))
            Thread.Sleep(300)
            Assert.Equal("3000", Text(program, display, "TextBox2"))
            line.Send("FF " & Frame(Payload(5000)))
            WaitFor(Function() Text(program, display, "TextBox2") = "5000", "FF FF FE")
        End Using
    End Sub

    ''' <summary>
    ''' The display index (bits 5-6 of the hour byte, bits 6-7 of the minute byte) marks one field
    ''' LightGray (0-9) or Pink (10-14), the rest LightYellow; the alarm bit or index 15 makes all
    ''' LightYellow, and the alarm turns field 1 and its caption red; a negative instant value loses
    ''' its minus sign and turns red, its caption blue.
    ''' </summary>
    Friend Sub CheckColours(ByVal start As ThreadStart, ByVal display As Func(Of Form))
        Using line As New Line()
            Dim program As New Running(start)
            Find(program, display, line, 1000)

            Show(program, display, line, 1001, Payload(1001, hour:="2A", minute:="C5"))
            Assert.Equal(Marked(8, Color.LightGray), Colours(program, display))
            Assert.Equal(Color.Black, program.Ui(Function() display().Controls("TextBox5").ForeColor))
            Show(program, display, line, 1002, Payload(1002, hour:="6A", minute:="45"))
            Assert.Equal(Marked(8, Color.Pink), Colours(program, display))

            Show(program, display, line, 1003, Payload(1003, hour:="8A", minute:="05"))
            Assert.Equal(Marked(1, Color.LightGray), Colours(program, display))
            Assert.Equal(Color.Red, program.Ui(Function() display().Controls("TextBox1").ForeColor))
            Assert.Equal(Color.Red, program.Ui(Function() display().Controls("Label1").ForeColor))

            Show(program, display, line, 1004, Payload(1004, instant:="FF 9C", hour:="6A", minute:="C5"))
            Assert.Equal(Marked(0, Color.LightYellow), Colours(program, display))
            Assert.Equal("1", Text(program, display, "TextBox5"))
            Assert.Equal(Color.Red, program.Ui(Function() display().Controls("TextBox5").ForeColor))
            Assert.Equal(Color.Blue, program.Ui(Function() display().Controls("Label5").ForeColor))
        End Using
    End Sub

    ''' <summary>
    ''' The trip computer is unplugged while its bytes wait to be read, and the scan tick closes the
    ''' port: neither hangs, no error is raised, not even on the ticks over the empty port list that
    ''' follow, and the scan finds the trip computer when it is plugged in again.
    ''' </summary>
    Friend Sub CheckUnplugging(ByVal start As ThreadStart, ByVal display As Func(Of Form), ByVal port As Func(Of Object), ByVal tick As Action)
        Dim program As Running
        Dim errors As New List(Of Exception)
        Using line As New Line()
            program = New Running(start)
            program.Ui(Sub() AddHandler Application.ThreadException, Sub(sender, e) errors.Add(e.Exception))
            program.Ui(Sub()
                           line.Send("00 11 22")
                           WaitFor(Function() port().BytesToRead > 0, "the bytes")
                           line.Dispose()
                           tick()
                       End Sub)
        End Using
        Thread.Sleep(2500)
        Assert.Empty(errors)
        Using line As New Line()
            Find(program, display, line, 1000)
        End Using
    End Sub

    ''' <summary>
    ''' Sends a frame and waits until it is shown: each frame carries revolutions of its own.
    ''' </summary>
    Private Sub Show(ByVal program As Running, ByVal display As Func(Of Form), ByVal line As Line, ByVal rpm As Integer, ByVal payload As String)
        line.Send(Frame(payload))
        WaitFor(Function() Text(program, display, "TextBox2") = rpm.ToString(), payload)
    End Sub

    Private Function Colours(ByVal program As Running, ByVal display As Func(Of Form)) As Color()
        Return program.Ui(Function() Enumerable.Range(1, 12).Select(Function(k) display().Controls("TextBox" & k).BackColor).ToArray())
    End Function

    Private Function Marked(ByVal field As Integer, ByVal colour As Color) As Color()
        Return Enumerable.Range(1, 12).Select(Function(k) If(k = field, colour, Color.LightYellow)).ToArray()
    End Function

End Module
