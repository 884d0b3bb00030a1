Imports System.Threading
Imports System.Management
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub DetectFACEIT()
        Dim procCheckFaceitInstall As New Process With {
                    .StartInfo = New ProcessStartInfo("cmd", "/c sc query FACEITService") With {
                        .CreateNoWindow = True,
                        .UseShellExecute = False,
                        .RedirectStandardOutput = True
                    }
                }
        procCheckFaceitInstall.Start()
        procCheckFaceitInstall.WaitForExit()
        Dim output As String
        output = procCheckFaceitInstall.StandardOutput.ReadToEnd
        ' sc query lists the service name in its output only when the service is installed.
        If output.Contains("FACEITService") Then
            MsgBox(("LegionFanControl cannot run with FACEIT Anti-cheat installed." & vbCrLf & vbCrLf & "Please uninstall FACEIT Anti-cheat and restart your machine."), MsgBoxStyle.Critical, "LegionFanControl - FACEIT Anti-cheat Detected")
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("FACEIT detected. Closing...")
            FileLog.Close()
            ' Unlike the other startup checks, this one also calls Application.Exit to end the
            ' message loop.
            Me.Close()
            Application.Exit()
        End If
    End Sub

    Public Sub DetectTask()
        Dim QueryTask As ManagementObjectSearcher
        Try
            QueryTask = New ManagementObjectSearcher("root\Microsoft\Windows\TaskScheduler", "SELECT * FROM MSFT_ScheduledTask WHERE TaskName=""LegionFanControlV2""")
            For Each task As ManagementObject In QueryTask.Get()
                ' Keeps the last matching name. If nothing matches or the query fails, the field
                ' keeps its old value, and the branches below treat Nothing as no task.
                TaskQueryContents = task("TaskName").ToString.Trim
            Next
        Catch x As ManagementException
            MessageBox.Show("An error occurred while querying for WMI data: " & x.Message)
        End Try

        ' Each outcome sets the launch checkbox and records in TaskInitial the state found at the
        ' time of the check.
        If IsNothing(TaskQueryContents) Then
            TaskInitial = False
            cbLaunchBoot.Checked = False
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Task detected: False")
            FileLog.Close()
        ElseIf TaskQueryContents.Contains("LegionFanControlV2") Then
            TaskInitial = True
            cbLaunchBoot.Checked = True
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Task detected: True")
            FileLog.Close()
        Else
            TaskInitial = False
            cbLaunchBoot.Checked = False
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Task detected: False")
            FileLog.Close()
        End If
    End Sub

    Private Sub DetectCoreIsolation()
        Dim procCheckCoreIsolation As New Process With {
                    .StartInfo = New ProcessStartInfo("cmd", "/c reg query HKLM\SYSTEM\CurrentControlSet\Control\DeviceGuard\Scenarios\HypervisorEnforcedCodeIntegrity /v Enabled") With {
                        .CreateNoWindow = True,
                        .UseShellExecute = False,
                        .RedirectStandardOutput = True
                    }
                }
        procCheckCoreIsolation.Start()
        procCheckCoreIsolation.WaitForExit()
        Dim output As String
        output = procCheckCoreIsolation.StandardOutput.ReadToEnd
        ' reg query prints DWORD data in hex, so an enabled flag shows as 0x1. If the value is
        ' absent, standard output holds no 0x1 and startup continues.
        If output.Contains("0x1") Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Core Isolation Memory Integrity detected. Closing...")
            FileLog.Close()
            MsgBox(("LegionFanControl cannot run with Core Isolation Memory Integrity enabled. Please go to into your Windows Settings to disable this and reboot your machine."), MsgBoxStyle.Critical, "LegionFanControl - Memory Integrity Detected")
            ' Closing raises FormClosing, which runs Terminate.
            Me.Close()
        End If
    End Sub

    Private Sub DetectVulnerableDriverBlocklist()
        Dim procCheckVulnerableDriverBlocklist As New Process With {
                    .StartInfo = New ProcessStartInfo("cmd", "/c reg query HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\CI\Config\ /v VulnerableDriverBlocklistEnable") With {
                        .CreateNoWindow = True,
                        .UseShellExecute = False,
                        .RedirectStandardOutput = True
                    }
                }
        procCheckVulnerableDriverBlocklist.Start()
        procCheckVulnerableDriverBlocklist.WaitForExit()
        Dim output As String
        output = procCheckVulnerableDriverBlocklist.StandardOutput.ReadToEnd
        If output.Contains("0x1") Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("VulnerableDriverBlocklist Detected. Closing...")
            FileLog.Close()
            MsgBox(("LegionFanControl cannot run with VulnerableDriverBlocklist enabled. Open Regedit, go to HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\CI\Config\VulnerableDriverBlocklistEnable and change the value from 1 to 0. " & vbCrLf & "Then reboot your machine."), MsgBoxStyle.Critical, "LegionFanControl - VulnerableDriverBlocklist Detected")
            Me.Close()
        End If
    End Sub

    Public Sub Terminate()
        ' Every close path reaches this through FormClosing, including the startup checks.
        Me.Hide() 'Hide the form to prevent user action

        Timer1.Enabled = False 'Disable timer

        'Reset balanced mode to prevent leaving mode in balanced
        If WMIGetPowerModeValue = 1 Then
            WMIPowerModeTarget = 2
            WMISetPowerMode()
            WMIWindowsPowerPlanTarget = "85d583c5-cf2e-4197-80Fd-3789a227a72c"
            WMISetWindowsPowerPlan()

            Dim y As Integer
            ' Timer1 was disabled above, so the DoEvents calls in this wait cannot run a tick that
            ' would read or change the power mode while it is being restored.
            For y = 1 To 30 'Create 3 second delay
                Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
            Next

            WMIPowerModeTarget = 1
            WMISetPowerMode()
            WMIWindowsPowerPlanTarget = "16edbccd-dee9-4ec4-ace5-2f0b5f2a8975"
            WMISetWindowsPowerPlan()
        ElseIf WMIGetPowerModeValue = 2 Then
            WMIPowerModeTarget = 1
            WMISetPowerMode()
            WMIWindowsPowerPlanTarget = "16edbccd-dee9-4ec4-ace5-2f0b5f2a8975"
            WMISetWindowsPowerPlan()

            Dim y As Integer
            For y = 1 To 30 'Create 3 second delay
                Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
            Next

            WMIPowerModeTarget = 2
            WMISetPowerMode()
            WMIWindowsPowerPlanTarget = "85d583c5-cf2e-4197-80Fd-3789a227a72c"
            WMISetWindowsPowerPlan()
        ElseIf WMIGetPowerModeValue = 3 Then
            WMIPowerModeTarget = 2
            WMISetPowerMode()
            WMIWindowsPowerPlanTarget = "85d583c5-cf2e-4197-80Fd-3789a227a72c"
            WMISetWindowsPowerPlan()

            Dim y As Integer
            For y = 1 To 30 'Create 3 second delay
                Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
            Next

            WMIPowerModeTarget = 3
            WMISetPowerMode()
            WMIWindowsPowerPlanTarget = "52521609-efc9-4268-b9ba-67dea73f18b2"
            WMISetWindowsPowerPlan()
        End If

        'Reset fan lock state
        RemoveFanLock()

        'Stop background worker
        Dim procStopWorker As New Process With {
                    .StartInfo = New ProcessStartInfo("cmd.exe", "/c sc stop LFCRW") With {
                        .CreateNoWindow = True,
                        .UseShellExecute = False,
                        .RedirectStandardOutput = True
                    }
                }
        ' Waits for sc to return before the tray icon is removed and the exit is logged.
        procStopWorker.Start()
        procStopWorker.WaitForExit()

        'Properly handle the NotifyIcon1 object to prevent any lingering system tray objects
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
        ' The icon is gone after this, so nothing later in shutdown may touch NotifyIcon1.
        NotifyIcon1 = Nothing

        'Record exit to log 
        FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
        FileLog.WriteLine("Normal User Exit")
        FileLog.Close()
    End Sub

    Private Sub Form1_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Terminate()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Update Fan Lock Status
        If FanLockedState = True Then
            tbFanLockState.Text = "True"
        ElseIf FanLockedState = False Then
            tbFanLockState.Text = "False"
        End If

        'Get Power Charging Mode
        WMIGetRealFanSpeed()
        WMIGetPowerChargeMode()

        'Adjust power slider to disable performance mode if user is not on ac power
        If WMIGetPowerChargeModeValue = "1" Then 'If on battery
            'Disable ability to activate performance mode is on Battery
            btnPerformance.Enabled = False
            btnPerformance.BackColor = Color.DarkSlateGray 'Prevent user from attempting to activate performance mode
        ElseIf WMIGetPowerChargeModeValue = "2" Then 'If not on battery
            'activate performance button
            btnPerformance.Enabled = True
            ' Only the disabled colour is reset, so any other colour already on the button is
            ' kept.
            If btnPerformance.BackColor = Color.DarkSlateGray Then
                btnPerformance.BackColor = Color.Silver
            End If
        End If


        'Update WMI Power Mode Values
        WMIGetPowerMode()

        'Adjust Power Modes
        If WMIGetPowerModeValue = "1" Then 'If WMI is Quiet
            ' Transition work runs only when the previous tick saw a different mode. On the first
            ' tick the previous value is Nothing, so no transition is detected and no plan is
            ' forced.
            If (WMIGetPowerModeValue_Previous = "2" Or WMIGetPowerModeValue_Previous = "3") Then 'If transition quiet->performance or quiet->balanced
                ' Ticks are paused while the UI and the plan target are switched; the timer is
                ' enabled again at the end of the branch.
                Timer1.Enabled = False
                CurrentPowerModeString = "Quiet"
                SelectedButton = "Quiet"
                ' WMISetWindowsPowerPlan below reads this target, so it must be set before that
                ' call.
                WMIWindowsPowerPlanTarget = "16edbccd-dee9-4ec4-ace5-2f0b5f2a8975"
                QuietUIAndVariables()
                BruteCurveCountdown = 0
            End If


            ' This runs on every tick; only ApplyCurve is throttled by the countdown.
            ApplyQuietCurveOnly()
            If cbBruteCurve.Checked = True Then
                If BruteCurveCountdown = 0 Then
                    ApplyCurve()
                    ' The countdown makes ApplyCurve run once and then skip the next N ticks,
                    ' where N is the Hysteresis box. With Hysteresis 5 the curve is applied on
                    ' every sixth tick. An empty box counts as 0.
                    BruteCurveCountdown = Val(tbHysteresis.Text)
                Else
                    BruteCurveCountdown = BruteCurveCountdown - 1
                End If
            Else
                ApplyCurve()
            End If

            'Enforce quiet windows power plan by force
            If (WMIGetPowerModeValue_Previous = "2" Or WMIGetPowerModeValue_Previous = "3") And WindowsPowerPlanQuietExists = True Then
                WMISetWindowsPowerPlan()
            End If

            Timer1.Enabled = True
        ElseIf WMIGetPowerModeValue = "2" Then 'If WMI is Balanced

            If (WMIGetPowerModeValue_Previous = "1" Or WMIGetPowerModeValue_Previous = "3") Then 'If transition balanced->performance or balanced->quiet
                Timer1.Enabled = False
                CurrentPowerModeString = "Balance"
                SelectedButton = "Balance"
                WMIWindowsPowerPlanTarget = "85d583c5-cf2e-4197-80Fd-3789a227a72c"
                BalanceUIAndVariables()
                BruteCurveCountdown = 0
            End If

            ApplyBalanceCurveOnly()
            If cbBruteCurve.Checked = True Then
                If BruteCurveCountdown = 0 Then
                    ApplyCurve()
                    BruteCurveCountdown = Val(tbHysteresis.Text)
                Else
                    BruteCurveCountdown = BruteCurveCountdown - 1
                End If
            Else
                ApplyCurve()
            End If

            'Enforce balance windows power plan by force
            If (WMIGetPowerModeValue_Previous = "1" Or WMIGetPowerModeValue_Previous = "3") And WindowsPowerPlanBalanceExists = True Then
                WMISetWindowsPowerPlan()
            End If

            Timer1.Enabled = True
        ElseIf WMIGetPowerModeValue = "3" Then 'If WMI is Performance
            If (WMIGetPowerModeValue_Previous = "1" Or WMIGetPowerModeValue_Previous = "2") Then 'If transition performance->quiet or performance->balanced
                Timer1.Enabled = False
                CurrentPowerModeString = "Performance"
                SelectedButton = "Performance"
                WMIWindowsPowerPlanTarget = "52521609-efc9-4268-b9ba-67dea73f18b2"
                PerformanceUIAndVariables()
                BruteCurveCountdown = 0
            End If

            ApplyPerformanceCurveOnly()
            If cbBruteCurve.Checked = True Then
                If BruteCurveCountdown = 0 Then
                    ApplyCurve()
                    BruteCurveCountdown = Val(tbHysteresis.Text)
                Else
                    BruteCurveCountdown = BruteCurveCountdown - 1
                End If
            Else
                ApplyCurve()
            End If

            'Enforce performance windows power plan by force
            If (WMIGetPowerModeValue_Previous = "1" Or WMIGetPowerModeValue_Previous = "2") And WindowsPowerPlanPerformanceExists = True Then
                WMISetWindowsPowerPlan()
            End If

            Timer1.Enabled = True
        End If

        ' These must stay after the mode branches, which compare against the value from the
        ' previous tick.
        WMIGetPowerChargeModeValue_Previous = WMIGetPowerChargeModeValue 'Set for next loop
        WMIGetPowerModeValue_Previous = WMIGetPowerModeValue 'Set for next loop

        'Query EC Values
        Dim procGetTempSensor As New Process
        procGetTempSensor.StartInfo.FileName = "cmd.exe"
        ' cmd strips the outer pair of quotes after /c, which leaves the tool path quoted so a
        ' path with spaces still runs. The three sensor locations are passed in this order.
        procGetTempSensor.StartInfo.Arguments = "/c""""" & MemPath & """ r " & CPUTempSensorLoc & " " & GPUTempSensorLoc & " " & FanLeftSpeedLoc & """"
        procGetTempSensor.StartInfo.CreateNoWindow = True
        procGetTempSensor.StartInfo.UseShellExecute = False
        procGetTempSensor.StartInfo.RedirectStandardOutput = True
        procGetTempSensor.Start()
        procGetTempSensor.WaitForExit()
        Dim strQueryTempOutput As String
        strQueryTempOutput = procGetTempSensor.StandardOutput.ReadToEnd()
        procGetTempSensor.Dispose()

        'Print CPU Temp Value
        tbCPUTempSensor.Text = "Ignore for now"
        ' Remove(2, 9) keeps the first two characters and everything from index 11, then parses
        ' the rest as hex, for example "3C" gives 60.
        CPUTempSensor = Convert.ToInt32(strQueryTempOutput.Remove(2, 9), 16)
        tbCPUTempSensor.Text = CPUTempSensor

        'Print Fan Speed
        tbGPUTempSensor.Text = "Ignore for now"
        ' Drops the first six characters and parses the rest as hex, then scales by 100, for
        ' example "1E" gives 30 and then 3000.
        FanSpeedSensor = strQueryTempOutput.Remove(0, 6).Trim()
        FanSpeedSensor = Math.Ceiling(Convert.ToInt32(FanSpeedSensor, 16) * 100)
    End Sub

    Private Sub NotifyIcon1_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        'Implement left click
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Show()
            Me.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            Me.WindowState = Windows.Forms.FormWindowState.Normal
            'These top most trues and falses will ensure that the window is opened in front of all current apps.
            Me.TopMost = True
            Me.TopMost = False
        End If

        'Implement right click
        If e.Button = Windows.Forms.MouseButtons.Right Then
            NotifyIcon1.ContextMenuStrip.Show()
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The form is hidden rather than left on the taskbar, so the tray icon becomes the way
        ' back to it.
        If Me.WindowState = Windows.Forms.FormWindowState.Minimized Then
            Me.Hide()
            NotifyIcon1.Visible = True
        End If
    End Sub

    Private Sub tsmiExit_Click(sender As System.Object, e As System.EventArgs) Handles tsmiExit.Click
        ' End stops the process as soon as Close returns.
        Me.Close()
        End
    End Sub

    Sub SaveSettings()

        'Save user settings
        Dim Settings As IO.StreamWriter
        ' False overwrites the whole file, so every key that should survive must be written here
        ' on each save.
        Settings = My.Computer.FileSystem.OpenTextFileWriter(INIPath, False)

        'Save Global User Settings
        Settings.WriteLine("Modifying this file is not recommended")
        Settings.WriteLine("")
        Settings.WriteLine(INISchema)
        ' CheckState is written as a number, 0 for unchecked and 1 for checked.
        Settings.WriteLine("EnforcePowerPlans=" & cbPowerPlan.CheckState)
        Settings.WriteLine("StartMinimised=" & cbStartMinimised.CheckState)
        Settings.WriteLine("Hysteresis=" & tbHysteresis.Text)
        Settings.WriteLine("Acceleration=" & tbAcceleration.Text)

        'Save Fanlimit
        If INIContents.Contains("FanCurveLimit=") Then
            Settings.WriteLine("FanCurveLimit=" & WMI_MaxSupportedFanSpeed)
        End If

        'Save User Quiet Fan Speeds to INI
        Settings.WriteLine("QuietCurveFanSpeed4=" & QuietCurveFanSpeed4)
        Settings.WriteLine("QuietCurveFanSpeed5=" & QuietCurveFanSpeed5)
        Settings.WriteLine("QuietCurveFanSpeed6=" & QuietCurveFanSpeed6)
        Settings.WriteLine("QuietCurveFanSpeed7=" & QuietCurveFanSpeed7)
        Settings.WriteLine("QuietCurveFanSpeed8=" & QuietCurveFanSpeed8)

        'Save User Quiet CPU Temps to INI
        Settings.WriteLine("QuietCurveCPUTempSpeed4=" & QuietCurveCPUTempSpeed4)
        Settings.WriteLine("QuietCurveCPUTempSpeed5=" & QuietCurveCPUTempSpeed5)
        Settings.WriteLine("QuietCurveCPUTempSpeed6=" & QuietCurveCPUTempSpeed6)
        Settings.WriteLine("QuietCurveCPUTempSpeed7=" & QuietCurveCPUTempSpeed7)
        Settings.WriteLine("QuietCurveCPUTempSpeed8=" & QuietCurveCPUTempSpeed8)

        ''Save User Balance Fan Speeds to INI
        Settings.WriteLine("BalanceCurveFanSpeed4=" & BalanceCurveFanSpeed4)
        Settings.WriteLine("BalanceCurveFanSpeed5=" & BalanceCurveFanSpeed5)
        Settings.WriteLine("BalanceCurveFanSpeed6=" & BalanceCurveFanSpeed6)
        Settings.WriteLine("BalanceCurveFanSpeed7=" & BalanceCurveFanSpeed7)
        Settings.WriteLine("BalanceCurveFanSpeed8=" & BalanceCurveFanSpeed8)

        'Save User Balance CPU Temps to INI
        Settings.WriteLine("BalanceCurveCPUTempSpeed4=" & BalanceCurveCPUTempSpeed4)
        Settings.WriteLine("BalanceCurveCPUTempSpeed5=" & BalanceCurveCPUTempSpeed5)
        Settings.WriteLine("BalanceCurveCPUTempSpeed6=" & BalanceCurveCPUTempSpeed6)
        Settings.WriteLine("BalanceCurveCPUTempSpeed7=" & BalanceCurveCPUTempSpeed7)
        Settings.WriteLine("BalanceCurveCPUTempSpeed8=" & BalanceCurveCPUTempSpeed8)

        'Save User Performance Fan Speeds to INI
        Settings.WriteLine("PerformanceCurveFanSpeed4=" & PerformanceCurveFanSpeed4)
        Settings.WriteLine("PerformanceCurveFanSpeed5=" & PerformanceCurveFanSpeed5)
        Settings.WriteLine("PerformanceCurveFanSpeed6=" & PerformanceCurveFanSpeed6)
        Settings.WriteLine("PerformanceCurveFanSpeed7=" & PerformanceCurveFanSpeed7)
        Settings.WriteLine("PerformanceCurveFanSpeed8=" & PerformanceCurveFanSpeed8)

        ''Save User Performance CPU Temps to INI
        Settings.WriteLine("PerformanceCurveCPUTempSpeed4=" & PerformanceCurveCPUTempSpeed4)
        Settings.WriteLine("PerformanceCurveCPUTempSpeed5=" & PerformanceCurveCPUTempSpeed5)
        Settings.WriteLine("PerformanceCurveCPUTempSpeed6=" & PerformanceCurveCPUTempSpeed6)
        Settings.WriteLine("PerformanceCurveCPUTempSpeed7=" & PerformanceCurveCPUTempSpeed7)
        Settings.WriteLine("PerformanceCurveCPUTempSpeed8=" & PerformanceCurveCPUTempSpeed8)

        Settings.Close()
    End Sub

    Sub RecreateSettingsFile()

        'Generate INI 
        Dim Settings As IO.StreamWriter
        ' Writes defaults over any existing file. StartMinimised and FanCurveLimit are not written
        ' here.
        Settings = My.Computer.FileSystem.OpenTextFileWriter(INIPath, False)

        'Save Global User Settings
        Settings.WriteLine("Modifying this file Is Not recommended")
        Settings.WriteLine("")
        Settings.WriteLine(INISchema)
        Settings.WriteLine("")
        Settings.WriteLine("EnforcePowerPlans=1")
        ' With the countdown in Timer1_Tick, Hysteresis 5 reapplies the curve on every sixth tick
        ' when the brute-curve box is checked.
        Settings.WriteLine("Hysteresis=5")
        Settings.WriteLine("Acceleration=2")
        'Save User Quiet Fan Speeds to INI
        Settings.WriteLine("QuietCurveFanSpeed4=18")
        Settings.WriteLine("QuietCurveFanSpeed5=22")
        Settings.WriteLine("QuietCurveFanSpeed6=26")
        Settings.WriteLine("QuietCurveFanSpeed7=29")
        Settings.WriteLine("QuietCurveFanSpeed8=35")

        'Save User Quiet CPU Temps to INI
        Settings.WriteLine("QuietCurveCPUTempSpeed4=45")
        Settings.WriteLine("QuietCurveCPUTempSpeed5=55")
        Settings.WriteLine("QuietCurveCPUTempSpeed6=68")
        Settings.WriteLine("QuietCurveCPUTempSpeed7=72")
        Settings.WriteLine("QuietCurveCPUTempSpeed8=78")

        ''Save User Balance Fan Speeds to INI
        Settings.WriteLine("BalanceCurveFanSpeed4=18")
        Settings.WriteLine("BalanceCurveFanSpeed5=22")
        Settings.WriteLine("BalanceCurveFanSpeed6=26")
        Settings.WriteLine("BalanceCurveFanSpeed7=35")
        Settings.WriteLine("BalanceCurveFanSpeed8=38")

        'Save User Balance CPU Temps to INI
        Settings.WriteLine("BalanceCurveCPUTempSpeed4=45")
        Settings.WriteLine("BalanceCurveCPUTempSpeed5=55")
        Settings.WriteLine("BalanceCurveCPUTempSpeed6=68")
        Settings.WriteLine("BalanceCurveCPUTempSpeed7=78")
        Settings.WriteLine("BalanceCurveCPUTempSpeed8=85")

        'Save User Performance Fan Speeds to INI
        Settings.WriteLine("PerformanceCurveFanSpeed4=18")
        Settings.WriteLine("PerformanceCurveFanSpeed5=22")
        Settings.WriteLine("PerformanceCurveFanSpeed6=26")
        Settings.WriteLine("PerformanceCurveFanSpeed7=35")
        Settings.WriteLine("PerformanceCurveFanSpeed8=45")

        ''Save User Performance CPU Temps to INI
        Settings.WriteLine("PerformanceCurveCPUTempSpeed4=45")
        Settings.WriteLine("PerformanceCurveCPUTempSpeed5=55")
        Settings.WriteLine("PerformanceCurveCPUTempSpeed6=68")
        Settings.WriteLine("PerformanceCurveCPUTempSpeed7=78")
        Settings.WriteLine("PerformanceCurveCPUTempSpeed8=91")

        Settings.Close()
    End Sub
End Class
