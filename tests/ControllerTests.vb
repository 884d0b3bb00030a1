''' <summary>Jobs 10 and 11: turbo and the fan lock, in the controller's registers.</summary>
Public Class ControllerTests

    ''' <summary>
    ''' The fan lock is engaged first, so the test shows that turning turbo on sets bd to 40 and
    ''' clears ab back to 00, and blocks curve editing. Turning turbo off sets bd to 80 and enables
    ''' the slider and the temperature box again.
    ''' </summary>
    <Fact>
    Public Sub TurboReleasesTheFanLockAndLocksCurveEditingUntilItIsOff()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.btnEngageFanLock.PerformClick()
                       pc.Form.chkbtnTurbo.Checked = True
                       Assert.Equal("40", pc.Register("bd"))
                       Assert.Equal("00", pc.Register("ab"))
                       Assert.False(pc.Form.trbCurveFan4.Enabled)
                       Assert.False(pc.Form.tbCurveTemp8.Enabled)
                       pc.Form.chkbtnTurbo.Checked = False
                       Assert.Equal("80", pc.Register("bd"))
                       Assert.True(pc.Form.trbCurveFan4.Enabled)
                       Assert.True(pc.Form.tbCurveTemp8.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheFanLockIsEngagedAndDisengaged()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.btnEngageFanLock.PerformClick()
                       Assert.Equal("08", pc.Register("ab"))
                       pc.Form.btnDisengageFanLock.PerformClick()
                       Assert.Equal("00", pc.Register("ab"))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Register ab is written into the [ec] section before start. The value 08, which the test
    ''' above shows as the engaged lock, is cleared to 00. The value 04 is left as it is.
    ''' </summary>
    <Theory>
    <InlineData("08", "00")>
    <InlineData("04", "04")>
    Public Sub StartRemovesOnlyAStaleFanLock(before As String, after As String)
        Laptop.Run(Sub(pc)
                       pc.Edit(Sub(m) m.FindOne("ec").SetValue("ab", before))
                       pc.Start()
                       Assert.Equal(after, pc.Register("ab"))
                   End Sub)
    End Sub

End Class
