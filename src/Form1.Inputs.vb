' Handles the form's input events for the fan-curve editor: numeric boxes for curve fan speeds and
' CPU temperature points, the profile buttons, the settings panel toggle, and the start-at-boot,
' turbo and fan-lock controls. Numeric boxes filter keystrokes in KeyPress and strip non-digits
' again in TextChanged. Fan boxes then sync their trackbar at once, while temperature boxes are
' checked only on Leave. Checked values go into the Quiet, Balance or Performance variable set
' named by the shared SelectedButton string, so that string must hold one of those names for an
' edit to be stored. Temperature points are kept rising from point 4 to point 8, and point 8 also
' fills points 9 to 11.
Imports System
Imports System.Net.Mail
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Text.Encoding
Imports Microsoft.VisualBasic.Logging
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting Handled swallows any key that is neither a numeric character nor a control key such
    ''' as Backspace. Pasting bypasses KeyPress, which is why the TextChanged handlers strip the
    ''' text again.
    ''' </summary>
    Private Sub tbCurveFan8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan8.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveFan8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCurveFan8.TextChanged
    End Sub

    Private Sub tbCurveFan9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan9.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveFan9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' \d matches only decimal digits, while Char.IsNumber in KeyPress also lets other numeric
        ' characters such as superscripts through, so this replacement drops those along with
        ' anything pasted. Assigning Text raises TextChanged again, and that nested pass finds
        ' nothing left to strip.
        Dim r As New Regex("[^\d]")
        tbCurveFan9.Text = r.Replace(tbCurveFan9.Text, "")
        ' An emptied box becomes "0" so the trackbar assignment below always gets a number. For
        ' example, deleting the last digit leaves "0" and moves the slider to 0.
        If tbCurveFan9.Text = "" Then
            tbCurveFan9.Text = "0"
        End If
        ' The string converts to an integer implicitly. TrackBar.Value throws
        ' ArgumentOutOfRangeException outside Minimum..Maximum, so a larger entry is pulled down to
        ' the trackbar's maximum first.
        If Val(tbCurveFan9.Text) > trbCurveFan9.Maximum Then
            tbCurveFan9.Text = trbCurveFan9.Maximum
        End If
        ' Text is converted to Integer here, and by now it holds only digits no greater than
        ' Maximum. For example, typing 250 with a Maximum of 100 leaves "100" in the box and sets
        ' Value to 100.
        trbCurveFan9.Value = tbCurveFan9.Text

        ' The edit lands only in the variable set of the profile named by SelectedButton. Any
        ' other value leaves all three sets unchanged, even though the box and the slider have
        ' already moved.
        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed9 = tbCurveFan9.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed9 = tbCurveFan9.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed9 = tbCurveFan9.Text
        End If
    End Sub

    Private Sub tbCurveFan10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan10.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same steps as tbCurveFan9_TextChanged for point 10: strip, default to 0, clamp to
    ''' trbCurveFan10.Maximum, move the slider, then store the value in the active profile.
    ''' </summary>
    Private Sub tbCurveFan10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim r As New Regex("[^\d]")
        tbCurveFan10.Text = r.Replace(tbCurveFan10.Text, "")
        If tbCurveFan10.Text = "" Then
            tbCurveFan10.Text = "0"
        End If
        If Val(tbCurveFan10.Text) > trbCurveFan10.Maximum Then
            tbCurveFan10.Text = trbCurveFan10.Maximum
        End If
        trbCurveFan10.Value = tbCurveFan10.Text

        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed10 = tbCurveFan10.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed10 = tbCurveFan10.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed10 = tbCurveFan10.Text
        End If
    End Sub

    Private Sub tbCurveFan11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveFan11.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same steps as tbCurveFan9_TextChanged for point 11, clamped to trbCurveFan11.Maximum.
    ''' </summary>
    Private Sub tbCurveFan11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim r As New Regex("[^\d]")
        tbCurveFan11.Text = r.Replace(tbCurveFan11.Text, "")
        If tbCurveFan11.Text = "" Then
            tbCurveFan11.Text = "0"
        End If
        If Val(tbCurveFan11.Text) > trbCurveFan11.Maximum Then
            tbCurveFan11.Text = trbCurveFan11.Maximum
        End If
        trbCurveFan11.Value = tbCurveFan11.Text

        If SelectedButton = "Quiet" Then
            QuietCurveFanSpeed11 = tbCurveFan11.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveFanSpeed11 = tbCurveFan11.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveFanSpeed11 = tbCurveFan11.Text
        End If
    End Sub

    Private Sub tbCurveTemp4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveTemp4.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only non-digits are stripped here. Ordering against the neighbouring points waits for Leave,
    ''' so partial entries such as "6" on the way to "65" are not corrected while the user is still
    ''' typing.
    ''' </summary>
    Private Sub tbCurveTemp4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCurveTemp4.TextChanged
        Dim r As New Regex("[^\d]")
        tbCurveTemp4.Text = r.Replace(tbCurveTemp4.Text, "")
    End Sub

    Private Sub tbCurveTemp4_Leave(sender As Object, e As EventArgs) Handles tbCurveTemp4.Leave
        ' Point 4 has no lower neighbour, so it is only kept below point 5. Val of an empty box is
        ' 0. Example: with point 4 at 60 and point 5 at 55, 60 >= 55 holds, so point 4 becomes 54.
        If Val(tbCurveTemp4.Text) >= Val(tbCurveTemp5.Text) Or tbCurveTemp4.Text = "" Then

            ' The subtraction converts point 5's text to a number. When point 5 is 0, the result
            ' would be negative, so point 4 becomes 0 and equals point 5 rather than sitting below
            ' it.
            If tbCurveTemp5.Text - 1 < 0 Then
                tbCurveTemp4.Text = 0
            Else
                tbCurveTemp4.Text = tbCurveTemp5.Text - 1
            End If

        End If

        ' The value stored for the active profile is the one left after the correction above.
        If SelectedButton = "Quiet" Then
            QuietCurveCPUTempSpeed4 = tbCurveTemp4.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveCPUTempSpeed4 = tbCurveTemp4.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveCPUTempSpeed4 = tbCurveTemp4.Text
        End If

    End Sub

    Private Sub tbCurveTemp5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveTemp5.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    Private Sub tbCurveTemp5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCurveTemp5.TextChanged
        Dim r As New Regex("[^\d]")
        tbCurveTemp5.Text = r.Replace(tbCurveTemp5.Text, "")
    End Sub

    Private Sub tbCurveTemp5_Leave(sender As Object, e As EventArgs) Handles tbCurveTemp5.Leave
        ' A middle point is reset whenever it is not strictly between its neighbours, and it is
        ' always pulled to one below the upper neighbour. Example: with point 4 at 50, point 5 at
        ' 45 and point 6 at 70, 45 <= 50 holds, so point 5 becomes 69, not 51.
        If Val(tbCurveTemp5.Text) >= Val(tbCurveTemp6.Text) Or tbCurveTemp5.Text = "" Or Val(tbCurveTemp5.Text) <= Val(tbCurveTemp4.Text) Then

            If tbCurveTemp6.Text - 1 < 0 Then
                tbCurveTemp5.Text = 0
            Else
                tbCurveTemp5.Text = tbCurveTemp6.Text - 1
            End If

        End If

        If SelectedButton = "Quiet" Then
            QuietCurveCPUTempSpeed5 = tbCurveTemp5.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveCPUTempSpeed5 = tbCurveTemp5.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveCPUTempSpeed5 = tbCurveTemp5.Text
        End If

    End Sub

    Private Sub tbCurveTemp6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveTemp6.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveTemp6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCurveTemp6.TextChanged
        Dim r As New Regex("[^\d]")
        tbCurveTemp6.Text = r.Replace(tbCurveTemp6.Text, "")
    End Sub

    Private Sub tbCurveTemp6_Leave(sender As Object, e As EventArgs) Handles tbCurveTemp6.Leave
        ' Each Leave checks only this box against the current values of its neighbours. The
        ' neighbours themselves are re-checked only when their own boxes lose focus.
        If Val(tbCurveTemp6.Text) >= Val(tbCurveTemp7.Text) Or tbCurveTemp6.Text = "" Or Val(tbCurveTemp6.Text) <= Val(tbCurveTemp5.Text) Then

            If tbCurveTemp7.Text - 1 < 0 Then
                tbCurveTemp6.Text = 0
            Else
                tbCurveTemp6.Text = tbCurveTemp7.Text - 1
            End If

        End If

        If SelectedButton = "Quiet" Then
            QuietCurveCPUTempSpeed6 = tbCurveTemp6.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveCPUTempSpeed6 = tbCurveTemp6.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveCPUTempSpeed6 = tbCurveTemp6.Text
        End If

    End Sub

    Private Sub tbCurveTemp7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveTemp7.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveTemp7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCurveTemp7.TextChanged
        Dim r As New Regex("[^\d]")
        tbCurveTemp7.Text = r.Replace(tbCurveTemp7.Text, "")
    End Sub

    Private Sub tbCurveTemp7_Leave(sender As Object, e As EventArgs) Handles tbCurveTemp7.Leave
        ' Point 7 follows the same rule, bounded by points 6 and 8 and reset to one below point 8.
        If Val(tbCurveTemp7.Text) >= Val(tbCurveTemp8.Text) Or tbCurveTemp7.Text = "" Or Val(tbCurveTemp7.Text) <= Val(tbCurveTemp6.Text) Then

            If tbCurveTemp8.Text - 1 < 0 Then
                tbCurveTemp7.Text = 0
            Else
                tbCurveTemp7.Text = tbCurveTemp8.Text - 1
            End If

        End If

        If SelectedButton = "Quiet" Then
            QuietCurveCPUTempSpeed7 = tbCurveTemp7.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveCPUTempSpeed7 = tbCurveTemp7.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveCPUTempSpeed7 = tbCurveTemp7.Text
        End If

    End Sub

    Private Sub tbCurveTemp8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCurveTemp8.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbCurveTemp8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCurveTemp8.TextChanged
        Dim r As New Regex("[^\d]")
        tbCurveTemp8.Text = r.Replace(tbCurveTemp8.Text, "")
    End Sub


    Private Sub tbCurveTemp8_Leave(sender As Object, e As EventArgs) Handles tbCurveTemp8.Leave
        ' Point 8 has no upper neighbour, so an out-of-order or empty value goes one above point
        ' 7. The + converts point 7's text to a number, so "70" gives 71.
        If Val(tbCurveTemp8.Text) <= Val(tbCurveTemp7.Text) Or tbCurveTemp8.Text = "" Then
            tbCurveTemp8.Text = tbCurveTemp7.Text + 1
        End If

        ' Points 9 to 11 of the active profile receive point 8's temperature, so the last four
        ' stored points share one temperature.
        If SelectedButton = "Quiet" Then
            QuietCurveCPUTempSpeed8 = tbCurveTemp8.Text
            QuietCurveCPUTempSpeed9 = tbCurveTemp8.Text
            QuietCurveCPUTempSpeed10 = tbCurveTemp8.Text
            QuietCurveCPUTempSpeed11 = tbCurveTemp8.Text
        ElseIf SelectedButton = "Balance" Then
            BalanceCurveCPUTempSpeed8 = tbCurveTemp8.Text
            BalanceCurveCPUTempSpeed9 = tbCurveTemp8.Text
            BalanceCurveCPUTempSpeed10 = tbCurveTemp8.Text
            BalanceCurveCPUTempSpeed11 = tbCurveTemp8.Text
        ElseIf SelectedButton = "Performance" Then
            PerformanceCurveCPUTempSpeed8 = tbCurveTemp8.Text
            PerformanceCurveCPUTempSpeed9 = tbCurveTemp8.Text
            PerformanceCurveCPUTempSpeed10 = tbCurveTemp8.Text
            PerformanceCurveCPUTempSpeed11 = tbCurveTemp8.Text
        End If
    End Sub
    ''' <summary>
    ''' Choosing a profile closes the settings panel and returns the settings button to Silver.
    ''' btnSettings_Click reads that colour as the panel's open or closed state.
    ''' </summary>
    Private Sub btnQuiet_Click(sender As Object, e As EventArgs) Handles btnQuiet.Click
        pnlSettings.Visible = False
        btnSettings.BackColor = Color.Silver

        QuietUIAndVariables()

        ' A DodgerBlue hover marks the chosen profile. The other buttons go back to the light blue
        ' 155, 205, 255.
        btnQuiet.FlatAppearance.MouseOverBackColor = Color.DodgerBlue
        btnBalance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnPerformance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnSaveLoad.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)

        ApplyQuietModeAndCurve()
    End Sub

    ''' <summary>
    ''' Same sequence as btnQuiet_Click, using the Balance routines.
    ''' </summary>
    Private Sub btnBalance_Click(sender As Object, e As EventArgs) Handles btnBalance.Click
        pnlSettings.Visible = False
        btnSettings.BackColor = Color.Silver

        BalanceUIAndVariables()

        btnBalance.FlatAppearance.MouseOverBackColor = Color.DodgerBlue
        btnQuiet.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnPerformance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnSaveLoad.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)

        ApplyBalanceModeAndCurve()
    End Sub

    ''' <summary>
    ''' Same sequence as btnQuiet_Click, using the Performance routines.
    ''' </summary>
    Private Sub btnPerformance_Click(sender As Object, e As EventArgs) Handles btnPerformance.Click
        pnlSettings.Visible = False
        btnSettings.BackColor = Color.Silver

        PerformanceUIAndVariables()

        btnPerformance.FlatAppearance.MouseOverBackColor = Color.DodgerBlue
        btnQuiet.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnBalance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnSaveLoad.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)

        ApplyPerformanceModeAndCurve()
    End Sub

    ''' <summary>
    ''' UseShellExecute hands the link to the shell, so the system's default handler opens it. The
    ''' click does not wait for it.
    ''' </summary>
    Private Sub btnDonate_Click(sender As Object, e As EventArgs) Handles btnDonate.Click
        Dim myURL As String = "https://www.paypal.com/donate/?hosted_button_id=DONATE_BUTTON_ID"
        Dim sInfo As New ProcessStartInfo(myURL)
        sInfo.UseShellExecute = True
        Process.Start(sInfo)
    End Sub

    ''' <summary>
    ''' Saving moves the hover highlight to the save/load button. Unlike the profile clicks, it
    ''' leaves the settings panel and the settings button as they are.
    ''' </summary>
    Private Sub btnSaveLoad_Click(sender As Object, e As EventArgs) Handles btnSaveLoad.Click

        SaveSettings()

        btnSaveLoad.FlatAppearance.MouseOverBackColor = Color.DodgerBlue
        btnQuiet.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnBalance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
        btnPerformance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
    End Sub

    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click

        ' The settings button's BackColor serves as the toggle state, and green 62, 221, 141 means
        ' the panel is open. The colour is both set and compared with FromArgb, which matters
        ' because Color equality also tells named colours apart from ARGB ones.
        If btnSettings.BackColor = Color.FromArgb(62, 221, 141) Then
            btnSettings.BackColor = Color.Silver
            ' 0 and 1 convert implicitly to False and True.
            pnlSettings.Visible = 0
            btnSaveLoad.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            ' On closing, a profile button whose BackColor is DodgerBlue keeps its hover colour.
            ' The others go back to light blue.
            If btnQuiet.BackColor <> Color.DodgerBlue Then
                btnQuiet.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            End If
            If btnBalance.BackColor <> Color.DodgerBlue Then
                btnBalance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            End If
            If btnPerformance.BackColor <> Color.DodgerBlue Then
                btnPerformance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            End If
        Else
            ' Opening the panel drops every hover highlight. BringToFront keeps the panel above
            ' its sibling controls while it is shown.
            btnQuiet.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            btnBalance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            btnPerformance.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            btnSaveLoad.FlatAppearance.MouseOverBackColor = Color.FromArgb(155, 205, 255)
            btnSettings.BackColor = Color.FromArgb(62, 221, 141)
            pnlSettings.BringToFront()
            pnlSettings.Visible = 1
        End If
    End Sub

    Private Sub btnDonate2_Click(sender As Object, e As EventArgs) Handles btnDonate2.Click
        Dim myURL As String = "https://www.paypal.com/donate/?hosted_button_id=DONATE_BUTTON_ID"
        Dim sInfo As New ProcessStartInfo(myURL)
        sInfo.UseShellExecute = True
        Process.Start(sInfo)
    End Sub

    ''' <summary>
    ''' Opens the update page through the shell, the same way the donate buttons open theirs.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim myURL As String = "https://updates.example"
        Dim sInfo As New ProcessStartInfo(myURL)
        sInfo.UseShellExecute = True
        Process.Start(sInfo)
    End Sub

    Private Sub btnUpdate2_Click(sender As Object, e As EventArgs) Handles btnUpdate2.Click
        Dim myURL As String = "https://updates.example"
        Dim sInfo As New ProcessStartInfo(myURL)
        sInfo.UseShellExecute = True
        Process.Start(sInfo)
    End Sub

    ''' <summary>
    ''' TaskInitial makes the handler skip one change. While it is True, no PowerShell script runs
    ''' and the flag is only cleared, so the following change acts normally.
    ''' </summary>
    Private Sub cbLaunchBoot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLaunchBoot.CheckedChanged
        If TaskInitial = False And cbLaunchBoot.Checked = True Then

            ' Checking the box runs PowerShell with TaskRegArguments in a hidden window from the
            ' application folder. WaitForExit blocks the UI thread until PowerShell ends.
            Dim proc As New Diagnostics.Process
            With proc
                .StartInfo.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
                .StartInfo.FileName = "powershell"
                .StartInfo.Arguments = TaskRegArguments
                .StartInfo.CreateNoWindow = True
                .StartInfo.UseShellExecute = False
                .StartInfo.RedirectStandardOutput = False
                .Start()
                .WaitForExit()
            End With

        ElseIf TaskInitial = False And cbLaunchBoot.Checked = False Then

            ' Unchecking the box runs TaskUnRegArguments in the same way.
            Dim proc As New Diagnostics.Process
            With proc
                .StartInfo.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
                .StartInfo.FileName = "powershell"
                .StartInfo.Arguments = TaskUnRegArguments
                .StartInfo.CreateNoWindow = True
                .StartInfo.UseShellExecute = False
                .StartInfo.RedirectStandardOutput = False
                .Start()
                .WaitForExit()
            End With
        Else
            TaskInitial = False
        End If


    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click

    End Sub

    ''' <summary>
    ''' The hysteresis label and box are editable only while cbBruteCurve is checked.
    ''' </summary>
    Private Sub cbBruteCurve_CheckedChanged(sender As Object, e As EventArgs) Handles cbBruteCurve.CheckedChanged
        If cbBruteCurve.Checked = False Then
            lblHysteresis.Enabled = False
            tbHysteresis.Enabled = False
        Else
            lblHysteresis.Enabled = True
            tbHysteresis.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Every Panel returned by GetChildControlsRecursive turns Silver, every Label gets black text,
    ''' and the form background becomes light grey 222, 222, 222.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For Each pnl In Me.GetChildControlsRecursive(Of Panel)()
            pnl.BackColor = Color.Silver
        Next

        For Each lbl In Me.GetChildControlsRecursive(Of Label)()
            lbl.ForeColor = Color.Black
        Next

        Me.BackColor = Color.FromArgb(222, 222, 222)
    End Sub

    ''' <summary>
    ''' Turning turbo on removes the fan lock before calling TurboModeOn. Only the trackbars and
    ''' temperature boxes for points 4 to 8 are disabled; the fan speed text boxes and points 9 to
    ''' 11 stay as they are.
    ''' </summary>
    Private Sub chkbtnTurbo_CheckedChanged(sender As Object, e As EventArgs) Handles chkbtnTurbo.CheckedChanged
        If chkbtnTurbo.Checked = True Then
            chkbtnTurbo.BackColor = Color.Orange
            chkbtnTurbo.Text = "Activated"

            RemoveFanLock()
            TurboModeOn()

            trbCurveFan4.Enabled = False
            trbCurveFan5.Enabled = False
            trbCurveFan6.Enabled = False
            trbCurveFan7.Enabled = False
            trbCurveFan8.Enabled = False

            tbCurveTemp4.Enabled = False
            tbCurveTemp5.Enabled = False
            tbCurveTemp6.Enabled = False
            tbCurveTemp7.Enabled = False
            tbCurveTemp8.Enabled = False

        Else
            chkbtnTurbo.BackColor = Color.DodgerBlue
            chkbtnTurbo.Text = "Activate"
            ' Turning turbo off calls TurboModeOff, then RemoveFanLock, and also clears
            ' FanLockedState here before enabling points 4 to 8 again.
            TurboModeOff()
            RemoveFanLock()
            FanLockedState = False

            trbCurveFan4.Enabled = True
            trbCurveFan5.Enabled = True
            trbCurveFan6.Enabled = True
            trbCurveFan7.Enabled = True
            trbCurveFan8.Enabled = True

            tbCurveTemp4.Enabled = True
            tbCurveTemp5.Enabled = True
            tbCurveTemp6.Enabled = True
            tbCurveTemp7.Enabled = True
            tbCurveTemp8.Enabled = True

        End If
    End Sub

    Private Sub tbHysteresis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbHysteresis.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbHysteresis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbHysteresis.TextChanged
        Dim r As New Regex("[^\d]")
        tbHysteresis.Text = r.Replace(tbHysteresis.Text, "")
    End Sub


    ''' <summary>
    ''' Runs on Leave rather than TextChanged, so the user can clear the box and type freely before
    ''' the value is clamped.
    ''' </summary>
    Private Sub tbHysteresis_Leave(sender As Object, e As EventArgs) Handles tbHysteresis.Leave
        ' The hysteresis is capped at 9 before it becomes BruteCurveCountdown. An empty box
        ' becomes 0.
        If Val(tbHysteresis.Text) > 9 Then
            tbHysteresis.Text = "9"
        ElseIf Val(tbHysteresis.Text) < 0 Or tbHysteresis.Text = "" Then
            tbHysteresis.Text = 0
        End If

        ' BruteCurveCountdown receives the text converted to a number. For example, an entry of
        ' "15" becomes "9" and then 9.
        BruteCurveCountdown = tbHysteresis.Text
    End Sub


    ''' <summary>
    ''' Button2 only calls GetMaxRatedFanSpeed.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        GetMaxRatedFanSpeed()
    End Sub

    ''' <summary>
    ''' Both fan-lock buttons forward straight to EngageFanLock or RemoveFanLock. RemoveFanLock also
    ''' runs whenever turbo is toggled.
    ''' </summary>
    Private Sub btnEngageFanLock_Click(sender As Object, e As EventArgs) Handles btnEngageFanLock.Click
        EngageFanLock()
    End Sub
    Private Sub btnDisengageFanLock_Click(sender As Object, e As EventArgs) Handles btnDisengageFanLock.Click
        RemoveFanLock()
    End Sub

    Private Sub tbAcceleration_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbAcceleration.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbAcceleration_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAcceleration.TextChanged
        Dim r As New Regex("[^\d]")
        tbAcceleration.Text = r.Replace(tbAcceleration.Text, "")
    End Sub


    Private Sub tbAcceleration_Leave(sender As Object, e As EventArgs) Handles tbAcceleration.Leave
        ' Acceleration is kept between 1 and 7, so an entry of 0, or an empty box, becomes 1.
        If Val(tbAcceleration.Text) > 7 Then
            tbAcceleration.Text = "7"
        ElseIf Val(tbAcceleration.Text) < 1 Then
            tbAcceleration.Text = 1
        End If

        ' CurveFanAccelerationChoice gets the clamped value. For example, "12" is stored as 7.
        CurveFanAccelerationChoice = tbAcceleration.Text
    End Sub

End Class
