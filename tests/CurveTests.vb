''' <summary>Job 5: editing the curve's sliders and temperature points.</summary>
Public Class CurveTests

    ''' <summary>
    ''' The values of sliders 4 to 8 are joined with spaces, so a curve reads like "18 22 26 29 35",
    ''' the same form as the expected strings below.
    ''' </summary>
    Private Shared Function Sliders(pc As Laptop) As String
        Return String.Join(" ", {pc.Form.trbCurveFan4, pc.Form.trbCurveFan5, pc.Form.trbCurveFan6, pc.Form.trbCurveFan7, pc.Form.trbCurveFan8}.Select(Function(s) s.Value))
    End Function

    ''' <summary>
    ''' Setting point 6 to 40 also raises points 7 and 8 to 40. Slider value 40 shows in tbCurveFan8
    ''' as 4000. Quiet shows its own curve, 18 22 26 29 35, and switching back to Balance brings the
    ''' edited curve back.
    ''' </summary>
    <Fact>
    Public Sub RaisingAPointPushesTheHigherOnesAndIsKeptForItsMode()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.trbCurveFan6.Value = 40
                       Assert.Equal("18 22 40 40 40", Sliders(pc))
                       Assert.Equal("4000", pc.Form.tbCurveFan8.Text)
                       pc.Form.btnQuiet.PerformClick()
                       Assert.Equal("18 22 26 29 35", Sliders(pc))
                       pc.Form.btnBalance.PerformClick()
                       Assert.Equal("18 22 40 40 40", Sliders(pc))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Setting point 8 to 20 pulls points 5 to 7 down to 20, while point 4 stays at 18. Setting
    ''' point 6 to 20 pulls only point 5 down and leaves points 7 and 8 at 35 and 38.
    ''' </summary>
    <Theory>
    <InlineData(8, 20, "18 20 20 20 20")>
    <InlineData(6, 20, "18 20 20 35 38")>
    Public Sub LoweringAPointPullsTheLowerOnesDown(point As Integer, value As Integer, expected As String)
        Laptop.Run(Sub(pc)
                       pc.Start()
                       CType(pc.Field("_trbCurveFan" & point), TrackBar).Value = value
                       Assert.Equal(expected, Sliders(pc))
                   End Sub)
    End Sub

    <Fact>
    Public Sub AFanSpeedTypedAboveItsSliderIsKeptAtTheSlidersMaximum()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       ' Slider 9 and its box are replaced by new controls whose maximum is 49,
                       ' and the handler is called directly. Typing 75 then leaves both the slider
                       ' and the stored Balance value at 49.
                       pc.Form.trbCurveFan9 = New TrackBar With {.Maximum = 49}
                       pc.Form.tbCurveFan9 = New TextBox With {.Text = "75"}
                       pc.Invoke("tbCurveFan9_TextChanged", pc.Form.tbCurveFan9, EventArgs.Empty)
                       Assert.Equal(49, pc.Form.trbCurveFan9.Value)
                       Assert.Equal("49", pc.Field("BalanceCurveFanSpeed9"))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each case types into a point's box and then leaves it. At point 4, 70 is kept as 54; at
    ''' point 5, 40 becomes 67; at point 8, 70 becomes 79. In "4x0" the letter is dropped, leaving
    ''' 40. The kept text is also stored as that point's Balance temperature.
    ''' </summary>
    <Theory>
    <InlineData(4, "70", "54")>
    <InlineData(5, "40", "67")>
    <InlineData(8, "70", "79")>
    <InlineData(4, "4x0", "40")>
    Public Sub TemperaturePointsKeepDigitsAndRiseWhenLeft(point As Integer, typed As String, kept As String)
        Laptop.Run(Sub(pc)
                       pc.Start()
                       Dim box As TextBox = CType(pc.Field("_tbCurveTemp" & point), TextBox)
                       box.Text = typed
                       pc.Leave(box)
                       Assert.Equal(kept, box.Text)
                       Assert.Equal(kept, pc.Field("BalanceCurveCPUTempSpeed" & point))
                   End Sub)
    End Sub

End Class
