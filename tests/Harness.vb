Imports System.Threading

''' <summary>
''' Runs each test in new application domains, so that the program starts in each as a user starts
''' it, with new module fields and default forms, and leaves the registry key as it found it.
''' </summary>
Friend Module Harness

    Friend Const RegistryKeyName As String = "software\torneria"

    Friend Sub Fresh(ByVal ParamArray starts() As CrossAppDomainDelegate)
        Dim saved As Object = InDomain(AddressOf ReadKey, Nothing)
        Try
            For Each body As CrossAppDomainDelegate In starts
                InDomain(body, Nothing)
            Next
        Finally
            InDomain(AddressOf WriteKey, saved)
        End Try
    End Sub

    Private Function InDomain(ByVal body As CrossAppDomainDelegate, ByVal data As Object) As Object
        Dim domain As AppDomain = AppDomain.CreateDomain("program", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.SetData("body", body)
        domain.SetData("data", data)
        Dim worker As New Thread(Sub() domain.DoCallBack(AddressOf RunBody)) With {.IsBackground = True}
        worker.Start()
        ' A program that hangs keeps its domain from unloading: it is left behind.
        If Not worker.Join(60000) Then Throw New TimeoutException("The test did not end within a minute")
        Try
            Dim failure As String = CStr(domain.GetData("failure"))
            If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(failure)
            Return domain.GetData("data")
        Finally
            AppDomain.Unload(domain)
        End Try
    End Function

    Private Sub RunBody()
        Try
            CType(AppDomain.CurrentDomain.GetData("body"), CrossAppDomainDelegate)()
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("failure", ex.ToString())
        Finally
            Running.QuitAll()
        End Try
    End Sub

    Private Sub ReadKey()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegistryKeyName)
        If key Is Nothing Then Return
        Dim values As New Dictionary(Of String, Object)
        For Each name As String In key.GetValueNames()
            values(name) = key.GetValue(name)
        Next
        AppDomain.CurrentDomain.SetData("data", values)
    End Sub

    Private Sub WriteKey()
        Dim values As Dictionary(Of String, Object) = CType(AppDomain.CurrentDomain.GetData("data"), Dictionary(Of String, Object))
        Dim machine As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        If values Is Nothing Then
            If machine.OpenSubKey(RegistryKeyName) IsNot Nothing Then machine.DeleteSubKeyTree(RegistryKeyName)
        Else
            Dim key As Microsoft.Win32.RegistryKey = machine.CreateSubKey(RegistryKeyName)
            For Each name As String In key.GetValueNames()
                If Not values.ContainsKey(name) Then key.DeleteValue(name)
            Next
            For Each pair As KeyValuePair(Of String, Object) In values
                key.SetValue(pair.Key, pair.Value)
            Next
            key.Close()
        End If
        machine.Close()
    End Sub

    ''' <summary>
    ''' Waits up to ten seconds for a value that is not Nothing (or False).
    ''' </summary>
    Friend Function WaitFor(Of T)(ByVal probe As Func(Of T), Optional ByVal what As String = "the program") As T
        Dim limit As Date = Date.Now.AddSeconds(10)
        Do
            Dim value As T = probe()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If Date.Now > limit Then Throw New TimeoutException("Waited in vain for " & what)
            Thread.Sleep(50)
        Loop
    End Function

    ''' <summary>
    ''' The repository's folder, where stubs/ is.
    ''' </summary>
    Friend Function Root() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(folder, "stubs"))
            folder = IO.Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

End Module

''' <summary>
''' A program started by its own Main on a thread of its own, as its exe starts it.
''' </summary>
Friend Class Running

    Public ReadOnly Main As Form
    Private ReadOnly messageLoop As Thread
    Private ReadOnly dialogReturned As New ManualResetEvent(True)
    Private Shared ReadOnly started As New List(Of Running)

    ''' <summary>
    ''' Starts the program and waits until its message loop is idle with its main window shown:
    ''' then the window's Load has run.
    ''' </summary>
    Public Sub New(ByVal start As ThreadStart)
        Dim loaded As New ManualResetEvent(False)
        messageLoop = New Thread(Sub()
                                     AddHandler Application.Idle, Sub() If Application.OpenForms.Count > 0 AndAlso Application.OpenForms(0).Visible Then loaded.Set()
                                     start()
                                 End Sub) With {.IsBackground = True}
        started.Add(Me)
        messageLoop.SetApartmentState(ApartmentState.STA)
        messageLoop.Start()
        WaitFor(Function() loaded.WaitOne(0))
        Main = Application.OpenForms(0)
    End Sub

    ''' <summary>
    ''' Runs the action on the program's thread and waits for it.
    ''' </summary>
    Public Sub Ui(ByVal action As Action)
        Main.Invoke(action)
    End Sub

    Public Function Ui(Of T)(ByVal probe As Func(Of T)) As T
        Return CType(Main.Invoke(probe), T)
    End Function

    ''' <summary>
    ''' Clicks a button that opens a modal window, and returns without waiting for it to close.
    ''' </summary>
    Public Sub ClickLater(ByVal button As Func(Of Button))
        Main.BeginInvoke(New Action(Sub() button().PerformClick()))
    End Sub

    ''' <summary>
    ''' Clicks a button that opens a modal window, and waits for the window of this type. The click
    ''' waits until the window that the last one opened has closed and its ShowDialog has returned:
    ''' before that, a window closes but the program is still inside its dialog loop.
    ''' </summary>
    Public Function Open(ByVal button As Func(Of Button), ByVal type As Type) As Form
        WaitFor(Function() dialogReturned.WaitOne(0), "the last dialog to return")
        dialogReturned.Reset()
        Main.BeginInvoke(New Action(Sub()
                                        Try
                                            button().PerformClick()
                                        Finally
                                            dialogReturned.Set()
                                        End Try
                                    End Sub))
        Return Shown(type)
    End Function

    ''' <summary>
    ''' Waits for the open form of this type, shown.
    ''' </summary>
    Public Function Shown(ByVal type As Type) As Form
        Return WaitFor(Function() Ui(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType() Is type AndAlso f.Visible)), type.Name)
    End Function

    ''' <summary>
    ''' Waits for a message box, closes it and returns its text, as a user who reads it and presses OK.
    ''' </summary>
    Public Function Message() As String
        Dim box As Form = WaitFor(Function() Ui(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)), "a message box")
        Return Ui(Function()
                      Dim text As String = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                      box.Close()
                      Return text
                  End Function)
    End Function

    ''' <summary>
    ''' Ends the message loops of the programs started in this domain, closing first any dialog still
    ''' open and waiting for its ShowDialog to return.
    ''' </summary>
    Public Shared Sub QuitAll()
        For Each program As Running In started.Where(Function(p) p.Main IsNot Nothing AndAlso Not p.Main.IsDisposed)
            program.Main.BeginInvoke(New Action(AddressOf program.CloseDialogs))
            program.dialogReturned.WaitOne(5000)
            If Not program.Main.IsDisposed Then program.Main.BeginInvoke(New Action(AddressOf Application.ExitThread))
            program.messageLoop.Join(5000)
        Next
    End Sub

    Private Sub CloseDialogs()
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f IsNot Main).ToArray()
            dialog.Close()
        Next
    End Sub

End Class
