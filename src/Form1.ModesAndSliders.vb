' Switches the fan controller between the Quiet, Balance and Performance presets, and keeps each
' preset's stored curve in step with the five fan-speed sliders on the FanControl tab. Each preset
' owns its own fan-speed and temperature fields. The load and Apply methods copy one preset into
' the shared working Curve fields, with points 9 to 11 always repeating point 8. The slider
' handlers write back into whichever preset SelectedButton names, so SelectedButton must be set
' before slider values are loaded. Sliders hold hundreds of RPM, and their text boxes show the
' value times 100.
Imports System.Management
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports LegionFanControl_v3.My.Resources

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'User Interface
    Public Sub PerformanceUIAndVariables()
        ' Set first, because the slider handlers fired by the loads below use this string to pick
        ' which preset's fields receive the value.
        SelectedButton = "Performance"
        lblFanSpeeds.Text = "Performance Fan Speeds (RPM)"
        lblTempTrigger.Text = "Performance Temperature Points (°C)"

        btnQuiet.BackColor = Color.Silver
        btnBalance.BackColor = Color.Silver
        btnPerformance.BackColor = Color.DodgerBlue
        btnSaveLoad.BackColor = Color.Silver

        ' Turned off so that loading one slider does not push its neighbours through the ordering
        ' checks in the ValueChanged handlers; stored values load as they are, apart from the
        ' ceiling below.
        SliderValidation = False

        ' Sliders are in hundreds of RPM, so the maximum is divided by 100 before comparing. For
        ' example, a maximum of 5000 gives a ceiling of 50, and a stored 55 puts the slider at 50.
        ' Because SelectedButton is already Performance, the ValueChanged that follows a real
        ' change writes the clamped value back into PerformanceCurveFanSpeed8. Points load from 8
        ' down to 4.
        If PerformanceCurveFanSpeed8 > WMI_MaxSupportedFanSpeed / 100 Then trbCurveFan8.Value = WMI_MaxSupportedFanSpeed / 100 Else trbCurveFan8.Value = PerformanceCurveFanSpeed8
        If PerformanceCurveFanSpeed7 > WMI_MaxSupportedFanSpeed / 100 Then trbCurveFan7.Value = WMI_MaxSupportedFanSpeed / 100 Else trbCurveFan7.Value = PerformanceCurveFanSpeed7
        If PerformanceCurveFanSpeed6 > WMI_MaxSupportedFanSpeed / 100 Then trbCurveFan6.Value = WMI_MaxSupportedFanSpeed / 100 Else trbCurveFan6.Value = PerformanceCurveFanSpeed6
        If PerformanceCurveFanSpeed5 > WMI_MaxSupportedFanSpeed / 100 Then trbCurveFan5.Value = WMI_MaxSupportedFanSpeed / 100 Else trbCurveFan5.Value = PerformanceCurveFanSpeed5
        If PerformanceCurveFanSpeed4 > WMI_MaxSupportedFanSpeed / 100 Then trbCurveFan4.Value = WMI_MaxSupportedFanSpeed / 100 Else trbCurveFan4.Value = PerformanceCurveFanSpeed4

        ' Restored before any user drag, so the ordering rule applies again.
        SliderValidation = True

        ' Rewritten here because a ValueChanged handler only refreshes its text box when the
        ' slider's value actually changed during the load.
        tbCurveFan4.Text = trbCurveFan4.Value * 100
        tbCurveFan5.Text = trbCurveFan5.Value * 100
        tbCurveFan6.Text = trbCurveFan6.Value * 100
        tbCurveFan7.Text = trbCurveFan7.Value * 100
        tbCurveFan8.Text = trbCurveFan8.Value * 100

        ' Temperature points are shown as stored, with no scaling and no ceiling.
        tbCurveTemp4.Text = PerformanceCurveCPUTempSpeed4
        tbCurveTemp5.Text = PerformanceCurveCPUTempSpeed5
        tbCurveTemp6.Text = PerformanceCurveCPUTempSpeed6
        tbCurveTemp7.Text = PerformanceCurveCPUTempSpeed7
        tbCurveTemp8.Text = PerformanceCurveCPUTempSpeed8

        ' These run after the slider loads, so any clamped speed is what gets copied. Unlike the
        ' Apply methods, the working fields get plain values here rather than Hex strings. Points
        ' 9 to 11 repeat point 8.
        CurveFanSpeed4 = PerformanceCurveFanSpeed4
        CurveFanSpeed5 = PerformanceCurveFanSpeed5
        CurveFanSpeed6 = PerformanceCurveFanSpeed6
        CurveFanSpeed7 = PerformanceCurveFanSpeed7
        CurveFanSpeed8 = PerformanceCurveFanSpeed8
        CurveFanSpeed9 = PerformanceCurveFanSpeed8
        CurveFanSpeed10 = PerformanceCurveFanSpeed8
        CurveFanSpeed11 = PerformanceCurveFanSpeed8
        CurveCPUTempSpeed4 = PerformanceCurveCPUTempSpeed4
        CurveCPUTempSpeed5 = PerformanceCurveCPUTempSpeed5
        CurveCPUTempSpeed6 = PerformanceCurveCPUTempSpeed6
        CurveCPUTempSpeed7 = PerformanceCurveCPUTempSpeed7
        CurveCPUTempSpeed8 = PerformanceCurveCPUTempSpeed8
        CurveCPUTempSpeed9 = PerformanceCurveCPUTempSpeed8
        CurveCPUTempSpeed10 = PerformanceCurveCPUTempSpeed8
        CurveCPUTempSpeed11 = PerformanceCurveCPUTempSpeed8
    End Sub


    'Apply Mode and Curve
    Public Sub ApplyQuietCurveOnly()
        ' Timer1 is stopped during the rewrite and started again at the end. Only the working
        ' fields change here: this method does not call ApplyCurve and does not change the power
        ' mode.
        Timer1.Enabled = False

        ' Hex turns each stored value into its hexadecimal string before it lands in the working
        ' field; for example, 45 becomes "2D".
        CurveFanSpeed4 = Hex(QuietCurveFanSpeed4)
        CurveFanSpeed5 = Hex(QuietCurveFanSpeed5)
        CurveFanSpeed6 = Hex(QuietCurveFanSpeed6)
        CurveFanSpeed7 = Hex(QuietCurveFanSpeed7)
        CurveFanSpeed8 = Hex(QuietCurveFanSpeed8)
        CurveFanSpeed9 = Hex(QuietCurveFanSpeed8)
        CurveFanSpeed10 = Hex(QuietCurveFanSpeed8)
        CurveFanSpeed11 = Hex(QuietCurveFanSpeed8)

        CurveCPUTempSpeed4 = Hex(QuietCurveCPUTempSpeed4)
        CurveCPUTempSpeed5 = Hex(QuietCurveCPUTempSpeed5)
        CurveCPUTempSpeed6 = Hex(QuietCurveCPUTempSpeed6)
        CurveCPUTempSpeed7 = Hex(QuietCurveCPUTempSpeed7)
        CurveCPUTempSpeed8 = Hex(QuietCurveCPUTempSpeed8)
        CurveCPUTempSpeed9 = Hex(QuietCurveCPUTempSpeed8)
        CurveCPUTempSpeed10 = Hex(QuietCurveCPUTempSpeed8)
        CurveCPUTempSpeed11 = Hex(QuietCurveCPUTempSpeed8)

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same sequence as ApplyQuietCurveOnly, reading the Balance fields instead.
    ''' </summary>
    Public Sub ApplyBalanceCurveOnly()
        Timer1.Enabled = False

        CurveFanSpeed4 = Hex(BalanceCurveFanSpeed4)
        CurveFanSpeed5 = Hex(BalanceCurveFanSpeed5)
        CurveFanSpeed6 = Hex(BalanceCurveFanSpeed6)
        CurveFanSpeed7 = Hex(BalanceCurveFanSpeed7)
        CurveFanSpeed8 = Hex(BalanceCurveFanSpeed8)
        CurveFanSpeed9 = Hex(BalanceCurveFanSpeed8)
        CurveFanSpeed10 = Hex(BalanceCurveFanSpeed8)
        CurveFanSpeed11 = Hex(BalanceCurveFanSpeed8)

        CurveCPUTempSpeed4 = Hex(BalanceCurveCPUTempSpeed4)
        CurveCPUTempSpeed5 = Hex(BalanceCurveCPUTempSpeed5)
        CurveCPUTempSpeed6 = Hex(BalanceCurveCPUTempSpeed6)
        CurveCPUTempSpeed7 = Hex(BalanceCurveCPUTempSpeed7)
        CurveCPUTempSpeed8 = Hex(BalanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed9 = Hex(BalanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed10 = Hex(BalanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed11 = Hex(BalanceCurveCPUTempSpeed8)

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same sequence as ApplyQuietCurveOnly, reading the Performance fields instead.
    ''' </summary>
    Public Sub ApplyPerformanceCurveOnly()
        Timer1.Enabled = False

        CurveFanSpeed4 = Hex(PerformanceCurveFanSpeed4)
        CurveFanSpeed5 = Hex(PerformanceCurveFanSpeed5)
        CurveFanSpeed6 = Hex(PerformanceCurveFanSpeed6)
        CurveFanSpeed7 = Hex(PerformanceCurveFanSpeed7)
        CurveFanSpeed8 = Hex(PerformanceCurveFanSpeed8)
        CurveFanSpeed9 = Hex(PerformanceCurveFanSpeed8)
        CurveFanSpeed10 = Hex(PerformanceCurveFanSpeed8)
        CurveFanSpeed11 = Hex(PerformanceCurveFanSpeed8)

        CurveCPUTempSpeed4 = Hex(PerformanceCurveCPUTempSpeed4)
        CurveCPUTempSpeed5 = Hex(PerformanceCurveCPUTempSpeed5)
        CurveCPUTempSpeed6 = Hex(PerformanceCurveCPUTempSpeed6)
        CurveCPUTempSpeed7 = Hex(PerformanceCurveCPUTempSpeed7)
        CurveCPUTempSpeed8 = Hex(PerformanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed9 = Hex(PerformanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed10 = Hex(PerformanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed11 = Hex(PerformanceCurveCPUTempSpeed8)

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Full switch in this order: load the Quiet curve into the working fields, set the power mode,
    ''' switch the Windows power plan if allowed, then call ApplyCurve.
    ''' </summary>
    Public Sub ApplyQuietModeAndCurve()
        Timer1.Enabled = False

        CurveFanSpeed4 = Hex(QuietCurveFanSpeed4)
        CurveFanSpeed5 = Hex(QuietCurveFanSpeed5)
        CurveFanSpeed6 = Hex(QuietCurveFanSpeed6)
        CurveFanSpeed7 = Hex(QuietCurveFanSpeed7)
        CurveFanSpeed8 = Hex(QuietCurveFanSpeed8)
        CurveFanSpeed9 = Hex(QuietCurveFanSpeed8)
        CurveFanSpeed10 = Hex(QuietCurveFanSpeed8)
        CurveFanSpeed11 = Hex(QuietCurveFanSpeed8)

        CurveCPUTempSpeed4 = Hex(QuietCurveCPUTempSpeed4)
        CurveCPUTempSpeed5 = Hex(QuietCurveCPUTempSpeed5)
        CurveCPUTempSpeed6 = Hex(QuietCurveCPUTempSpeed6)
        CurveCPUTempSpeed7 = Hex(QuietCurveCPUTempSpeed7)
        CurveCPUTempSpeed8 = Hex(QuietCurveCPUTempSpeed8)
        CurveCPUTempSpeed9 = Hex(QuietCurveCPUTempSpeed8)
        CurveCPUTempSpeed10 = Hex(QuietCurveCPUTempSpeed8)
        CurveCPUTempSpeed11 = Hex(QuietCurveCPUTempSpeed8)

        ' The three Mode-and-Curve methods pass 1, 2 and 3 to WMISetPowerMode through this shared
        ' field, which must be set before the call.
        WMIPowerModeTarget = 1
        WMISetPowerMode()

        WMIWindowsPowerPlanTarget = "16edbccd-dee9-4ec4-ace5-2f0b5f2a8975"
        ' The plan is switched only when the matching Exists flag is true; otherwise the target
        ' field is still updated, but no call is made.
        If WindowsPowerPlanQuietExists = True Then WMISetWindowsPowerPlan()

        ' Runs after the power-mode change, so the curve written last is the one loaded above.
        ApplyCurve()

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same sequence as ApplyQuietModeAndCurve, using the Balance fields, mode 2 and its own plan
    ''' flag.
    ''' </summary>
    Public Sub ApplyBalanceModeAndCurve()
        Timer1.Enabled = False

        CurveFanSpeed4 = Hex(BalanceCurveFanSpeed4)
        CurveFanSpeed5 = Hex(BalanceCurveFanSpeed5)
        CurveFanSpeed6 = Hex(BalanceCurveFanSpeed6)
        CurveFanSpeed7 = Hex(BalanceCurveFanSpeed7)
        CurveFanSpeed8 = Hex(BalanceCurveFanSpeed8)
        CurveFanSpeed9 = Hex(BalanceCurveFanSpeed8)
        CurveFanSpeed10 = Hex(BalanceCurveFanSpeed8)
        CurveFanSpeed11 = Hex(BalanceCurveFanSpeed8)

        CurveCPUTempSpeed4 = Hex(BalanceCurveCPUTempSpeed4)
        CurveCPUTempSpeed5 = Hex(BalanceCurveCPUTempSpeed5)
        CurveCPUTempSpeed6 = Hex(BalanceCurveCPUTempSpeed6)
        CurveCPUTempSpeed7 = Hex(BalanceCurveCPUTempSpeed7)
        CurveCPUTempSpeed8 = Hex(BalanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed9 = Hex(BalanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed10 = Hex(BalanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed11 = Hex(BalanceCurveCPUTempSpeed8)

        WMIPowerModeTarget = 2
        WMISetPowerMode()

        WMIWindowsPowerPlanTarget = "85d583c5-cf2e-4197-80Fd-3789a227a72c"
        If WindowsPowerPlanBalanceExists = True Then WMISetWindowsPowerPlan()

        ApplyCurve()

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same sequence as ApplyQuietModeAndCurve, using the Performance fields, mode 3 and its own
    ''' plan flag.
    ''' </summary>
    Public Sub ApplyPerformanceModeAndCurve()
        Timer1.Enabled = False

        CurveFanSpeed4 = Hex(PerformanceCurveFanSpeed4)
        CurveFanSpeed5 = Hex(PerformanceCurveFanSpeed5)
        CurveFanSpeed6 = Hex(PerformanceCurveFanSpeed6)
        CurveFanSpeed7 = Hex(PerformanceCurveFanSpeed7)
        CurveFanSpeed8 = Hex(PerformanceCurveFanSpeed8)
        CurveFanSpeed9 = Hex(PerformanceCurveFanSpeed8)
        CurveFanSpeed10 = Hex(PerformanceCurveFanSpeed8)
        CurveFanSpeed11 = Hex(PerformanceCurveFanSpeed8)

        CurveCPUTempSpeed4 = Hex(PerformanceCurveCPUTempSpeed4)
        CurveCPUTempSpeed5 = Hex(PerformanceCurveCPUTempSpeed5)
        CurveCPUTempSpeed6 = Hex(PerformanceCurveCPUTempSpeed6)
        CurveCPUTempSpeed7 = Hex(PerformanceCurveCPUTempSpeed7)
        CurveCPUTempSpeed8 = Hex(PerformanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed9 = Hex(PerformanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed10 = Hex(PerformanceCurveCPUTempSpeed8)
        CurveCPUTempSpeed11 = Hex(PerformanceCurveCPUTempSpeed8)

        WMIPowerModeTarget = 3
        WMISetPowerMode()

        WMIWindowsPowerPlanTarget = "52521609-efc9-4268-b9ba-67dea73f18b2"
        If WindowsPowerPlanPerformanceExists = True Then WMISetWindowsPowerPlan()

        ApplyCurve()

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it runs only if attached with AddHandler. It shows the raw
    ''' slider value, without the times-100 scaling used for sliders 4 to 8.
    ''' </summary>
    Private Sub trbCurveFan2_ValueChanged(sender As Object, e As EventArgs)
        tbCurveFan2.Text = trbCurveFan2.Value
    End Sub

    Private Sub trbCurveFan3_ValueChanged(sender As Object, e As EventArgs)
        tbCurveFan3.Text = trbCurveFan3.Value
    End Sub

    '*************************************************FanControl Tab****************************************************************************
    Private Sub trbCurveFan4_ValueChanged(sender As Object, e As EventArgs) Handles trbCurveFan4.ValueChanged
        ' Ordering rule: raising slider 4 above slider 5 drags 5 up, and that assignment fires
        ' slider 5's handler, which may drag 6, and so on, so the curve never decreases. For
        ' example, 20, 30, 40, 50, 60 with slider 4 set to 45 gives 45, 45, 45, 50, 60.
        If SliderValidation = True Then
            If trbCurveFan4.Value > trbCurveFan5.Value Then
                trbCurveFan5.Value = trbCurveFan4.Value
            End If
        End If

        ' The value is stored in the preset named by SelectedButton; any other string leaves every
        ' preset unchanged but still updates the text box.
        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed4 = trbCurveFan4.Value
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed4 = trbCurveFan4.Value
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed4 = trbCurveFan4.Value
        End If

        tbCurveFan4.Text = trbCurveFan4.Value * 100
    End Sub

    Private Sub trbCurveFan5_ValueChanged(sender As Object, e As EventArgs) Handles trbCurveFan5.ValueChanged
        ' Slider 5 checks both neighbours: it pushes 6 up if exceeded and pulls 4 down if it falls
        ' below it. Each move re-enters that neighbour's handler, so one drag can ripple through
        ' several sliders.
        If SliderValidation = True Then
            If trbCurveFan5.Value > trbCurveFan6.Value Then
                trbCurveFan6.Value = trbCurveFan5.Value
            End If
            ' For example, with 4 at 30 and 5 at 40, moving slider 5 to 25 pulls slider 4 down to
            ' 25. Slider 4's handler then finds 25 is not above 25 and stops.
            If trbCurveFan5.Value < trbCurveFan4.Value Then
                trbCurveFan4.Value = trbCurveFan5.Value
            End If
        End If

        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed5 = trbCurveFan5.Value
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed5 = trbCurveFan5.Value
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed5 = trbCurveFan5.Value
        End If

        tbCurveFan5.Text = trbCurveFan5.Value * 100
    End Sub

    Private Sub trbCurveFan6_ValueChanged(sender As Object, e As EventArgs) Handles trbCurveFan6.ValueChanged
        ' Same two-sided rule for slider 6, checked against sliders 5 and 7.
        If SliderValidation = True Then
            If trbCurveFan6.Value > trbCurveFan7.Value Then
                trbCurveFan7.Value = trbCurveFan6.Value
            End If
            If trbCurveFan6.Value < trbCurveFan5.Value Then
                trbCurveFan5.Value = trbCurveFan6.Value
            End If
        End If

        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed6 = trbCurveFan6.Value
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed6 = trbCurveFan6.Value
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed6 = trbCurveFan6.Value
        End If

        tbCurveFan6.Text = trbCurveFan6.Value * 100
    End Sub

    Private Sub trbCurveFan7_ValueChanged(sender As Object, e As EventArgs) Handles trbCurveFan7.ValueChanged
        ' Same two-sided rule for slider 7, checked against sliders 6 and 8.
        If SliderValidation = True Then
            If trbCurveFan7.Value > trbCurveFan8.Value Then
                trbCurveFan8.Value = trbCurveFan7.Value
            End If
            If trbCurveFan7.Value < trbCurveFan6.Value Then
                trbCurveFan6.Value = trbCurveFan7.Value
            End If
        End If

        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed7 = trbCurveFan7.Value
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed7 = trbCurveFan7.Value
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed7 = trbCurveFan7.Value
        End If

        tbCurveFan7.Text = trbCurveFan7.Value * 100
    End Sub

    Private Sub trbCurveFan8_ValueChanged(sender As Object, e As EventArgs) Handles trbCurveFan8.ValueChanged
        ' Slider 8 is the top point, so it only pulls slider 7 down; there is no upper neighbour
        ' to push.
        If SliderValidation = True Then
            If trbCurveFan8.Value < trbCurveFan7.Value Then
                trbCurveFan7.Value = trbCurveFan8.Value
            End If
        End If

        ' Points 9 to 11 take the same value as 8, matching the flat top that the Apply methods
        ' build.
        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed8 = trbCurveFan8.Value
            QuietCurveFanSpeed9 = trbCurveFan8.Value
            QuietCurveFanSpeed10 = trbCurveFan8.Value
            QuietCurveFanSpeed11 = trbCurveFan8.Value
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed8 = trbCurveFan8.Value
            BalanceCurveFanSpeed9 = trbCurveFan8.Value
            BalanceCurveFanSpeed10 = trbCurveFan8.Value
            BalanceCurveFanSpeed11 = trbCurveFan8.Value
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed8 = trbCurveFan8.Value
            PerformanceCurveFanSpeed9 = trbCurveFan8.Value
            PerformanceCurveFanSpeed10 = trbCurveFan8.Value
            PerformanceCurveFanSpeed11 = trbCurveFan8.Value
        End If

        ' For example, a slider value of 45 is shown as 4500.
        tbCurveFan8.Text = trbCurveFan8.Value * 100
    End Sub

    Private Sub tbCurveFan4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan4.KeyPress
        ' Only keys that Char.IsNumber accepts, plus control keys such as Backspace, reach the
        ' text box. Setting Handled to True discards everything else, including minus signs and
        ' decimal points. Text assigned by code does not pass through this filter.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveFan4_TextChanged(sender As Object, e As EventArgs) Handles tbCurveFan4.TextChanged

    End Sub

    Private Sub tbCurveFan5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan5.KeyPress
        ' Same numeric-only key filter as tbCurveFan4.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveFan5_TextChanged(sender As Object, e As EventArgs) Handles tbCurveFan5.TextChanged

    End Sub

    Private Sub tbCurveFan6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan6.KeyPress
        ' Same numeric-only key filter as tbCurveFan4.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveFan6_TextChanged(sender As Object, e As EventArgs) Handles tbCurveFan6.TextChanged

    End Sub

    Private Sub tbCurveFan7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan7.KeyPress
        ' Same numeric-only key filter as tbCurveFan4.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveFan7_TextChanged(sender As Object, e As EventArgs) Handles tbCurveFan7.TextChanged

    End Sub
End Class
