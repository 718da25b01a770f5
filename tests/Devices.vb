''' <summary>
''' stubs/trip-computer, started with the payload bytes of its frames, as the README starts it.
''' </summary>
Friend Class TripComputer
    Implements IDisposable

    Friend Const Port As String = "/dev/ttyUSB0"
    Private ReadOnly process As Process

    Public Sub New(ByVal payload As String, Optional ByVal count As Integer = 3, Optional ByVal interval As String = "1")
        Dim start As New ProcessStartInfo(IO.Path.Combine(Root(), "stubs/trip-computer"), payload) With {.UseShellExecute = False}
        start.EnvironmentVariables("TRIP_COUNT") = count.ToString()
        start.EnvironmentVariables("TRIP_INTERVAL") = interval
        process = Process.Start(start)
        WaitFor(Function() IO.File.Exists(Port), Port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not process.WaitForExit(15000) Then Signal(process.Id)
        process.WaitForExit()
    End Sub

    Friend Shared Sub Signal(ByVal id As Integer)
        Mono.Unix.Native.Syscall.kill(id, Mono.Unix.Native.Signum.SIGTERM)
    End Sub

End Class

''' <summary>
''' A serial line that carries whatever bytes a test writes: socat's pseudo-terminal pair, one end
''' linked as the port, the other written here.
''' </summary>
Friend Class Line
    Implements IDisposable

    Private ReadOnly socat As Process
    Private ReadOnly peer As String = IO.Path.GetTempFileName()
    Private ReadOnly stream As IO.FileStream

    Public Sub New()
        IO.File.Delete(peer)
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & TripComputer.Port & " pty,raw,echo=0,link=" & peer) With {.UseShellExecute = False})
        WaitFor(Function() IO.File.Exists(TripComputer.Port) AndAlso IO.File.Exists(peer), "socat")
        stream = New IO.FileStream(peer, IO.FileMode.Open, IO.FileAccess.Write)
    End Sub

    ''' <summary>
    ''' Writes bytes given in hex, separated by spaces.
    ''' </summary>
    Public Sub Send(ByVal hex As String)
        Dim bytes() As Byte = hex.Split(" "c).Select(Function(b) Convert.ToByte(b, 16)).ToArray()
        stream.Write(bytes, 0, bytes.Length)
        stream.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        stream.Dispose()
        TripComputer.Signal(socat.Id)
        socat.WaitForExit()
    End Sub

End Class
