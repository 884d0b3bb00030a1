''' <summary>Jobs 4 and 12: the mode buttons and the maximum rated fan speed.</summary>
Public Class ModeTests

    ''' <summary>
    ''' A fresh Machine reads the simulated machine file as the program last saved it, so this shows
    ''' the plan the program activated. First throws if no Win32_PowerPlan section has IsActive
    ''' "True", which fails the test rather than returning an empty name.
    ''' </summary>
    Private Shared Function ActivePlan() As String
        Return New Machine().Find("wmi root\CIMV2\power Win32_PowerPlan").First(Function(p) p.GetValue("IsActive") = "True").GetValue("ElementName")
    End Function

    <Fact>
    Public Sub QuietSetsTheFirmwareModeThePowerPlanAndTheQuietCurve()
        Laptop.Run(Sub(pc)
                       ' 75 °C is written before Start, so the first Tick reads it and the later
                       ' curve write has a temperature to pick its point from.
                       pc.Edit(Sub(m) m.WriteByte(&HFE00D538L, 75))
                       pc.Start()
                       pc.Tick()
                       ' Clicking Quiet sets three things at once: the firmware thermal mode
                       ' becomes "1", the active plan becomes "Quiet", and the curve label
                       ' changes.
                       pc.Form.btnQuiet.PerformClick()
                       Assert.Equal("1", pc.Value("wmi root\WMI LENOVO_GAMEZONE_DATA", "GetThermalMode.Data"))
                       Assert.Equal("Quiet", ActivePlan())
                       Assert.Equal("Quiet Fan Speeds (RPM)", pc.Form.lblFanSpeeds.Text)
                       Assert.Equal(Color.DodgerBlue, pc.Form.btnQuiet.BackColor)
                       ' The brute curve takes its speeds by the mode that the timer last read.
                       pc.Tick()
                       ' Quiet's point 7, 29 (0x1d), for 75 °C.
                       Assert.Equal("1d", pc.Bytes(&HFE00D543L, 1))
                   End Sub)
    End Sub

    <Theory>
    <InlineData(False, True)>
    <InlineData(True, False)>
    Public Sub ThePlanIsLeftAloneWhenNotEnforcedOrNotPresent(enforced As Boolean, present As Boolean)
        Laptop.Run(Sub(pc)
                       ' Removing the third plan section, index 2, takes away the plan that
                       ' Performance activates in MonitoringTests. With it gone, Balance must stay
                       ' active even though the plan is enforced.
                       If Not present Then pc.Edit(Sub(m) m.Sections.Remove(m.Find("wmi root\CIMV2\power Win32_PowerPlan")(2)))
                       pc.Start()
                       ' This is set after Start, so it overrides whatever config.ini loaded.
                       ' Either way the thermal mode still changes to "3" while the plan does not.
                       pc.Form.cbPowerPlan.Checked = enforced
                       pc.Form.btnPerformance.PerformClick()
                       Assert.Equal("3", pc.Value("wmi root\WMI LENOVO_GAMEZONE_DATA", "GetThermalMode.Data"))
                       Assert.Equal("Balance", ActivePlan())
                   End Sub)
    End Sub

    <Fact>
    Public Sub MaximumRatedFanSpeedReadsThePerformanceCurveAndReappliesTheMode()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Tick()
                       ' The curve bytes are edited after the first Tick and before Button2 is
                       ' clicked, so the limit comes from this fresh read and not from start-up.
                       ' Points 5 to 9 of the two tables get 0x2C and 0x30. The expected 4800 is
                       ' 0x30, which is 48, counted in hundreds of RPM, just as the default 4900
                       ' goes with the slider maximum of 49 in StartTests.
                       pc.Edit(Sub(m)
                                   For i = 5 To 9
                                       m.WriteByte(&HFE00D540L + i, &H2C)
                                       m.WriteByte(&HFE00D550L + i, &H30)
                                   Next
                               End Sub)
                       pc.Form.Button2.PerformClick()
                       Assert.Contains("Fan Curve Limit: 4800 RPM", pc.Log())
                       Assert.Equal("4800", pc.Field("WMI_MaxSupportedFanSpeed"))
                       ' The Performance curve is read, yet the mode goes back to "2" afterwards.
                       ' The label only follows once the next Tick reads that mode.
                       Assert.Equal("2", pc.Value("wmi root\WMI LENOVO_GAMEZONE_DATA", "GetThermalMode.Data"))
                       pc.Tick()
                       Assert.Equal("Balance Fan Speeds (RPM)", pc.Form.lblFanSpeeds.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AnUnreadableCurveOrHysteresisStillReappliesTheMode()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       ' Stopping the driver service makes the curve unreadable, and the blank
                       ' hysteresis box is invalid. The maximum then stays at its start-up value
                       ' of 4900, and the mode and the brute curve are still restored.
                       pc.Edit(Sub(m) m.FindOne("service LFCRW").SetValue("State", "STOPPED"))
                       pc.Form.tbHysteresis.Text = ""
                       pc.Form.Button2.PerformClick()
                       Assert.Equal("4900", pc.Field("WMI_MaxSupportedFanSpeed"))
                       Assert.Equal("2", pc.Value("wmi root\WMI LENOVO_GAMEZONE_DATA", "GetThermalMode.Data"))
                       Assert.True(pc.Form.cbBruteCurve.Checked)
                   End Sub)
    End Sub

End Class
