''' <summary>Jobs 6, 7 and 9: config.ini, the settings panel and the launch at boot.</summary>
Public Class SettingsTests

    <Fact>
    Public Sub SavedCurveIsLoadedAtTheNextStart()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       ' The temperature box must be left so that its value is committed before
                       ' saving. The second Start disposes the form and builds a fresh Form1 that
                       ' loads config.ini.
                       pc.Form.trbCurveFan8.Value = 44
                       pc.Form.tbCurveTemp8.Text = "90"
                       pc.Leave(pc.Form.tbCurveTemp8)
                       pc.Form.btnSaveLoad.PerformClick()
                       Assert.Contains("BalanceCurveFanSpeed8=44", pc.Ini())
                       Assert.Contains("BalanceCurveCPUTempSpeed8=90", pc.Ini())
                       pc.Start()
                       Assert.Equal(44, pc.Form.trbCurveFan8.Value)
                       Assert.Equal("90", pc.Form.tbCurveTemp8.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each case spoils one key of an otherwise default file. An older INISchema, or a fan speed or
    ''' temperature point out of its range, makes the program rewrite the whole file with defaults,
    ''' which restores the shown value.
    ''' </summary>
    <Theory>
    <InlineData("INISchema=006", "LegionFanControl - Settings Reset", "INISchema=007")>
    <InlineData("QuietCurveFanSpeed5=10", "Invalid Fan Speed in Quiet Fan Curve", "QuietCurveFanSpeed5=22")>
    <InlineData("BalanceCurveCPUTempSpeed6=50", "Invalid Temperature Point in Balance Fan Curve", "BalanceCurveCPUTempSpeed6=68")>
    <InlineData("PerformanceCurveFanSpeed4=40", "Invalid Fan Speed in Performance Fan Curve", "PerformanceCurveFanSpeed4=18")>
    Public Sub AnOldOrInvalidFileIsReplacedByTheDefaults(change As String, notice As String, restored As String)
        Laptop.Run(Sub(pc)
                       pc.Settings(change)
                       pc.Start()
                       ' The log and the recorded message boxes are joined because the notice is
                       ' accepted from either one.
                       Assert.Contains(notice, pc.Log() & String.Join(vbLf, pc.Messages))
                       Assert.Contains(restored, pc.Ini())
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadingClampsFanSpeedsAndTakesAccelerationAndHysteresis()
        Laptop.Run(Sub(pc)
                       ' Loading clamps 95 to 90, but only the next save shows it. Acceleration 5
                       ' is written to all eleven bytes at 0xFE00D560, which are the 02 bytes in
                       ' the start-up test. Hysteresis 3 fills its box.
                       pc.Settings("QuietCurveFanSpeed8=95", "Acceleration=5", "Hysteresis=3")
                       pc.Start()
                       Assert.Equal("3", pc.Form.tbHysteresis.Text)
                       Assert.Equal("05 05 05 05 05 05 05 05 05 05 05", pc.Bytes(&HFE00D560L, 11))
                       pc.Form.btnSaveLoad.PerformClick()
                       Assert.Contains("QuietCurveFanSpeed8=90", pc.Ini())
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheSettingsPanelTogglesAndItsChoicesHoldAtTheNextStart()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.btnSettings.PerformClick()
                       Assert.True(pc.Form.pnlSettings.Visible)
                       ' An open panel turns the button green. The second click after saving hides
                       ' the panel again.
                       Assert.Equal(Color.FromArgb(62, 221, 141), pc.Form.btnSettings.BackColor)
                       pc.Form.cbPowerPlan.Checked = False
                       pc.Form.cbStartMinimised.Checked = True
                       pc.Form.btnSaveLoad.PerformClick()
                       pc.Form.btnSettings.PerformClick()
                       Assert.False(pc.Form.pnlSettings.Visible)
                       Assert.Contains("EnforcePowerPlans=0", pc.Ini())
                       ' The next Start reads EnforcePowerPlans=0 and StartMinimised. The form
                       ' therefore stays hidden, and only the tray icon is visible.
                       pc.Start()
                       Assert.False(pc.Form.cbPowerPlan.Checked)
                       Assert.False(pc.Form.Visible)
                       Assert.True(pc.Form.NotifyIcon1.Visible)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The bounds are hysteresis 0 to 9 and acceleration 1 to 7. A typed value above the range
    ''' drops to its top, zero acceleration rises to 1, and a blank box takes each range's lowest
    ''' value.
    ''' </summary>
    <Theory>
    <InlineData("Hysteresis", "12", "9")>
    <InlineData("Acceleration", "9", "7")>
    <InlineData("Acceleration", "0", "1")>
    <InlineData("Hysteresis", "", "0")>
    <InlineData("Acceleration", "", "1")>
    Public Sub HysteresisAndAccelerationAreKeptInTheirBounds(setting As String, typed As String, kept As String)
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.btnSettings.PerformClick()
                       ' Reads the private field behind the box, named by setting, so one theory
                       ' covers both boxes.
                       Dim box As TextBox = CType(pc.Field("_tb" & setting), TextBox)
                       box.Text = typed
                       pc.Leave(box)
                       Assert.Equal(kept, box.Text)
                       If setting = "Hysteresis" Then
                           ' Leaving the hysteresis box also reloads the brute-curve countdown
                           ' with the kept value.
                           Assert.Equal(CInt(kept), pc.Field("BruteCurveCountdown"))
                       Else
                           pc.Form.btnBalance.PerformClick()
                           ' Acceleration shows only in the controller once Balance writes the
                           ' curve. The kept value is one digit, so "0" is prefixed to match the
                           ' two-digit byte text, for example 7 becomes "07".
                           Assert.Equal("0" & kept, pc.Bytes(&HFE00D560L, 1))
                       End If
                   End Sub)
    End Sub

    <Fact>
    Public Sub LaunchAtBootRegistersTheLogonTaskThatTheNextStartFinds()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.cbLaunchBoot.Checked = True
                       ' Checking the box registers a logon task at once. It is named
                       ' LegionFanControlV2, and it runs an existing file with "/a", the argument
                       ' RunTrayExit uses for the autostart launch.
                       Dim task As MachineSection = New Machine().FindOne("wmi root\Microsoft\Windows\TaskScheduler MSFT_ScheduledTask")
                       Assert.Equal("LegionFanControlV2", task.GetValue("TaskName"))
                       Assert.True(IO.File.Exists(task.GetValue("Execute")))
                       Assert.Equal("/a", task.GetValue("Arguments"))
                       ' The restart must find the task, log it and check the box. Unchecking the
                       ' box then removes the task entirely.
                       pc.Start()
                       Assert.Contains("Task detected: True", pc.Log())
                       Assert.True(pc.Form.cbLaunchBoot.Checked)
                       pc.Form.cbLaunchBoot.Checked = False
                       Assert.Null(New Machine().FindOne("wmi root\Microsoft\Windows\TaskScheduler MSFT_ScheduledTask"))
                   End Sub)
    End Sub

End Class
