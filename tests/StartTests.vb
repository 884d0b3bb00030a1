Imports System.IO

''' <summary>Jobs 1, 2 and 17: start-up, its refusals and the first-launch telemetry.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartReadsTheMachineAndWritesTheCurrentModesCurve()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       Dim log As String = pc.Log()
                       ' These are the default machine's values as logged during start-up, ending
                       ' with no logon task.
                       For Each line In {"Model: Simulated Gaming Laptop 16", "CPU: AMD Ryzen 7 5800H", "GPU: NVIDIA GeForce RTX 3070", "WMI Instance: ACPI\PNP0C14\GMZN_0",
                                         "Memory Hunt Match: FE_D5", "WMI Maximum Supported Fan Speed: 4900", "Initial WMI PowerMode: 2", "Task detected: False"}
                           Assert.Contains(line, log)
                       Next
                       Assert.Contains("INISchema=007", pc.Ini())
                       Assert.Equal("RUNNING", pc.Value("service LFCRW", "State"))
                       ' A slider maximum of 49 goes with the 4900 RPM maximum read over WMI.
                       Assert.Equal(49, pc.Form.trbCurveFan8.Maximum)
                       Assert.Equal("Balance Fan Speeds (RPM)", pc.Form.lblFanSpeeds.Text)
                       ' The Balance curve, flattened by the brute curve to its first band (no temperature read yet).
                       Assert.Equal("00 00 00 12 12 12 12 12 12 12 12", pc.Bytes(&HFE00D540L, 11))
                       ' The default acceleration 2 fills all eleven bytes, whereas a loaded
                       ' Acceleration=5 fills them with 05.
                       Assert.Equal("02 02 02 02 02 02 02 02 02 02 02", pc.Bytes(&HFE00D560L, 11))
                       Assert.True(pc.Form.pnlTurbo.Visible)
                       Assert.True(pc.Form.NotifyIcon1.Visible)
                       Assert.True(pc.Form.Timer1.Enabled)
                       ' No message box was recorded by Laptop's closer, and no exception reached
                       ' Application.ThreadException.
                       Assert.Empty(pc.Messages)
                       Assert.Empty(pc.Errors)
                   End Sub)
    End Sub

    <Theory>
    <InlineData("FACEIT", "LegionFanControl - FACEIT Anti-cheat Detected", "FACEIT detected. Closing...")>
    <InlineData("CoreIsolation", "LegionFanControl - Memory Integrity Detected", "Core Isolation Memory Integrity detected. Closing...")>
    <InlineData("Blocklist", "LegionFanControl - VulnerableDriverBlocklist Detected", "VulnerableDriverBlocklist Detected. Closing...")>
    <InlineData("NoDriver", "Error: Could not load RwDrv.sys", "Could not load RwDrv.sys.")>
    <InlineData("NoTable", "Error: Fan Curve Table not found", "Fan Curve Table not found.")>
    <InlineData("NoMode", "Error: Could not read valid GetSmartFan result", "Could not read valid GetSmartFan WMI Method result")>
    <InlineData("ATO5000", "LegionFanControl - Advanced Thermal Optimisation Detected", "Advanced Thermal Optimisation Detected. Closing...")>
    <InlineData("ATO6000", "LegionFanControl - Advanced Thermal Optimisation Detected", "Advanced Thermal Optimisation Detected. Closing...")>
    Public Sub EachRefusalShowsItsMessageAndCloses(refusal As String, message As String, logLine As String)
        ' The driver path is computed outside the UI thread so the Finally below can restore it
        ' even when Start throws.
        Dim driver As String = Path.Combine(Laptop.Folder, "RwDrv.sys")
        Laptop.Run(Sub(pc)
                       pc.Edit(Sub(m)
                                   ' Each case breaks exactly one start-up condition on an
                                   ' otherwise default machine: a running FACEIT service, a
                                   ' registry flag, a missing driver file, a spoiled table
                                   ' signature, an invalid thermal mode, or an EC status.
                                   Select Case refusal
                                       Case "FACEIT" : m.Add("service FACEITService").SetValue("State", "RUNNING")
                                       Case "CoreIsolation" : m.FindOne("registry HKLM\SYSTEM\CurrentControlSet\Control\DeviceGuard\Scenarios\HypervisorEnforcedCodeIntegrity").SetValue("Enabled", "1")
                                       Case "Blocklist" : m.FindOne("registry HKLM\SYSTEM\CurrentControlSet\Control\CI\Config").SetValue("VulnerableDriverBlocklistEnable", "1")
                                       Case "NoDriver" : File.Move(driver, driver & ".away")
                                       ' 0xFE00D5A0 is where the default FE_D5 signature starts,
                                       ' as the signature theory below writes it, so zeroing its
                                       ' first byte leaves no layout to match.
                                       Case "NoTable" : m.WriteByte(&HFE00D5A0L, 0)
                                       Case "NoMode" : m.FindOne("wmi root\WMI LENOVO_GAMEZONE_DATA").SetValue("GetThermalMode.Data", "0")
                                       ' On the default AMD Ryzen 7 5800H, status "01" refuses.
                                       ' Status "10" refuses only together with the 6900HX name,
                                       ' and the test below shows "10" alone does not refuse.
                                       Case "ATO5000" : m.FindOne("ec").SetValue("53", "01")
                                       Case "ATO6000"
                                           m.FindOne("wmi root\CIMV2 Win32_Processor").SetValue("Name", "AMD Ryzen 9 6900HX with Radeon Graphics")
                                           m.FindOne("ec").SetValue("53", "10")
                                   End Select
                               End Sub)
                       Try
                           pc.Start()
                       Finally
                           ' Restored in Finally so the driver is back for later tests even if
                           ' Start fails.
                           If File.Exists(driver & ".away") Then File.Move(driver & ".away", driver)
                       End Try
                       ' Single also proves that exactly one box opened before the program exited.
                       Assert.StartsWith(message, Assert.Single(pc.Messages))
                       Assert.Contains(logLine, pc.Log())
                       ' Start-up stops at the refusal: nothing is logged after the exit, and nothing fails.
                       Assert.EndsWith("Normal User Exit" & Environment.NewLine, pc.Log())
                       Assert.Empty(pc.Errors)
                       Assert.True(pc.Form.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AdvancedThermalOptimisationOf5000SeriesCountsOnlyStatusesOneToThree()
        Laptop.Run(Sub(pc)
                       ' Status "10" on the default 5000-series CPU must neither show a box nor
                       ' close the form.
                       pc.Edit(Sub(m) m.FindOne("ec").SetValue("53", "10"))
                       pc.Start()
                       Assert.Empty(pc.Messages)
                       Assert.False(pc.Form.IsDisposed)
                   End Sub)
    End Sub

    <Theory>
    <InlineData("0xFE00D5A0", "FE_D5", &HFE00D538L)>
    <InlineData("0xFF00D520", "FF_D5", &HFF00D538L)>
    <InlineData("0xFE0B0520", "FE_B0", &HFE0B0538L)>
    Public Sub TheSignaturePicksTheControllerLayout(signature As String, layout As String, cpuSensor As Long)
        Laptop.Run(Sub(pc)
                       pc.Edit(Sub(m)
                                   ' All memory lines are cleared so that only the four signature
                                   ' bytes and the sensor byte exist. Only this case's signature
                                   ' can then match.
                                   m.FindOne("memory").Lines.Clear()
                                   For i = 0 To 3
                                       ' 0x7F is written to each of the four bytes at the
                                       ' signature address. The sensor byte 0x3C is 60, which the
                                       ' Tick must show.
                                       m.WriteByte(Machine.ParseAddress(signature) + i, &H7F)
                                   Next
                                   m.WriteByte(cpuSensor, &H3C)
                               End Sub)
                       pc.Start()
                       pc.Tick()
                       Assert.Contains("Memory Hunt Match: " & layout, pc.Log())
                       Assert.Equal("60", pc.Form.tbCPUTempSensor.Text)
                       ' The curve lands in the layout's own table, 8 bytes above its CPU sensor.
                       Assert.Equal("12", pc.Bytes(cpuSensor + 8 + 3, 1))
                       ' The GPU sensor lies beside the CPU sensor of the same layout.
                       Assert.Equal("0x" & (cpuSensor + 2).ToString("X8"), pc.Field("GPUTempSensorLoc"))
                   End Sub)
    End Sub

    ''' <summary>
    ''' A GSync status of "1" shows the turbo panel and hides the update button, and "0" does the
    ''' reverse.
    ''' </summary>
    <Theory>
    <InlineData("1", True)>
    <InlineData("0", False)>
    Public Sub HybridModeShowsTheUpdateButtonInsteadOfTurbo(gSync As String, turbo As Boolean)
        Laptop.Run(Sub(pc)
                       pc.Edit(Sub(m) m.FindOne("wmi root\WMI LENOVO_GAMEZONE_DATA").SetValue("GetGSyncStatus.Data", gSync))
                       pc.Start()
                       Assert.Equal(turbo, pc.Form.pnlTurbo.Visible)
                       Assert.Equal(Not turbo, pc.Form.btnUpdate.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AnAutostartLaunchWaitsBeforeItStarts()
        Laptop.Run(Sub(pc)
                       ' True means the separate process exited within 90 seconds through the tray
                       ' Exit. It had therefore waited, logged "Autostart Launch" and still
                       ' finished start-up.
                       Assert.True(pc.RunTrayExit("/a"))
                       Assert.Contains("Autostart Launch", pc.Log())
                       Assert.Contains("Initial WMI PowerMode: 2", pc.Log())
                   End Sub)
    End Sub

    <Fact>
    Public Sub FirstLaunchPostsTelemetryOnceWithoutStoppingStartUp()
        Laptop.Run(Sub(pc)
                       ' An empty FirstLaunch.txt marks the first launch. It must be deleted
                       ' afterwards, so telemetry is posted only once, and the timer must still
                       ' start.
                       File.WriteAllText(Path.Combine(Laptop.Folder, "FirstLaunch.txt"), "")
                       pc.Start()
                       Assert.False(File.Exists(Path.Combine(Laptop.Folder, "FirstLaunch.txt")))
                       Assert.True(pc.Form.Timer1.Enabled)
                   End Sub)
    End Sub

End Class
