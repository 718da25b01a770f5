' Stand-in for System.IO.Ports.SerialPort under Mono, compiled into both programs when they are
' not built on Windows. Mono's own SerialPort never raises DataReceived, and its Open fails on a
' pseudo-terminal (it sets DTR and RTS), so neither program could find the trip computer there.
' This class keeps the members that the programs call, with the framework's defaults. Open opens
' the device node and starts a reader thread that waits for bytes with a short poll, keeps them in
' order and raises DataReceived from that thread while the port is open, holding the lock that Close
' takes, as the framework's port does: Close waits for a DataReceived handler that is running. As
' there, BytesToRead and Read throw once the port is closed. The line settings are kept but not
' applied: the device that this stands in for is a pseudo-terminal (stubs/trip-computer), which has
' no line speed.
Namespace Global.System.IO.Ports

    Public Class SerialPort

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Property PortName As String = "COM1"
        Public Property BaudRate As Integer = 9600
        Public Property Parity As Parity = Parity.None
        Public Property DataBits As Integer = 8
        Public Property StopBits As StopBits = StopBits.One
        Public Property Handshake As Handshake = Handshake.None
        Public Property Encoding As System.Text.Encoding = System.Text.Encoding.ASCII
        Public Property ReadBufferSize As Integer = 4096
        Public Property WriteBufferSize As Integer = 2048
        Public Property ReadTimeout As Integer = InfiniteTimeout
        Public Property WriteTimeout As Integer = InfiniteTimeout
        Public Const InfiniteTimeout As Integer = -1

        Private ReadOnly received As New Collections.Generic.Queue(Of Byte)
        Private ReadOnly gate As New Object
        Private stream As Mono.Unix.UnixStream
        Private Shared ReadOnly charsArrived As SerialDataReceivedEventArgs = CType(Activator.CreateInstance(GetType(SerialDataReceivedEventArgs),
            Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Object() {SerialData.Chars}, Nothing), SerialDataReceivedEventArgs)

        ''' <summary>
        ''' The serial device nodes of this machine, in order.
        ''' </summary>
        Public Shared Function GetPortNames() As String()
            Dim names() As String = Directory.GetFiles("/dev", "ttyUSB*")
            Array.Sort(names, Function(a, b) If(a.Length = b.Length, String.CompareOrdinal(a, b), a.Length - b.Length))
            Return names
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return stream IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property BytesToRead As Integer
            Get
                If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
                SyncLock received
                    Return received.Count
                End SyncLock
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            Dim fd As Integer = Mono.Unix.Native.Syscall.open(PortName, Mono.Unix.Native.OpenFlags.O_RDWR Or
                Mono.Unix.Native.OpenFlags.O_NOCTTY Or Mono.Unix.Native.OpenFlags.O_NONBLOCK)
            If fd < 0 Then Mono.Unix.UnixMarshal.ThrowExceptionForLastError()
            stream = New Mono.Unix.UnixStream(fd, True)
            Dim reader As New Threading.Thread(AddressOf ReadLoop) With {.IsBackground = True}
            reader.Start(stream)
        End Sub

        ''' <summary>
        ''' Stops the reader before it returns, so no byte of the device is taken after this.
        ''' </summary>
        Public Sub Close()
            SyncLock gate
                If stream IsNot Nothing Then stream.Close()
                stream = Nothing
            End SyncLock
            SyncLock received
                received.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Takes up to count received bytes, oldest first, and returns how many it took.
        ''' </summary>
        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            SyncLock received
                Dim n As Integer = Math.Min(count, received.Count)
                For k As Integer = 0 To n - 1
                    buffer(offset + k) = received.Dequeue()
                Next
                Return n
            End SyncLock
        End Function

        Private Sub ReadLoop(ByVal mine As Object)
            Dim chunk(4095) As Byte
            Dim fds() As Mono.Unix.Native.Pollfd = {New Mono.Unix.Native.Pollfd With {
                .fd = CType(mine, Mono.Unix.UnixStream).Handle, .events = Mono.Unix.Native.PollEvents.POLLIN}}
            Do
                Dim n As Integer = 0
                SyncLock gate
                    If stream IsNot mine Then Exit Do
                    If Mono.Unix.Native.Syscall.poll(fds, 1, 100) > 0 Then
                        Try
                            If (fds(0).revents And Mono.Unix.Native.PollEvents.POLLIN) <> 0 Then n = stream.Read(chunk, 0, chunk.Length)
                        Catch ex As Mono.Unix.UnixIOException
                        End Try
                    End If
                    If n > 0 Then
                        SyncLock received
                            For k As Integer = 0 To n - 1
                                received.Enqueue(chunk(k))
                            Next
                        End SyncLock
                        RaiseEvent DataReceived(Me, charsArrived)
                    End If
                End SyncLock
                If n = 0 AndAlso fds(0).revents <> 0 Then
                    ' The other end has hung up: wait as a poll would, rather than spin.
                    Threading.Thread.Sleep(100)
                End If
            Loop
        End Sub

    End Class

End Namespace
