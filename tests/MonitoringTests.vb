''' <summary>Jobs 3 and 8: the timer's live monitoring and the brute curve.</summary>
Public Class MonitoringTests

    ''' <summary>
    ''' Goes through Edit, so the byte is saved to the machine file that the program reads on its
    ''' next Tick. Values are whole degrees Celsius.
    ''' </summary>
    Private Shared Sub SetCpuTemperature(pc As Laptop, celsius As Integer)
        pc.Edit(Sub(m) m.WriteByte(&HFE00D538L, celsius))
    End Sub

    <Fact>
    Public Sub EachTickShowsFanLockFanSpeedAndCpuTemperature()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Tick()
                       ' These are the default machine's readings: the fan is unlocked, the fan
                       ' turns at 2900 RPM and the CPU is at 60 °C.
                       Assert.Equal("False", pc.Form.tbFanLockState.Text)
                       Assert.Equal("2900 RPM", pc.Form.tbFanSpeedSensor.Text)
                       Assert.Equal("60", pc.Form.tbCPUTempSensor.Text)
                       SetCpuTemperature(pc, 71)
                       ' The new temperature appears only after a Tick, because the display is
                       ' refreshed by the timer and not by the edit.
                       pc.Tick()
                       Assert.Equal("71", pc.Form.tbCPUTempSensor.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OnBatteryPerformanceIsDisabledUntilMainsPowerReturns()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       ' BatteryStatus "1" disables Performance and greys it out, and "2" restores
                       ' it. Each change is seen only on the Tick that follows it.
                       pc.Edit(Sub(m) m.FindOne("wmi root\CIMV2 Win32_Battery").SetValue("BatteryStatus", "1"))
                       pc.Tick()
                       Assert.False(pc.Form.btnPerformance.Enabled)
                       Assert.Equal(Color.DarkSlateGray, pc.Form.btnPerformance.BackColor)
                       pc.Edit(Sub(m) m.FindOne("wmi root\CIMV2 Win32_Battery").SetValue("BatteryStatus", "2"))
                       pc.Tick()
                       Assert.True(pc.Form.btnPerformance.Enabled)
                       Assert.Equal(Color.Silver, pc.Form.btnPerformance.BackColor)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AModeChangedOutsideTheProgramIsFollowedWithItsPlanAndCurve()
        Laptop.Run(Sub(pc)
                       ' 95 °C is set before Start, so the curve that follows the external mode
                       ' change is flattened at the top band.
                       SetCpuTemperature(pc, 95)
                       pc.Start()
                       pc.Tick()
                       ' The thermal mode is changed behind the program's back. The next Tick must
                       ' notice it, switch the label and activate plan index 2.
                       pc.Edit(Sub(m) m.FindOne("wmi root\WMI LENOVO_GAMEZONE_DATA").SetValue("GetThermalMode.Data", "3"))
                       pc.Tick()
                       Assert.Equal("Performance Fan Speeds (RPM)", pc.Form.lblFanSpeeds.Text)
                       Assert.Equal("True", New Machine().Find("wmi root\CIMV2\power Win32_PowerPlan")(2).GetValue("IsActive"))
                       ' Performance's top point, 45 (0x2d), as the brute curve flattens at 95 °C.
                       Assert.Equal("2d", pc.Bytes(&HFE00D543L, 1))
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheBruteCurveIsWrittenAgainEveryHysteresisPlusOneTicks()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.btnSettings.PerformClick()
                       pc.Form.tbHysteresis.Text = "2"
                       ' The settings panel was opened first so the box can take focus. Leave is
                       ' what applies the value.
                       pc.Leave(pc.Form.tbHysteresis)
                       ' With hysteresis 2, the curve is rewritten every third tick. Ticks 1 and 2
                       ' keep the start-up value 0x12, which was written before any temperature
                       ' was read. Tick 3 rewrites it from the default 60 °C, which gives 0x16,
                       ' the same value as 55 °C in the theory below.
                       For tick = 1 To 2
                           pc.Tick()
                           Assert.Equal("12", pc.Bytes(&HFE00D543L, 1))
                       Next
                       pc.Tick()
                       Assert.Equal("16", pc.Bytes(&HFE00D543L, 1))
                       ' A box cleared but not yet left counts as no hysteresis.
                       pc.Form.tbHysteresis.Text = ""
                       For tick = 1 To 3
                           pc.Tick()
                       Next
                       ' After three ticks with a blank box, the countdown stands at zero instead
                       ' of being reloaded.
                       Assert.Equal(0, pc.Field("BruteCurveCountdown"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub WithoutTheFanMethodTheFanSpeedComesFromTheGameZoneMethod()
        Laptop.Run(Sub(pc)
                       pc.Edit(Sub(m)
                                   ' Removing LENOVO_FAN_METHOD forces the fallback. The distinct
                                   ' 3100 proves that the reading shown after the second Tick came
                                   ' from GetFan1Speed of the game-zone data.
                                   m.Sections.Remove(m.FindOne("wmi root\WMI LENOVO_FAN_METHOD"))
                                   m.FindOne("wmi root\WMI LENOVO_GAMEZONE_DATA").SetValue("GetFan1Speed.Data", "3100")
                               End Sub)
                       pc.Start()
                       pc.Tick()
                       pc.Tick()
                       Assert.Equal("3100 RPM", pc.Form.tbFanSpeedSensor.Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The pairs sit on both sides of band edges: 54 and 55 give points 1 and 2, and 84 and 85 give
    ''' points 4 and 5. 70 lands on point 3.
    ''' </summary>
    <Theory>
    <InlineData(54, "1", "12")>
    <InlineData(55, "2", "16")>
    <InlineData(70, "3", "1a")>
    <InlineData(84, "4", "23")>
    <InlineData(85, "5", "26")>
    Public Sub TheBruteCurveFlattensTheCurveToTheSpeedOfTheCpuTemperaturesBand(celsius As Integer, point As String, speed As String)
        Laptop.Run(Sub(pc)
                       SetCpuTemperature(pc, celsius)
                       pc.Start()
                       pc.Tick()
                       ' Balance is clicked after the Tick, so its curve write uses the
                       ' temperature just read. All eight bytes from offset 3 carry that point's
                       ' speed, and the second table matches the first.
                       pc.Form.btnBalance.PerformClick()
                       Assert.Equal(point, pc.Form.tbActivePoint.Text)
                       Assert.Equal(String.Join(" ", Enumerable.Repeat(speed, 8)), pc.Bytes(&HFE00D543L, 8))
                       Assert.Equal(pc.Bytes(&HFE00D543L, 8), pc.Bytes(&HFE00D553L, 8))
                   End Sub)
    End Sub

End Class
