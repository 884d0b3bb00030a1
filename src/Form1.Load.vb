' Runs the whole start-up of the form, step by step. It logs the launch, waits when started with
' "/a", runs the refusal checks, then recreates and starts a kernel service named LFCRW for the
' RwDrv file. Next it runs the tool at MemPath to read fixed memory addresses and pick one of
' three layouts: FE_D5, FF_D5 or FE_B0. It copies that layout's constants into shared working
' fields, reads the power mode through WMI, loads or creates the INI settings, applies that mode's
' curve and runs a BIOS check that depends on the CPU name. Only after all of that does it start
' Timer1 and show the tray icon. Every failure path logs, shows a message box, closes the form and
' exits, so each later step can assume everything above it succeeded.
Imports System.Management
Imports System.Diagnostics
Imports System.Security.Principal
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Threading
Imports System.Timers

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "GUI SECTION"

#Region "Form"

    ''' <summary>
    ''' Runs on the UI thread before the form is first shown, so every blocking wait below holds up
    ''' the first paint. The order of the steps matters: the location and curve fields are assigned
    ''' only after the memory hunt picks a layout, so any call that uses them has to stay below that
    ''' block.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The tray icon and Timer1 are switched off here and switched on again only at the end of
        ' a successful start. Any early exit therefore leaves nothing polling and no tray icon
        ' showing.
        NotifyIcon1.Visible = False

        Timer1.Enabled = False

        ' StartLog runs before any other write to LogPath. Every later log write opens the file in
        ' append mode and closes it straight away, so the file is never held open from one step to
        ' the next.
        StartLog()

        ' Only the first argument after the executable path (index 1) is checked. Contains means
        ' any text holding "/a" counts, not just an exact "/a".
        If Environment.GetCommandLineArgs().Length >= 2 AndAlso Environment.GetCommandLineArgs()(1).Contains("/a") Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Autostart Launch")
            FileLog.Close()
            ' The wait lasts 100 × 150 ms, about 15 seconds. DoEvents is called on each pass so
            ' window messages keep being handled during the wait.
            For I As Integer = 1 To 100
                Thread.Sleep(150)
                Application.DoEvents()
            Next
        End If

        ' formCPU, which the CPU-name tests near the end read, is never assigned in this method,
        ' so it must already be filled in by the time those tests run.
        ReadSystemInformation()

        DetectFACEIT()

        DetectCoreIsolation()

        DetectVulnerableDriverBlocklist()

        ' Each of the three checks above closes the form when it refuses, and start-up stops there.
        If Me.IsDisposed Then Exit Sub

        ' Runs only after the refusal checks have passed, so nothing from here on happens on a
        ' machine where one of them refused.
        CheckWindowsPowerPlansExist()

        ' The WMI instance is obtained before any WMI value is read, here or below.
        WMIGetInstance()

        ' The charge-mode value at start-up is stored as the _Previous value as well, so the two
        ' start out equal.
        WMIGetPowerChargeModeValue_Previous = WMIGetPowerChargeModeValue

        ' Four sc commands run in order, each through cmd /c with no window and each waited on:
        ' stop, delete, create as a kernel-type service with binpath RwDrv, then start. Running
        ' stop and delete first means a service left over from an earlier run is replaced, and the
        ' new one uses the current RwDrv path. No exit code or output from these four is checked.
        Dim cmdStopLFCRW As New Process

        cmdStopLFCRW.StartInfo.FileName = "cmd.exe"
        ' Chr(34) is the double-quote character, so the argument becomes /c "sc stop LFCRW".
        cmdStopLFCRW.StartInfo.Arguments = "/c " & Chr(34) & "sc stop LFCRW" & Chr(34)
        cmdStopLFCRW.StartInfo.CreateNoWindow = True
        cmdStopLFCRW.StartInfo.UseShellExecute = False
        cmdStopLFCRW.StartInfo.RedirectStandardOutput = True

        cmdStopLFCRW.Start()
        cmdStopLFCRW.WaitForExit()

        Dim cmdDeleteLFCRW As New Process

        cmdDeleteLFCRW.StartInfo.FileName = "cmd.exe"
        cmdDeleteLFCRW.StartInfo.Arguments = "/c " & Chr(34) & "sc delete LFCRW" & Chr(34)
        cmdDeleteLFCRW.StartInfo.CreateNoWindow = True
        cmdDeleteLFCRW.StartInfo.UseShellExecute = False
        cmdDeleteLFCRW.StartInfo.RedirectStandardOutput = True

        cmdDeleteLFCRW.Start()
        cmdDeleteLFCRW.WaitForExit()

        Dim cmdInstallLFCRW As New Process

        cmdInstallLFCRW.StartInfo.FileName = "cmd.exe"
        ' The resulting argument is /c "sc create LFCRW binpath="<RwDrv>" type=kernel", with the
        ' RwDrv path quoted inside the outer quotes.
        cmdInstallLFCRW.StartInfo.Arguments = "/c " & Chr(34) & "sc create LFCRW binpath=" & Chr(34) & RwDrv & Chr(34) & " type=kernel" & Chr(34)
        cmdInstallLFCRW.StartInfo.CreateNoWindow = True
        cmdInstallLFCRW.StartInfo.UseShellExecute = False
        cmdInstallLFCRW.StartInfo.RedirectStandardOutput = True

        cmdInstallLFCRW.Start()
        cmdInstallLFCRW.WaitForExit()

        Dim cmdStartLFCRW As New Process

        cmdStartLFCRW.StartInfo.FileName = "cmd.exe"
        cmdStartLFCRW.StartInfo.Arguments = "/c sc start LFCRW"
        cmdStartLFCRW.StartInfo.CreateNoWindow = True
        cmdStartLFCRW.StartInfo.UseShellExecute = False
        cmdStartLFCRW.StartInfo.RedirectStandardOutput = True

        cmdStartLFCRW.Start()
        cmdStartLFCRW.WaitForExit()

        ' The first hunt reads all 36 addresses in one call: three groups of twelve. Its output is
        ' only logged and stored; it plays no part in choosing the layout.
        Dim HuntOutput As String

        Dim cmdMemoryHunt As New Process

        cmdMemoryHunt.StartInfo.FileName = "cmd.exe"
        ' cmd /c strips the first and last quote of the text after it. That leaves the quoted
        ' MemPath followed by "r" and the address list, so a MemPath that contains spaces still
        ' works.
        cmdMemoryHunt.StartInfo.Arguments = "/c" & Chr(34) & Chr(34) & MemPath & Chr(34) & " r 0xFE00D5A0 0xFE00D5A1 0xFE00D5A2 0xFE00D5A3 0xFE00D5C4 0xFE00D5C5 0xFE00D5C6 0xFE00D5C7 0xFE00D580 0xFE00D581 0xFE00D582 0xFE00D583 0xFF00D520 0xFF00D521 0xFF00D522 0xFF00D523 0xFF00D5C4 0xFF00D5C5 0xFF00D5C6 0xFF00D5C7 0xFF00D580 0xFF00D581 0xFF00D582 0xFF00D583 0xFE0B0520 0xFE0B0521 0xFE0B0522 0xFE0B0523 0xFE0B05C4 0xFE0B05C5 0xFE0B05C6 0xFE0B05C7 0xFE0B0580 0xFE0B0581 0xFE0B0582 0xFE0B0583" & Chr(34)
        cmdMemoryHunt.StartInfo.CreateNoWindow = True
        cmdMemoryHunt.StartInfo.UseShellExecute = False
        cmdMemoryHunt.StartInfo.RedirectStandardOutput = True

        cmdMemoryHunt.Start()
        cmdMemoryHunt.WaitForExit()

        HuntOutput = cmdMemoryHunt.StandardOutput.ReadToEnd()

        'Log Results
        FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
        FileLog.WriteLine("Memory Hunt Result: " & HuntOutput.Trim())
        ' The trimmed output is kept in formMemoryHuntResult as well as written to the log.
        formMemoryHuntResult = HuntOutput.Trim()
        FileLog.Close()

        ' Picks the layout by reading each twelve-address group on its own. The first group whose
        ' output contains the text "7f 7f 7f 7f" wins. The FE00D5 group gives FE_D5; failing that,
        ' FF00D5 gives FF_D5; failing that, FE0B05 gives FE_B0. If more than one group would
        ' match, the earlier test in this chain decides.
        Dim cmdD5Hunt As New Process

        cmdD5Hunt.StartInfo.FileName = "cmd.exe"
        cmdD5Hunt.StartInfo.Arguments = "/c" & Chr(34) & Chr(34) & MemPath & Chr(34) & " r 0xFE00D5A0 0xFE00D5A1 0xFE00D5A2 0xFE00D5A3 0xFE00D5C4 0xFE00D5C5 0xFE00D5C6 0xFE00D5C7 0xFE00D580 0xFE00D581 0xFE00D582 0xFE00D583" & Chr(34)
        cmdD5Hunt.StartInfo.CreateNoWindow = True
        cmdD5Hunt.StartInfo.UseShellExecute = False
        cmdD5Hunt.StartInfo.RedirectStandardOutput = True

        cmdD5Hunt.Start()
        cmdD5Hunt.WaitForExit()

        Dim HuntOutputD5 As String = cmdD5Hunt.StandardOutput.ReadToEnd()

        If HuntOutputD5.Contains("7f 7f 7f 7f") Then
            ' This string must match the literals compared in the If chain further down exactly,
            ' since it alone selects which constant set is copied.
            ModelType = "FE_D5"
            'Log Results
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Memory Hunt Match: " & ModelType)
            ' formMemoryHuntMatch holds the matched layout name, or a failure text set in the
            ' branches below.
            formMemoryHuntMatch = ModelType
            FileLog.Close()


        Else
            Dim cmdFFD5Hunt As New Process

            cmdFFD5Hunt.StartInfo.FileName = "cmd.exe"
            cmdFFD5Hunt.StartInfo.Arguments = "/c" & Chr(34) & Chr(34) & MemPath & Chr(34) & " r 0xFF00D520 0xFF00D521 0xFF00D522 0xFF00D523 0xFF00D5C4 0xFF00D5C5 0xFF00D5C6 0xFF00D5C7 0xFF00D580 0xFF00D581 0xFF00D582 0xFF00D583" & Chr(34)
            cmdFFD5Hunt.StartInfo.CreateNoWindow = True
            cmdFFD5Hunt.StartInfo.UseShellExecute = False
            cmdFFD5Hunt.StartInfo.RedirectStandardOutput = True

            cmdFFD5Hunt.Start()
            cmdFFD5Hunt.WaitForExit()

            Dim HuntOutputFFD5 As String = cmdFFD5Hunt.StandardOutput.ReadToEnd()

            If HuntOutputFFD5.Contains("7f 7f 7f 7f") Then
                ModelType = "FF_D5"
                'Log Results
                FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                FileLog.WriteLine("Memory Hunt Match: " & ModelType)
                formMemoryHuntMatch = ModelType
                FileLog.Close()
            Else
                Dim cmdFEB0Hunt As New Process

                cmdFEB0Hunt.StartInfo.FileName = "cmd.exe"
                cmdFEB0Hunt.StartInfo.Arguments = "/c" & Chr(34) & Chr(34) & MemPath & Chr(34) & " r 0xFE0B0520 0xFE0B0521 0xFE0B0522 0xFE0B0523 0xFE0B05C4 0xFE0B05C5 0xFE0B05C6 0xFE0B05C7 0xFE0B0580 0xFE0B0581 0xFE0B0582 0xFE0B0583" & Chr(34)
                cmdFEB0Hunt.StartInfo.CreateNoWindow = True
                cmdFEB0Hunt.StartInfo.UseShellExecute = False
                cmdFEB0Hunt.StartInfo.RedirectStandardOutput = True

                cmdFEB0Hunt.Start()
                cmdFEB0Hunt.WaitForExit()

                Dim HuntOutputFEB0 As String = cmdFEB0Hunt.StandardOutput.ReadToEnd()

                If HuntOutputFEB0.Contains("7f 7f 7f 7f") Then
                    ModelType = "FE_B0"
                    'Log Results
                    FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                    FileLog.WriteLine("Memory Hunt Match: " & ModelType)
                    formMemoryHuntMatch = ModelType
                    FileLog.Close()
                Else
                    ' Reached only when none of the three groups matched. All 36 addresses are
                    ' read again just to tell two failures apart. Output containing "Driver Not
                    ' Loaded" means the tool could not use the driver; anything else means the
                    ' read ran but matched no known layout.
                    Dim cmdDualHunt As New Process

                    cmdDualHunt.StartInfo.FileName = "cmd.exe"
                    cmdDualHunt.StartInfo.Arguments = "/c" & Chr(34) & Chr(34) & MemPath & Chr(34) & " r 0xFE00D5A0 0xFE00D5A1 0xFE00D5A2 0xFE00D5A3 0xFE00D5C4 0xFE00D5C5 0xFE00D5C6 0xFE00D5C7 0xFE00D580 0xFE00D581 0xFE00D582 0xFE00D583 0xFF00D520 0xFF00D521 0xFF00D522 0xFF00D523 0xFF00D5C4 0xFF00D5C5 0xFF00D5C6 0xFF00D5C7 0xFF00D580 0xFF00D581 0xFF00D582 0xFF00D583 0xFE0B0520 0xFE0B0521 0xFE0B0522 0xFE0B0523 0xFE0B05C4 0xFE0B05C5 0xFE0B05C6 0xFE0B05C7 0xFE0B0580 0xFE0B0581 0xFE0B0582 0xFE0B0583" & Chr(34)
                    cmdDualHunt.StartInfo.CreateNoWindow = True
                    cmdDualHunt.StartInfo.UseShellExecute = False
                    cmdDualHunt.StartInfo.RedirectStandardOutput = True

                    cmdDualHunt.Start()
                    cmdDualHunt.WaitForExit()

                    Dim HuntOutputDual As String = cmdDualHunt.StandardOutput.ReadToEnd()

                    If HuntOutputDual.Contains("Driver Not Loaded") Then

                        'Log Results
                        FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                        ' The same text goes to the log and to the message box.
                        FileLog.WriteLine("Could not load RwDrv.sys. Common causes for this are Anticheat, Antivirus, Read Write Everything, Windows Insider Dev Builds.")
                        FileLog.Close()
                        formMemoryHuntMatch = "RWDrv Load Issue"
                        MsgBox("Could not load RwDrv.sys. Common causes for this are Anticheat, Antivirus, Read Write Everything, Windows Insider Dev Builds.", MsgBoxStyle.Critical, "Error")
                        ' Me.Close inside Load does not leave this method on its own. Exit Sub is
                        ' what stops the steps below from running with no ModelType chosen; every
                        ' later failure branch pairs the two in the same way.
                        Me.Close()
                        Exit Sub
                    End If


                    'Log Results
                    FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                    ' Reached when the driver gave no "Driver Not Loaded" text but no group
                    ' matched. Start-up ends here as well.
                    FileLog.WriteLine("Fan Curve Table not found. RwDrv issue or incompatible/unknown laptop.")
                    formMemoryHuntMatch = "Fan Curve Not Found"
                    FileLog.Close()
                    MsgBox("Fan Curve Table not found. Incompatible laptop. Closing.", MsgBoxStyle.Critical, "Error")
                    Me.Close()
                    Exit Sub
                End If
            End If
        End If

        'Remove old fan lock registry startup. Do not remove first!
        RemoveFanLockStartup()


        ' Copies one layout's constants into the working fields. Each branch sets 77 fields in the
        ' same order: the CPU and GPU sensor locations, the two fan speed locations, eleven curve
        ' points per fan, eleven acceleration values per fan, eleven CPU and eleven GPU curve
        ' temperature locations, and FanlessProtection 1 to 3 and 5 to 8. A new layout needs its
        ' own branch that assigns every one of these, because any field it skips keeps whatever it
        ' held before.
        If ModelType = "FE_D5" Then

            CPUTempSensorLoc = CPUTempSensorLoc_FE_D5
            GPUTempSensorLoc = GPUTempSensorLoc_FE_D5
            FanLeftSpeedLoc = FanLeftSpeedLoc_FE_D5
            FanRightSpeedLoc = FanRightSpeedLoc_FE_D5
            CurveFanLeftLoc1 = CurveFanLeftLoc1_FE_D5
            CurveFanLeftLoc2 = CurveFanLeftLoc2_FE_D5
            CurveFanLeftLoc3 = CurveFanLeftLoc3_FE_D5
            CurveFanLeftLoc4 = CurveFanLeftLoc4_FE_D5
            CurveFanLeftLoc5 = CurveFanLeftLoc5_FE_D5
            CurveFanLeftLoc6 = CurveFanLeftLoc6_FE_D5
            CurveFanLeftLoc7 = CurveFanLeftLoc7_FE_D5
            CurveFanLeftLoc8 = CurveFanLeftLoc8_FE_D5
            CurveFanLeftLoc9 = CurveFanLeftLoc9_FE_D5
            CurveFanLeftLoc10 = CurveFanLeftLoc10_FE_D5
            CurveFanLeftLoc11 = CurveFanLeftLoc11_FE_D5
            CurveFanRightLoc1 = CurveFanRightLoc1_FE_D5
            CurveFanRightLoc2 = CurveFanRightLoc2_FE_D5
            CurveFanRightLoc3 = CurveFanRightLoc3_FE_D5
            CurveFanRightLoc4 = CurveFanRightLoc4_FE_D5
            CurveFanRightLoc5 = CurveFanRightLoc5_FE_D5
            CurveFanRightLoc6 = CurveFanRightLoc6_FE_D5
            CurveFanRightLoc7 = CurveFanRightLoc7_FE_D5
            CurveFanRightLoc8 = CurveFanRightLoc8_FE_D5
            CurveFanRightLoc9 = CurveFanRightLoc9_FE_D5
            CurveFanRightLoc10 = CurveFanRightLoc10_FE_D5
            CurveFanRightLoc11 = CurveFanRightLoc11_FE_D5

            ' Eleven acceleration entries per fan, numbered to line up with the eleven curve
            ' points above.
            CurveFanLeftAcceleration1 = CurveFanLeftAcceleration1_FE_D5
            CurveFanLeftAcceleration2 = CurveFanLeftAcceleration2_FE_D5
            CurveFanLeftAcceleration3 = CurveFanLeftAcceleration3_FE_D5
            CurveFanLeftAcceleration4 = CurveFanLeftAcceleration4_FE_D5
            CurveFanLeftAcceleration5 = CurveFanLeftAcceleration5_FE_D5
            CurveFanLeftAcceleration6 = CurveFanLeftAcceleration6_FE_D5
            CurveFanLeftAcceleration7 = CurveFanLeftAcceleration7_FE_D5
            CurveFanLeftAcceleration8 = CurveFanLeftAcceleration8_FE_D5
            CurveFanLeftAcceleration9 = CurveFanLeftAcceleration9_FE_D5
            CurveFanLeftAcceleration10 = CurveFanLeftAcceleration10_FE_D5
            CurveFanLeftAcceleration11 = CurveFanLeftAcceleration11_FE_D5
            CurveFanRightAcceleration1 = CurveFanRightAcceleration1_FE_D5
            CurveFanRightAcceleration2 = CurveFanRightAcceleration2_FE_D5
            CurveFanRightAcceleration3 = CurveFanRightAcceleration3_FE_D5
            CurveFanRightAcceleration4 = CurveFanRightAcceleration4_FE_D5
            CurveFanRightAcceleration5 = CurveFanRightAcceleration5_FE_D5
            CurveFanRightAcceleration6 = CurveFanRightAcceleration6_FE_D5
            CurveFanRightAcceleration7 = CurveFanRightAcceleration7_FE_D5
            CurveFanRightAcceleration8 = CurveFanRightAcceleration8_FE_D5
            CurveFanRightAcceleration9 = CurveFanRightAcceleration9_FE_D5
            CurveFanRightAcceleration10 = CurveFanRightAcceleration10_FE_D5
            CurveFanRightAcceleration11 = CurveFanRightAcceleration11_FE_D5

            ' Eleven CPU and eleven GPU temperature locations, again numbered one to eleven to
            ' match the curve points.
            CurveCPUTempLoc1 = CurveCPUTempLoc1_FE_D5
            CurveCPUTempLoc2 = CurveCPUTempLoc2_FE_D5
            CurveCPUTempLoc3 = CurveCPUTempLoc3_FE_D5
            CurveCPUTempLoc4 = CurveCPUTempLoc4_FE_D5
            CurveCPUTempLoc5 = CurveCPUTempLoc5_FE_D5
            CurveCPUTempLoc6 = CurveCPUTempLoc6_FE_D5
            CurveCPUTempLoc7 = CurveCPUTempLoc7_FE_D5
            CurveCPUTempLoc8 = CurveCPUTempLoc8_FE_D5
            CurveCPUTempLoc9 = CurveCPUTempLoc9_FE_D5
            CurveCPUTempLoc10 = CurveCPUTempLoc10_FE_D5
            CurveCPUTempLoc11 = CurveCPUTempLoc11_FE_D5
            CurveGPUTempLoc1 = CurveGPUTempLoc1_FE_D5
            CurveGPUTempLoc2 = CurveGPUTempLoc2_FE_D5
            CurveGPUTempLoc3 = CurveGPUTempLoc3_FE_D5
            CurveGPUTempLoc4 = CurveGPUTempLoc4_FE_D5
            CurveGPUTempLoc5 = CurveGPUTempLoc5_FE_D5
            CurveGPUTempLoc6 = CurveGPUTempLoc6_FE_D5
            CurveGPUTempLoc7 = CurveGPUTempLoc7_FE_D5
            CurveGPUTempLoc8 = CurveGPUTempLoc8_FE_D5
            CurveGPUTempLoc9 = CurveGPUTempLoc9_FE_D5
            CurveGPUTempLoc10 = CurveGPUTempLoc10_FE_D5
            CurveGPUTempLoc11 = CurveGPUTempLoc11_FE_D5

            ' FanlessProtection4 is not among the fields assigned in any of the three branches.
            FanlessProtection1 = FanlessProtection1_FE_D5
            FanlessProtection2 = FanlessProtection2_FE_D5
            FanlessProtection3 = FanlessProtection3_FE_D5
            FanlessProtection5 = FanlessProtection5_FE_D5
            FanlessProtection6 = FanlessProtection6_FE_D5
            FanlessProtection7 = FanlessProtection7_FE_D5
            FanlessProtection8 = FanlessProtection8_FE_D5

        Else
            ' Same field set as the FE_D5 branch, taken from the _FF_D5 constants.
            If ModelType = "FF_D5" Then

                CPUTempSensorLoc = CPUTempSensorLoc_FF_D5
                GPUTempSensorLoc = GPUTempSensorLoc_FF_D5
                FanLeftSpeedLoc = FanLeftSpeedLoc_FF_D5
                FanRightSpeedLoc = FanRightSpeedLoc_FF_D5
                CurveFanLeftLoc1 = CurveFanLeftLoc1_FF_D5
                CurveFanLeftLoc2 = CurveFanLeftLoc2_FF_D5
                CurveFanLeftLoc3 = CurveFanLeftLoc3_FF_D5
                CurveFanLeftLoc4 = CurveFanLeftLoc4_FF_D5
                CurveFanLeftLoc5 = CurveFanLeftLoc5_FF_D5
                CurveFanLeftLoc6 = CurveFanLeftLoc6_FF_D5
                CurveFanLeftLoc7 = CurveFanLeftLoc7_FF_D5
                CurveFanLeftLoc8 = CurveFanLeftLoc8_FF_D5
                CurveFanLeftLoc9 = CurveFanLeftLoc9_FF_D5
                CurveFanLeftLoc10 = CurveFanLeftLoc10_FF_D5
                CurveFanLeftLoc11 = CurveFanLeftLoc11_FF_D5
                CurveFanRightLoc1 = CurveFanRightLoc1_FF_D5
                CurveFanRightLoc2 = CurveFanRightLoc2_FF_D5
                CurveFanRightLoc3 = CurveFanRightLoc3_FF_D5
                CurveFanRightLoc4 = CurveFanRightLoc4_FF_D5
                CurveFanRightLoc5 = CurveFanRightLoc5_FF_D5
                CurveFanRightLoc6 = CurveFanRightLoc6_FF_D5
                CurveFanRightLoc7 = CurveFanRightLoc7_FF_D5
                CurveFanRightLoc8 = CurveFanRightLoc8_FF_D5
                CurveFanRightLoc9 = CurveFanRightLoc9_FF_D5
                CurveFanRightLoc10 = CurveFanRightLoc10_FF_D5
                CurveFanRightLoc11 = CurveFanRightLoc11_FF_D5

                CurveFanLeftAcceleration1 = CurveFanLeftAcceleration1_FF_D5
                CurveFanLeftAcceleration2 = CurveFanLeftAcceleration2_FF_D5
                CurveFanLeftAcceleration3 = CurveFanLeftAcceleration3_FF_D5
                CurveFanLeftAcceleration4 = CurveFanLeftAcceleration4_FF_D5
                CurveFanLeftAcceleration5 = CurveFanLeftAcceleration5_FF_D5
                CurveFanLeftAcceleration6 = CurveFanLeftAcceleration6_FF_D5
                CurveFanLeftAcceleration7 = CurveFanLeftAcceleration7_FF_D5
                CurveFanLeftAcceleration8 = CurveFanLeftAcceleration8_FF_D5
                CurveFanLeftAcceleration9 = CurveFanLeftAcceleration9_FF_D5
                CurveFanLeftAcceleration10 = CurveFanLeftAcceleration10_FF_D5
                CurveFanLeftAcceleration11 = CurveFanLeftAcceleration11_FF_D5
                CurveFanRightAcceleration1 = CurveFanRightAcceleration1_FF_D5
                CurveFanRightAcceleration2 = CurveFanRightAcceleration2_FF_D5
                CurveFanRightAcceleration3 = CurveFanRightAcceleration3_FF_D5
                CurveFanRightAcceleration4 = CurveFanRightAcceleration4_FF_D5
                CurveFanRightAcceleration5 = CurveFanRightAcceleration5_FF_D5
                CurveFanRightAcceleration6 = CurveFanRightAcceleration6_FF_D5
                CurveFanRightAcceleration7 = CurveFanRightAcceleration7_FF_D5
                CurveFanRightAcceleration8 = CurveFanRightAcceleration8_FF_D5
                CurveFanRightAcceleration9 = CurveFanRightAcceleration9_FF_D5
                CurveFanRightAcceleration10 = CurveFanRightAcceleration10_FF_D5
                CurveFanRightAcceleration11 = CurveFanRightAcceleration11_FF_D5

                CurveCPUTempLoc1 = CurveCPUTempLoc1_FF_D5
                CurveCPUTempLoc2 = CurveCPUTempLoc2_FF_D5
                CurveCPUTempLoc3 = CurveCPUTempLoc3_FF_D5
                CurveCPUTempLoc4 = CurveCPUTempLoc4_FF_D5
                CurveCPUTempLoc5 = CurveCPUTempLoc5_FF_D5
                CurveCPUTempLoc6 = CurveCPUTempLoc6_FF_D5
                CurveCPUTempLoc7 = CurveCPUTempLoc7_FF_D5
                CurveCPUTempLoc8 = CurveCPUTempLoc8_FF_D5
                CurveCPUTempLoc9 = CurveCPUTempLoc9_FF_D5
                CurveCPUTempLoc10 = CurveCPUTempLoc10_FF_D5
                CurveCPUTempLoc11 = CurveCPUTempLoc11_FF_D5
                CurveGPUTempLoc1 = CurveGPUTempLoc1_FF_D5
                CurveGPUTempLoc2 = CurveGPUTempLoc2_FF_D5
                CurveGPUTempLoc3 = CurveGPUTempLoc3_FF_D5
                CurveGPUTempLoc4 = CurveGPUTempLoc4_FF_D5
                CurveGPUTempLoc5 = CurveGPUTempLoc5_FF_D5
                CurveGPUTempLoc6 = CurveGPUTempLoc6_FF_D5
                CurveGPUTempLoc7 = CurveGPUTempLoc7_FF_D5
                CurveGPUTempLoc8 = CurveGPUTempLoc8_FF_D5
                CurveGPUTempLoc9 = CurveGPUTempLoc9_FF_D5
                CurveGPUTempLoc10 = CurveGPUTempLoc10_FF_D5
                CurveGPUTempLoc11 = CurveGPUTempLoc11_FF_D5

                FanlessProtection1 = FanlessProtection1_FF_D5
                FanlessProtection2 = FanlessProtection2_FF_D5
                FanlessProtection3 = FanlessProtection3_FF_D5
                FanlessProtection5 = FanlessProtection5_FF_D5
                FanlessProtection6 = FanlessProtection6_FF_D5
                FanlessProtection7 = FanlessProtection7_FF_D5
                FanlessProtection8 = FanlessProtection8_FF_D5


            Else
                ' This last test has no Else. ModelType can only be FE_B0 by now, because every
                ' path that left it unset has already exited.
                If ModelType = "FE_B0" Then

                    CPUTempSensorLoc = CPUTempSensorLoc_FE_B0
                    GPUTempSensorLoc = GPUTempSensorLoc_FE_B0
                    FanLeftSpeedLoc = FanLeftSpeedLoc_FE_B0
                    FanRightSpeedLoc = FanRightSpeedLoc_FE_B0
                    CurveFanLeftLoc1 = CurveFanLeftLoc1_FE_B0
                    CurveFanLeftLoc2 = CurveFanLeftLoc2_FE_B0
                    CurveFanLeftLoc3 = CurveFanLeftLoc3_FE_B0
                    CurveFanLeftLoc4 = CurveFanLeftLoc4_FE_B0
                    CurveFanLeftLoc5 = CurveFanLeftLoc5_FE_B0
                    CurveFanLeftLoc6 = CurveFanLeftLoc6_FE_B0
                    CurveFanLeftLoc7 = CurveFanLeftLoc7_FE_B0
                    CurveFanLeftLoc8 = CurveFanLeftLoc8_FE_B0
                    CurveFanLeftLoc9 = CurveFanLeftLoc9_FE_B0
                    CurveFanLeftLoc10 = CurveFanLeftLoc10_FE_B0
                    CurveFanLeftLoc11 = CurveFanLeftLoc11_FE_B0
                    CurveFanRightLoc1 = CurveFanRightLoc1_FE_B0
                    CurveFanRightLoc2 = CurveFanRightLoc2_FE_B0
                    CurveFanRightLoc3 = CurveFanRightLoc3_FE_B0
                    CurveFanRightLoc4 = CurveFanRightLoc4_FE_B0
                    CurveFanRightLoc5 = CurveFanRightLoc5_FE_B0
                    CurveFanRightLoc6 = CurveFanRightLoc6_FE_B0
                    CurveFanRightLoc7 = CurveFanRightLoc7_FE_B0
                    CurveFanRightLoc8 = CurveFanRightLoc8_FE_B0
                    CurveFanRightLoc9 = CurveFanRightLoc9_FE_B0
                    CurveFanRightLoc10 = CurveFanRightLoc10_FE_B0
                    CurveFanRightLoc11 = CurveFanRightLoc11_FE_B0

                    CurveFanLeftAcceleration1 = CurveFanLeftAcceleration1_FE_B0
                    CurveFanLeftAcceleration2 = CurveFanLeftAcceleration2_FE_B0
                    CurveFanLeftAcceleration3 = CurveFanLeftAcceleration3_FE_B0
                    CurveFanLeftAcceleration4 = CurveFanLeftAcceleration4_FE_B0
                    CurveFanLeftAcceleration5 = CurveFanLeftAcceleration5_FE_B0
                    CurveFanLeftAcceleration6 = CurveFanLeftAcceleration6_FE_B0
                    CurveFanLeftAcceleration7 = CurveFanLeftAcceleration7_FE_B0
                    CurveFanLeftAcceleration8 = CurveFanLeftAcceleration8_FE_B0
                    CurveFanLeftAcceleration9 = CurveFanLeftAcceleration9_FE_B0
                    CurveFanLeftAcceleration10 = CurveFanLeftAcceleration10_FE_B0
                    CurveFanLeftAcceleration11 = CurveFanLeftAcceleration11_FE_B0
                    CurveFanRightAcceleration1 = CurveFanRightAcceleration1_FE_B0
                    CurveFanRightAcceleration2 = CurveFanRightAcceleration2_FE_B0
                    CurveFanRightAcceleration3 = CurveFanRightAcceleration3_FE_B0
                    CurveFanRightAcceleration4 = CurveFanRightAcceleration4_FE_B0
                    CurveFanRightAcceleration5 = CurveFanRightAcceleration5_FE_B0
                    CurveFanRightAcceleration6 = CurveFanRightAcceleration6_FE_B0
                    CurveFanRightAcceleration7 = CurveFanRightAcceleration7_FE_B0
                    CurveFanRightAcceleration8 = CurveFanRightAcceleration8_FE_B0
                    CurveFanRightAcceleration9 = CurveFanRightAcceleration9_FE_B0
                    CurveFanRightAcceleration10 = CurveFanRightAcceleration10_FE_B0
                    CurveFanRightAcceleration11 = CurveFanRightAcceleration11_FE_B0

                    CurveCPUTempLoc1 = CurveCPUTempLoc1_FE_B0
                    CurveCPUTempLoc2 = CurveCPUTempLoc2_FE_B0
                    CurveCPUTempLoc3 = CurveCPUTempLoc3_FE_B0
                    CurveCPUTempLoc4 = CurveCPUTempLoc4_FE_B0
                    CurveCPUTempLoc5 = CurveCPUTempLoc5_FE_B0
                    CurveCPUTempLoc6 = CurveCPUTempLoc6_FE_B0
                    CurveCPUTempLoc7 = CurveCPUTempLoc7_FE_B0
                    CurveCPUTempLoc8 = CurveCPUTempLoc8_FE_B0
                    CurveCPUTempLoc9 = CurveCPUTempLoc9_FE_B0
                    CurveCPUTempLoc10 = CurveCPUTempLoc10_FE_B0
                    CurveCPUTempLoc11 = CurveCPUTempLoc11_FE_B0
                    CurveGPUTempLoc1 = CurveGPUTempLoc1_FE_B0
                    CurveGPUTempLoc2 = CurveGPUTempLoc2_FE_B0
                    CurveGPUTempLoc3 = CurveGPUTempLoc3_FE_B0
                    CurveGPUTempLoc4 = CurveGPUTempLoc4_FE_B0
                    CurveGPUTempLoc5 = CurveGPUTempLoc5_FE_B0
                    CurveGPUTempLoc6 = CurveGPUTempLoc6_FE_B0
                    CurveGPUTempLoc7 = CurveGPUTempLoc7_FE_B0
                    CurveGPUTempLoc8 = CurveGPUTempLoc8_FE_B0
                    CurveGPUTempLoc9 = CurveGPUTempLoc9_FE_B0
                    CurveGPUTempLoc10 = CurveGPUTempLoc10_FE_B0
                    CurveGPUTempLoc11 = CurveGPUTempLoc11_FE_B0

                    FanlessProtection1 = FanlessProtection1_FE_B0
                    FanlessProtection2 = FanlessProtection2_FE_B0
                    FanlessProtection3 = FanlessProtection3_FE_B0
                    FanlessProtection5 = FanlessProtection5_FE_B0
                    FanlessProtection6 = FanlessProtection6_FE_B0
                    FanlessProtection7 = FanlessProtection7_FE_B0
                    FanlessProtection8 = FanlessProtection8_FE_B0
                End If
            End If
        End If

        ' The power mode is read after the layout fields are set and before the settings are
        ' loaded. The branch below compares WMIGetPowerModeValue as a string.
        WMIGetPowerMode()

        ' Runs before SetFanRange, which is called after the settings load.
        ReadMaxSupportedFanSpeed()

        'Create or read INI file
        If My.Computer.FileSystem.FileExists(INIPath) Then
            'Read ini
            LoadSettings()

        Else
            'File doesn't exist, create it.
            RecreateSettingsFile()
            ' When INIPath is missing, the file is recreated and then read through the same
            ' LoadSettings call. Either way, the settings come from the file on disk.
            LoadSettings()

        End If

        ' Runs only once the settings are loaded and the supported maximum fan speed has been
        ' read.
        SetFanRange()

        'Apply Saved Settings
        If WMIGetPowerModeValue = "1" Then
            ' "1", "2" and "3" map to Quiet, Balance and Performance. Each branch sets
            ' CurrentPowerModeString and SelectedButton to the same name, updates the UI for that
            ' mode, loads that mode's curve, calls ApplyCurve, and then logs the raw value. The
            ' ...CurveOnly call always comes before ApplyCurve.
            CurrentPowerModeString = "Quiet"
            SelectedButton = "Quiet"

            QuietUIAndVariables()
            ApplyQuietCurveOnly()
            ApplyCurve()

            'Log result
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Initial WMI PowerMode: " & WMIGetPowerModeValue)
            FileLog.Close()

        ElseIf WMIGetPowerModeValue = "2" Then
            CurrentPowerModeString = "Balance"
            SelectedButton = "Balance"

            BalanceUIAndVariables()
            ApplyBalanceCurveOnly()
            ApplyCurve()

            'Log result
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Initial WMI PowerMode: " & WMIGetPowerModeValue)
            FileLog.Close()

        ElseIf WMIGetPowerModeValue = "3" Then
            CurrentPowerModeString = "Performance"
            SelectedButton = "Performance"

            PerformanceUIAndVariables()
            ApplyPerformanceCurveOnly()
            ApplyCurve()

            'Log result
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Initial WMI PowerMode: " & WMIGetPowerModeValue)
            FileLog.Close()

        Else
            ' Any other value, an empty string included, falls through to here. The raw value is
            ' logged and start-up ends.
            MsgBox("Could not read valid GetSmartFan result", MsgBoxStyle.Critical, "Error")
            'Log result
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("GetSmartFan: " & WMIGetPowerModeValue)
            FileLog.WriteLine("Could not read valid GetSmartFan WMI Method result")
            FileLog.Close()
            Me.Close()
            Exit Sub

        End If

        ' Runs only after a valid power mode has been applied.
        DetectTask()

        ' Val reads the leading number and gives 0 when there is none. For example, "3" or "3s"
        ' gives 3, while an empty or non-numeric text gives 0.
        BruteCurveCountdown = Val(tbHysteresis.Text)

        ' BuildDate and Version are shown as they are.
        lblBuildDate.Text = BuildDate
        lblVersion.Text = Version

        ' The five curve text boxes and the speed sensor box show the arrow cursor instead of the
        ' text I-beam.
        tbCurveFan4.Cursor = Cursors.Arrow
        tbCurveFan5.Cursor = Cursors.Arrow
        tbCurveFan6.Cursor = Cursors.Arrow
        tbCurveFan7.Cursor = Cursors.Arrow
        tbCurveFan8.Cursor = Cursors.Arrow
        tbFanSpeedSensor.Cursor = Cursors.Arrow

        ' Contains matches anywhere in the text, so a name holding "5600HS" also passes the
        ' "5600H" test. Or does not short-circuit, so every test is evaluated; ReadATO still runs
        ' only once, and only when one of them matches.
        If formCPU.Contains("5600H") _
            Or formCPU.Contains("5600HS") _
            Or formCPU.Contains("5800H") _
            Or formCPU.Contains("5800HS") _
            Or formCPU.Contains("5900H") _
            Or formCPU.Contains("5900HS") _
            Or formCPU.Contains("5900HX") Then

            ReadATO()
            ' For this CPU group, a status text containing "01", "02" or "03" ends start-up.
            If ATOStatus.Contains("01") _
                Or ATOStatus.Contains("02") _
                Or ATOStatus.Contains("03") Then

                'Log result
                FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                FileLog.WriteLine("Advanced Thermal Optimisation Detected. Closing...")
                FileLog.Close()
                ' The message asks the user to change the BIOS setting. The form then closes and
                ' Load exits, the same as the other failure paths.
                MsgBox("Please disable Advanced Thermal Optimisation in BIOS settings.", MsgBoxStyle.Critical, "LegionFanControl - Advanced Thermal Optimisation Detected")
                Me.Close()
                Exit Sub

            End If
        End If

        ' Same shape as the check above but for the 6000-series names. Both checks run on every
        ' start, and they can call ReadATO separately.
        If formCPU.Contains("6600H") _
            Or formCPU.Contains("6600HS") _
            Or formCPU.Contains("6800H") _
            Or formCPU.Contains("6800HS") _
            Or formCPU.Contains("6900H") _
            Or formCPU.Contains("6900HS") _
            Or formCPU.Contains("6900HX") Then

            ReadATO()
            ' This group tests the single digits "1", "2" and "3". Any status text containing one
            ' of those digits anywhere matches; "10" and "01" both do.
            If ATOStatus.Contains("1") _
                Or ATOStatus.Contains("2") _
                Or ATOStatus.Contains("3") Then

                'Log result
                FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                FileLog.WriteLine("Advanced Thermal Optimisation Detected. Closing...")
                FileLog.Close()
                MsgBox("Please disable Advanced Thermal Optimisation in BIOS settings.", MsgBoxStyle.Critical, "LegionFanControl - Advanced Thermal Optimisation Detected")
                Me.Close()
                Exit Sub

            End If
        End If


        ' The file at FirstLaunchPath acts as a one-time marker. Telemetry runs only while the
        ' file exists, and deleting it afterwards stops the call from repeating on later launches.
        If My.Computer.FileSystem.FileExists(FirstLaunchPath) Then
            Telemetry()
            My.Computer.FileSystem.DeleteFile(FirstLaunchPath)
        End If

        'sets taskbar
        NotifyIcon1.ContextMenuStrip = ContextMenuStrip1

        ' The window leaves the taskbar and is reached through the tray icon. The context menu is
        ' attached on the line just above.
        Me.ShowInTaskbar = False

        'starts minimised
        If cbStartMinimised.Checked = True Then
            ' cbStartMinimised is tested only after LoadSettings has run. A checked box minimises
            ' the form, hides it and shows the tray icon at once.
            Me.WindowState = FormWindowState.Minimized
            Me.Hide()
            NotifyIcon1.Visible = True
        End If

        ReadHybrid()

        ' Whatever HybridMode is after ReadHybrid, exactly one of pnlTurbo and btnUpdate ends up
        ' visible.
        If HybridMode = False Then
            pnlTurbo.Visible = True
            btnUpdate.Visible = False
        Else
            btnUpdate.Visible = True
            pnlTurbo.Visible = False
        End If

        'Start Timer 1
        pnlSettings.BringToFront()

        ' The 1000 ms timer is enabled only here, once every check above has passed, so no timer
        ' tick can run against half-initialised fields.
        Timer1.Interval = 1000
        Timer1.Enabled = True

        ' The tray icon is shown on every successful start, whether or not the form started
        ' minimised.
        NotifyIcon1.Visible = True


    End Sub

#End Region

#End Region

End Class
