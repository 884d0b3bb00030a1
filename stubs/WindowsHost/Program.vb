' STAND-IN, not part of the program: the Windows hosts that the program starts, as one console
' program copied under each name; its file name picks the part it plays.
'   cmd, cmd.exe   cmd /c with sc (services), reg query, powercfg /S, and "<path of an exe> <args>"
'   powershell     Register-ScheduledTask and Unregister-ScheduledTask
'   PoC.exe        the memory tool and its driver RwDrv.sys: the embedded controller's memory and
'                  registers, reachable only while the LFCRW service is started
' All of them work on the simulated machine file (../Machine.vb). Mono splits the arguments before a
' child sees them, so each part joins them with spaces and works on that text.
Imports System.IO
Imports System.Text.RegularExpressions

Module Program

    Private Const TaskClass As String = "wmi root\Microsoft\Windows\TaskScheduler MSFT_ScheduledTask"

    Function Main(args As String()) As Integer
        Dim text As String = String.Join(" ", args).Trim()
        Select Case Path.GetFileNameWithoutExtension(Reflection.Assembly.GetEntryAssembly().Location).ToLowerInvariant()
            Case "cmd" : Return Cmd(Regex.Replace(text, "^/c", "", RegexOptions.IgnoreCase).Replace("""", "").Trim())
            Case "powershell" : Return PowerShell(text.Replace("""", "").Replace("'", ""))
            Case Else : Return MemoryTool(args)
        End Select
    End Function

    Private Function Cmd(command As String) As Integer
        Dim words As String() = command.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If words.Length = 0 Then Return 0
        Select Case words(0).ToLowerInvariant()
            Case "sc" : Return ServiceControl(words, command)
            Case "reg" : Return RegQuery(command)
            Case "powercfg" : Return PowerCfg(words)
        End Select
        Dim exe As Match = Regex.Match(command, "^(.+?\.exe)(?:\s+(.*))?$", RegexOptions.IgnoreCase)
        If Not exe.Success OrElse Not File.Exists(exe.Groups(1).Value) Then
            Console.Error.WriteLine("'" & words(0) & "' is not recognized as an internal or external command, operable program or batch file.")
            Return 1
        End If
        Dim p As Process = Process.Start(New ProcessStartInfo(exe.Groups(1).Value, exe.Groups(2).Value) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Console.Write(p.StandardOutput.ReadToEnd())
        p.WaitForExit()
        Return p.ExitCode
    End Function

    Private Function ServiceControl(words As String(), command As String) As Integer
        If words.Length < 3 Then Return 1
        Dim laptop As New Machine()
        Dim service As MachineSection = laptop.FindOne("service " & words(2))
        If service Is Nothing AndAlso words(1).ToLowerInvariant() <> "create" Then
            Console.WriteLine("[SC] OpenService FAILED 1060:" & vbCrLf & vbCrLf & "The specified service does not exist as an installed service.")
            Return 1060
        End If
        Select Case words(1).ToLowerInvariant()
            Case "query"
                ' sc query here prints only the service name and its stored State text, such as
                ' RUNNING, whereas sc also prints the service type, a numeric state code and exit
                ' codes.
                Console.WriteLine("SERVICE_NAME: " & words(2) & vbCrLf & "        STATE              : " & service.GetValue("State"))
                Return 0
            Case "stop"
                service.SetValue("State", "STOPPED")
            Case "delete"
                laptop.Sections.Remove(service)
            Case "create"
                If service IsNot Nothing Then
                    Console.WriteLine("[SC] CreateService FAILED 1073:" & vbCrLf & vbCrLf & "The specified service already exists.")
                    Return 1073
                End If
                service = laptop.Add("service " & words(2))
                service.SetValue("BinPath", Regex.Match(command, "binpath=\s*(.*?)\s+type=", RegexOptions.IgnoreCase).Groups(1).Value)
                service.SetValue("State", "STOPPED")
            Case "start"
                If Not File.Exists(service.GetValue("BinPath")) Then
                    Console.WriteLine("[SC] StartService FAILED 2:" & vbCrLf & vbCrLf & "The system cannot find the file specified.")
                    Return 2
                End If
                service.SetValue("State", "RUNNING")
            Case Else
                Return 1
        End Select
        laptop.Save()
        ' Every successful change prints one line such as "[SC] stop NAME SUCCESS", whereas sc
        ' prints "[SC] CreateService SUCCESS" for create and "[SC] DeleteService SUCCESS" for
        ' delete, and prints a status block for stop and start.
        Console.WriteLine("[SC] " & words(1) & " " & words(2) & " SUCCESS")
        Return 0
    End Function

    ''' <summary>reg query KEY /v NAME, printing a DWORD as reg does (0x1).</summary>
    Private Function RegQuery(command As String) As Integer
        Dim query As Match = Regex.Match(command, "^reg\s+query\s+(.+?)\s*/v\s+(\S+)", RegexOptions.IgnoreCase)
        Dim section As MachineSection = New Machine().Sections.FirstOrDefault(Function(s) s.Header.StartsWith("registry ") AndAlso RegistryKey(s.Header.Substring(9)) = RegistryKey(query.Groups(1).Value))
        Dim value As String = If(section Is Nothing, Nothing, section.GetValue(query.Groups(2).Value))
        If value Is Nothing Then
            Console.Error.WriteLine("ERROR: The system was unable to find the specified registry key or value.")
            Return 1
        End If
        ' Every value that is found is printed as REG_DWORD, and the key is echoed as it was
        ' typed, whereas reg query prints each value's own type under the key's full name.
        Console.WriteLine(vbCrLf & query.Groups(1).Value & vbCrLf & "    " & query.Groups(2).Value & "    REG_DWORD    0x" & Convert.ToInt32(value).ToString("x"))
        Return 0
    End Function

    ''' <summary>Mono drops the backslashes of an unquoted argument (and a space after one), so keys are
    ''' compared without them.</summary>
    Private Function RegistryKey(text As String) As String
        Return Regex.Replace(text, "^HKEY_LOCAL_MACHINE", "HKLM", RegexOptions.IgnoreCase).Replace("\", "").ToUpperInvariant()
    End Function

    ''' <summary>powercfg /S GUID: that plan becomes the machine's active plan.</summary>
    Private Function PowerCfg(words As String()) As Integer
        Dim laptop As New Machine()
        Dim plans As List(Of MachineSection) = laptop.Find("wmi root\CIMV2\power Win32_PowerPlan")
        If words.Length < 3 OrElse Not plans.Any(Function(p) p.GetValue("InstanceID").IndexOf(words(2), StringComparison.OrdinalIgnoreCase) >= 0) Then
            Console.WriteLine("Invalid Parameters -- try ""/?"" for help")
            Return 1
        End If
        For Each plan In plans
            plan.SetValue("IsActive", (plan.GetValue("InstanceID").IndexOf(words(2), StringComparison.OrdinalIgnoreCase) >= 0).ToString())
        Next
        laptop.Save()
        Return 0
    End Function

    Private Function PowerShell(command As String) As Integer
        Dim laptop As New Machine()
        Dim name As String = Regex.Match(command, "-TaskName\s+(\S+)").Groups(1).Value
        Dim task As MachineSection = laptop.Find(TaskClass).FirstOrDefault(Function(s) s.GetValue("TaskName") = name)
        If command.StartsWith("Unregister-ScheduledTask") Then
            If task Is Nothing Then
                Console.Error.WriteLine("Unregister-ScheduledTask : No MSFT_ScheduledTask objects found with property 'TaskName' equal to '" & name & "'.")
                Return 1
            End If
            laptop.Sections.Remove(task)
        ElseIf command.StartsWith("Register-ScheduledTask") Then
            If task IsNot Nothing Then
                Console.Error.WriteLine("Register-ScheduledTask : Cannot create a file when that file already exists.")
                Return 1
            End If
            Dim action As Match = Regex.Match(command, "-Execute\s+(.+?\.exe)\s*(.*?)\)", RegexOptions.IgnoreCase)
            task = laptop.Add(TaskClass)
            task.SetValue("TaskName", name)
            task.SetValue("Execute", action.Groups(1).Value)
            task.SetValue("Arguments", action.Groups(2).Value)
        Else
            Console.Error.WriteLine("The term '" & command.Split(" "c)(0) & "' is not recognized as the name of a cmdlet.")
            Return 1
        End If
        laptop.Save()
        ' A registered task prints nothing here, whereas Register-ScheduledTask writes the new
        ' task object to the console.
        Return 0
    End Function

    ''' <summary>r ADDR..., w ADDR VALUE..., rec REG, wec REG VALUE; values and registers in hex.</summary>
    Private Function MemoryTool(args As String()) As Integer
        Dim laptop As New Machine()
        Dim driver As MachineSection = laptop.FindOne("service LFCRW")
        If driver Is Nothing OrElse driver.GetValue("State") <> "RUNNING" Then
            Console.WriteLine("Driver Not Loaded")
            Return 1
        End If
        Dim ec As MachineSection = If(laptop.FindOne("ec"), laptop.Add("ec"))
        Select Case If(args.Length > 0, args(0).ToLowerInvariant(), "")
            Case "r"
                Console.Write(String.Concat(args.Skip(1).Select(Function(a) laptop.ReadByte(Machine.ParseAddress(a)).ToString("x2") & " ")) & vbCrLf)
                Return 0
            Case "w"
                For i As Integer = 1 To args.Length - 2 Step 2
                    laptop.WriteByte(Machine.ParseAddress(args(i)), Convert.ToInt32(args(i + 1), 16))
                Next
            Case "rec"
                Console.Write(Convert.ToInt32(If(ec.GetValue(Register(args(1))), "0"), 16).ToString("x2") & " " & vbCrLf)
                Return 0
            Case "wec"
                ec.SetValue(Register(args(1)), Convert.ToInt32(args(2), 16).ToString("x2"))
            Case Else
                Console.WriteLine("usage: PoC r ADDR... | w ADDR VALUE... | rec REG | wec REG VALUE")
                Return 1
        End Select
        laptop.Save()
        Return 0
    End Function

    Private Function Register(text As String) As String
        Return Machine.ParseAddress(text).ToString("x2")
    End Function

End Module
