Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports LegionFanControl_v3

''' <summary>
''' One test's laptop: a fresh copy of the simulated machine (stubs/machine.txt) and a clean program
''' folder, on which the program's own Form1 is started as My.Application starts it. Every message
''' box the program opens is recorded and closed, so refusal paths run to their end.
''' </summary>
Friend Class Laptop
    Implements IDisposable

    ''' <summary>The tests' folder is the program's folder: PoC.exe, RwDrv.sys, cmd and powershell lie here.</summary>
    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Errors As New List(Of Exception)
    Public Form As Form1
    Private ReadOnly MachineFile As String = Path.GetTempFileName()
    Private WithEvents Closer As New Windows.Forms.Timer With {.Interval = 50}

    Shared Sub New()
        Environment.SetEnvironmentVariable("PATH", Folder & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>Runs body with a new laptop on a thread of its own, as Mono's WinForms keeps a queue per thread.</summary>
    Public Shared Sub Run(body As Action(Of Laptop))
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     Using pc As New Laptop()
                                         body(pc)
                                     End Using
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub New()
        For Each name In {"log.txt", "config.ini", "FirstLaunch.txt"}
            File.Delete(Path.Combine(Folder, name))
        Next
        File.Copy(Path.Combine(Folder, "default-machine.txt"), MachineFile, True)
        Environment.SetEnvironmentVariable("LFC_MACHINE", MachineFile)
        AddHandler Application.ThreadException, AddressOf Failed
        Closer.Start()
    End Sub

    ''' <summary>Starts the program: a new Form1, shown, which runs Form1_Load.</summary>
    Public Sub Start()
        If Form IsNot Nothing Then Form.Dispose()
        Form = New Form1()
        Form.Show()
    End Sub

    Public Sub Edit(change As Action(Of Machine))
        Dim laptop As New Machine()
        change(laptop)
        laptop.Save()
    End Sub

    ''' <summary>Writes the program's default config.ini with each "Key=Value" of changes in place.</summary>
    Public Sub Settings(ParamArray changes As String())
        Using defaults As New Form1()
            defaults.RecreateSettingsFile()
        End Using
        Dim ini As String = File.ReadAllText(Path.Combine(Folder, "config.ini"))
        For Each change In changes
            ini = Text.RegularExpressions.Regex.Replace(ini, "(?m)^" & change.Split("="c)(0) & "=.*$", change)
        Next
        File.WriteAllText(Path.Combine(Folder, "config.ini"), ini)
    End Sub

    Public Function Log() As String
        Return File.ReadAllText(Path.Combine(Folder, "log.txt"))
    End Function

    Public Function Ini() As String
        Return File.ReadAllText(Path.Combine(Folder, "config.ini"))
    End Function

    ''' <summary>count bytes of the simulated controller's memory from address, as "12 16 1a".</summary>
    Public Function Bytes(address As Long, count As Integer) As String
        Dim laptop As New Machine()
        Return String.Join(" ", Enumerable.Range(0, count).Select(Function(i) laptop.ReadByte(address + i).ToString("x2")))
    End Function

    Public Function Register(name As String) As String
        Return New Machine().FindOne("ec").GetValue(name)
    End Function

    Public Function Value(header As String, key As String) As String
        Return New Machine().FindOne(header).GetValue(key)
    End Function

    ''' <summary>Runs TrayExit, the tests' own program, as a process of its own; False if it had to be killed.</summary>
    Public Function RunTrayExit(arguments As String) As Boolean
        Using program As Process = Process.Start(Path.Combine(Folder, "LegionFanControl.Tests.exe"), arguments)
            If program.WaitForExit(90000) Then Return True
            program.Kill()
            Return False
        End Using
    End Function

    ''' <summary>One second of the program's timer.</summary>
    Public Sub Tick()
        Invoke("Timer1_Tick", Form, EventArgs.Empty)
    End Sub

    ''' <summary>Gives box the focus and moves it on, so that box's Leave runs.</summary>
    Public Sub Leave(box As Control)
        box.Focus()
        Form.btnSaveLoad.Focus()
    End Sub

    ''' <summary>Lets the window manager and the program's window work until condition holds.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Public Function Invoke(name As String, ParamArray args As Object()) As Object
        Return GetType(Form1).GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Form, args)
    End Function

    Public Function Field(name As String) As Object
        Return GetType(Form1).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form)
    End Function

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) Not TypeOf f Is Form1).ToList()
            Messages.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(box)))
            box.Close()
        Next
    End Sub

    Private Sub Failed(sender As Object, e As ThreadExceptionEventArgs)
        Errors.Add(e.Exception)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Dispose()
        RemoveHandler Application.ThreadException, AddressOf Failed
        If Form IsNot Nothing Then Form.Dispose()
        File.Delete(MachineFile)
    End Sub

End Class
