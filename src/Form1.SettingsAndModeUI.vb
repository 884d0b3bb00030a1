' Reads the saved settings text into form controls and per-mode fan curve fields, and loads one
' mode's curve into the shared sliders, text boxes and active curve fields. LoadSettings reads
' INIPath once into INIContents and finds each value by locating its key and taking a fixed number
' of characters after it. When the schema marker is missing or a curve is not ascending, it
' rebuilds the file through RecreateSettingsFile and a nested LoadSettings. QuietUIAndVariables
' and BalanceUIAndVariables read the Quiet or Balance fields that LoadSettings fills, so
' LoadSettings must run first. Both write the same trbCurveFan, tbCurveFan, tbCurveTemp,
' CurveFanSpeed and CurveCPUTempSpeed members, so whichever runs last decides the active curve.
Option Explicit On
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Parses the settings file into checkboxes, text boxes and the Quiet, Balance and Performance
    ''' curve fields, validating each curve and logging the outcome to LogPath.
    ''' </summary>
    Sub LoadSettings()
        ' The whole file is held in INIContents, and every later lookup searches this string
        ' rather than the file.
        INIContents = File.ReadAllText(INIPath)

        ' INISchema acts as a marker. A file lacking it is deleted, rebuilt by
        ' RecreateSettingsFile and parsed again by a nested LoadSettings. That nested call
        ' reassigns INIContents, so the lookups below in this call read the rebuilt text.
        If INIContents.Contains(INISchema) = False Then
            My.Computer.FileSystem.DeleteFile(INIPath)
            ' The message box blocks until the user presses OK, and only then is the file
            ' recreated.
            MsgBox("Your saved settings have been reset as a precaution due to application update changes.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "LegionFanControl - Settings Reset")
            RecreateSettingsFile()
            LoadSettings()
        End If

        ' Only an explicit 0 unchecks the box. Any other value, or a missing key, leaves
        ' cbPowerPlan as it was.
        If INIContents.Contains("EnforcePowerPlans=0") = True Then
            cbPowerPlan.Checked = False
        End If

        ' Only an explicit 1 checks the box. Otherwise cbStartMinimised keeps its current state.
        If INIContents.Contains("StartMinimised=1") = True Then
            cbStartMinimised.Checked = True
        End If

        ' Each value is read by finding its key, moving past the key's length and taking a fixed
        ' width. Here the width is one character, so Acceleration=3 yields "3", and a two-digit
        ' value would keep only its first digit.
        tbAcceleration.Text = INIContents.Substring(INIContents.IndexOf("Acceleration=") + "Acceleration=".Length, 1)
        ' The acceleration choice is the same one-character text just placed in the box.
        CurveFanAccelerationChoice = tbAcceleration.Text
        tbHysteresis.Text = INIContents.Substring(INIContents.IndexOf("Hysteresis=") + "Hysteresis=".Length, 1)

        ' This key is optional; without it, WMI_MaxSupportedFanSpeed keeps whatever value it
        ' already had. Four characters are taken, so FanCurveLimit=4400 gives "4400".
        If INIContents.Contains("FanCurveLimit=") Then
            WMI_MaxSupportedFanSpeed = INIContents.Substring(INIContents.IndexOf("FanCurveLimit=") + "FanCurveLimit=".Length, 4)
        End If

        ' Curve values take exactly two characters after the key. Fan speeds are stored in
        ' hundreds of RPM: QuietCurveFanSpeed4=22 gives "22", which the mode methods display as
        ' 2200.
        QuietCurveFanSpeed4 = INIContents.Substring(INIContents.IndexOf("QuietCurveFanSpeed4=") + "QuietCurveFanSpeed4=".Length, 2)
        QuietCurveFanSpeed5 = INIContents.Substring(INIContents.IndexOf("QuietCurveFanSpeed5=") + "QuietCurveFanSpeed5=".Length, 2)
        QuietCurveFanSpeed6 = INIContents.Substring(INIContents.IndexOf("QuietCurveFanSpeed6=") + "QuietCurveFanSpeed6=".Length, 2)
        QuietCurveFanSpeed7 = INIContents.Substring(INIContents.IndexOf("QuietCurveFanSpeed7=") + "QuietCurveFanSpeed7=".Length, 2)
        QuietCurveFanSpeed8 = INIContents.Substring(INIContents.IndexOf("QuietCurveFanSpeed8=") + "QuietCurveFanSpeed8=".Length, 2)
        QuietCurveCPUTempSpeed4 = INIContents.Substring(INIContents.IndexOf("QuietCurveCPUTempSpeed4=") + "QuietCurveCPUTempSpeed4=".Length, 2)
        QuietCurveCPUTempSpeed5 = INIContents.Substring(INIContents.IndexOf("QuietCurveCPUTempSpeed5=") + "QuietCurveCPUTempSpeed5=".Length, 2)
        QuietCurveCPUTempSpeed6 = INIContents.Substring(INIContents.IndexOf("QuietCurveCPUTempSpeed6=") + "QuietCurveCPUTempSpeed6=".Length, 2)
        QuietCurveCPUTempSpeed7 = INIContents.Substring(INIContents.IndexOf("QuietCurveCPUTempSpeed7=") + "QuietCurveCPUTempSpeed7=".Length, 2)
        QuietCurveCPUTempSpeed8 = INIContents.Substring(INIContents.IndexOf("QuietCurveCPUTempSpeed8=") + "QuietCurveCPUTempSpeed8=".Length, 2)

        'Fallback to control max if exceeded
        If Convert.ToInt32(QuietCurveFanSpeed8) > trbCurveFan8.Maximum Then
            ' The field receives the slider's numeric Maximum in place of the two-character text.
            ' The checks below convert either form with Convert.ToInt32.
            QuietCurveFanSpeed8 = trbCurveFan8.Maximum
        End If
        If Convert.ToInt32(QuietCurveFanSpeed7) > trbCurveFan7.Maximum Then
            QuietCurveFanSpeed7 = trbCurveFan7.Maximum
        End If
        If Convert.ToInt32(QuietCurveFanSpeed6) > trbCurveFan6.Maximum Then
            QuietCurveFanSpeed6 = trbCurveFan6.Maximum
        End If
        If Convert.ToInt32(QuietCurveFanSpeed5) > trbCurveFan5.Maximum Then
            QuietCurveFanSpeed5 = trbCurveFan5.Maximum
        End If
        If Convert.ToInt32(QuietCurveFanSpeed4) > trbCurveFan4.Maximum Then
            QuietCurveFanSpeed4 = trbCurveFan4.Maximum
        End If

        ' A curve must not decrease from point 4 to point 8, though equal neighbours pass:
        ' 20,22,22,30,45 passes, while 20,25,22,30,45 fails on 5 > 6. For Quiet the clamping above
        ' runs first, so a clamp can trip this check: point 8 at 50 clamped to a Maximum of 45,
        ' with point 7 at 47, fails on 47 > 45.
        If (Convert.ToInt32(QuietCurveFanSpeed4) > Convert.ToInt32(QuietCurveFanSpeed5)) Or (Convert.ToInt32(QuietCurveFanSpeed5) > Convert.ToInt32(QuietCurveFanSpeed6)) Or (Convert.ToInt32(QuietCurveFanSpeed6) > Convert.ToInt32(QuietCurveFanSpeed7)) Or (Convert.ToInt32(QuietCurveFanSpeed7) > Convert.ToInt32(QuietCurveFanSpeed8)) Then
            ' The log is opened for appending and closed right after its single line, so the
            ' message is written out before RecreateSettingsFile replaces the settings file.
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Invalid Fan Speed in Quiet Fan Curve in config.ini...recreating default config.ini")
            FileLog.Close()
            RecreateSettingsFile()
            ' The nested call reparses the rebuilt file from the top. When it returns, this call
            ' carries on and reads the remaining keys from the updated INIContents.
            LoadSettings()
        End If

        ' Temperature points follow the same non-decreasing rule from point 4 to point 8, in °C as
        ' read from the file.
        If (Convert.ToInt32(QuietCurveCPUTempSpeed4) > Convert.ToInt32(QuietCurveCPUTempSpeed5)) Or (Convert.ToInt32(QuietCurveCPUTempSpeed5) > Convert.ToInt32(QuietCurveCPUTempSpeed6)) Or (Convert.ToInt32(QuietCurveCPUTempSpeed6) > Convert.ToInt32(QuietCurveCPUTempSpeed7)) Or (Convert.ToInt32(QuietCurveCPUTempSpeed7) > Convert.ToInt32(QuietCurveCPUTempSpeed8)) Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Invalid Temperature Point in Quiet Fan Curve in config.ini...recreating default config.ini")
            FileLog.Close()
            RecreateSettingsFile()
            LoadSettings()
        End If

        ' Balance keys use the same two-character reads as Quiet.
        BalanceCurveFanSpeed4 = INIContents.Substring(INIContents.IndexOf("BalanceCurveFanSpeed4=") + "BalanceCurveFanSpeed4=".Length, 2)
        BalanceCurveFanSpeed5 = INIContents.Substring(INIContents.IndexOf("BalanceCurveFanSpeed5=") + "BalanceCurveFanSpeed5=".Length, 2)
        BalanceCurveFanSpeed6 = INIContents.Substring(INIContents.IndexOf("BalanceCurveFanSpeed6=") + "BalanceCurveFanSpeed6=".Length, 2)
        BalanceCurveFanSpeed7 = INIContents.Substring(INIContents.IndexOf("BalanceCurveFanSpeed7=") + "BalanceCurveFanSpeed7=".Length, 2)
        BalanceCurveFanSpeed8 = INIContents.Substring(INIContents.IndexOf("BalanceCurveFanSpeed8=") + "BalanceCurveFanSpeed8=".Length, 2)
        BalanceCurveCPUTempSpeed4 = INIContents.Substring(INIContents.IndexOf("BalanceCurveCPUTempSpeed4=") + "BalanceCurveCPUTempSpeed4=".Length, 2)
        BalanceCurveCPUTempSpeed5 = INIContents.Substring(INIContents.IndexOf("BalanceCurveCPUTempSpeed5=") + "BalanceCurveCPUTempSpeed5=".Length, 2)
        BalanceCurveCPUTempSpeed6 = INIContents.Substring(INIContents.IndexOf("BalanceCurveCPUTempSpeed6=") + "BalanceCurveCPUTempSpeed6=".Length, 2)
        BalanceCurveCPUTempSpeed7 = INIContents.Substring(INIContents.IndexOf("BalanceCurveCPUTempSpeed7=") + "BalanceCurveCPUTempSpeed7=".Length, 2)
        BalanceCurveCPUTempSpeed8 = INIContents.Substring(INIContents.IndexOf("BalanceCurveCPUTempSpeed8=") + "BalanceCurveCPUTempSpeed8=".Length, 2)

        ' Unlike Quiet, Balance checks the order of the raw file values and clamps to the slider
        ' maximums only afterwards. A clamp here therefore cannot trigger a rebuild.
        If (Convert.ToInt32(BalanceCurveFanSpeed4) > Convert.ToInt32(BalanceCurveFanSpeed5)) Or (Convert.ToInt32(BalanceCurveFanSpeed5) > Convert.ToInt32(BalanceCurveFanSpeed6)) Or (Convert.ToInt32(BalanceCurveFanSpeed6) > Convert.ToInt32(BalanceCurveFanSpeed7)) Or (Convert.ToInt32(BalanceCurveFanSpeed7) > Convert.ToInt32(BalanceCurveFanSpeed8)) Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Invalid Fan Speed in Balance Fan Curve in config.ini...recreating default config.ini")
            FileLog.Close()
            RecreateSettingsFile()
            LoadSettings()
        End If

        If ((Convert.ToInt32(BalanceCurveCPUTempSpeed4) > Convert.ToInt32(BalanceCurveCPUTempSpeed5)) Or (Convert.ToInt32(BalanceCurveCPUTempSpeed5) > Convert.ToInt32(BalanceCurveCPUTempSpeed6)) Or (Convert.ToInt32(BalanceCurveCPUTempSpeed6) > Convert.ToInt32(BalanceCurveCPUTempSpeed7)) Or (Convert.ToInt32(BalanceCurveCPUTempSpeed7) > Convert.ToInt32(BalanceCurveCPUTempSpeed8))) Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Invalid Temperature Point in Balance Fan Curve in config.ini...recreating default config.ini")
            FileLog.Close()
            RecreateSettingsFile()
            LoadSettings()
        End If

        'Fallback to control max if exceeded
        If Convert.ToInt32(BalanceCurveFanSpeed4) > trbCurveFan4.Maximum Then
            BalanceCurveFanSpeed4 = trbCurveFan4.Maximum
        End If
        If Convert.ToInt32(BalanceCurveFanSpeed5) > trbCurveFan5.Maximum Then
            BalanceCurveFanSpeed5 = trbCurveFan5.Maximum
        End If
        If Convert.ToInt32(BalanceCurveFanSpeed6) > trbCurveFan6.Maximum Then
            BalanceCurveFanSpeed6 = trbCurveFan6.Maximum
        End If
        If Convert.ToInt32(BalanceCurveFanSpeed7) > trbCurveFan7.Maximum Then
            BalanceCurveFanSpeed7 = trbCurveFan7.Maximum
        End If
        If Convert.ToInt32(BalanceCurveFanSpeed8) > trbCurveFan8.Maximum Then
            BalanceCurveFanSpeed8 = trbCurveFan8.Maximum
        End If

        ' Performance follows the Balance order: read, check fan speeds, check temperatures, then
        ' clamp.
        PerformanceCurveFanSpeed4 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveFanSpeed4=") + "PerformanceCurveFanSpeed4=".Length, 2)
        PerformanceCurveFanSpeed5 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveFanSpeed5=") + "PerformanceCurveFanSpeed5=".Length, 2)
        PerformanceCurveFanSpeed6 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveFanSpeed6=") + "PerformanceCurveFanSpeed6=".Length, 2)
        PerformanceCurveFanSpeed7 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveFanSpeed7=") + "PerformanceCurveFanSpeed7=".Length, 2)
        PerformanceCurveFanSpeed8 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveFanSpeed8=") + "PerformanceCurveFanSpeed8=".Length, 2)
        PerformanceCurveCPUTempSpeed4 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveCPUTempSpeed4=") + "PerformanceCurveCPUTempSpeed4=".Length, 2)
        PerformanceCurveCPUTempSpeed5 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveCPUTempSpeed5=") + "PerformanceCurveCPUTempSpeed5=".Length, 2)
        PerformanceCurveCPUTempSpeed6 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveCPUTempSpeed6=") + "PerformanceCurveCPUTempSpeed6=".Length, 2)
        PerformanceCurveCPUTempSpeed7 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveCPUTempSpeed7=") + "PerformanceCurveCPUTempSpeed7=".Length, 2)
        PerformanceCurveCPUTempSpeed8 = INIContents.Substring(INIContents.IndexOf("PerformanceCurveCPUTempSpeed8=") + "PerformanceCurveCPUTempSpeed8=".Length, 2)


        If (Convert.ToInt32(PerformanceCurveFanSpeed4) > Convert.ToInt32(PerformanceCurveFanSpeed5)) Or (Convert.ToInt32(PerformanceCurveFanSpeed5) > Convert.ToInt32(PerformanceCurveFanSpeed6)) Or (Convert.ToInt32(PerformanceCurveFanSpeed6) > Convert.ToInt32(PerformanceCurveFanSpeed7)) Or (Convert.ToInt32(PerformanceCurveFanSpeed7) > Convert.ToInt32(PerformanceCurveFanSpeed8)) Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Invalid Fan Speed in Performance Fan Curve in config.ini...recreating default config.ini")
            FileLog.Close()
            RecreateSettingsFile()
            LoadSettings()
        End If

        If (Convert.ToInt32(PerformanceCurveCPUTempSpeed4) > Convert.ToInt32(PerformanceCurveCPUTempSpeed5)) Or (Convert.ToInt32(PerformanceCurveCPUTempSpeed5) > Convert.ToInt32(PerformanceCurveCPUTempSpeed6)) Or (Convert.ToInt32(PerformanceCurveCPUTempSpeed6) > Convert.ToInt32(PerformanceCurveCPUTempSpeed7)) Or (Convert.ToInt32(PerformanceCurveCPUTempSpeed7) > Convert.ToInt32(PerformanceCurveCPUTempSpeed8)) Then
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Invalid Temperature Point in Performance Fan Curve in config.ini...recreating default config.ini")
            FileLog.Close()
            RecreateSettingsFile()
            LoadSettings()
        End If

        ' Clamping here comes after both ordering checks, as it does for Balance.
        If Convert.ToInt32(PerformanceCurveFanSpeed4) > trbCurveFan4.Maximum Then
            PerformanceCurveFanSpeed4 = trbCurveFan4.Maximum
        End If

        If Convert.ToInt32(PerformanceCurveFanSpeed5) > trbCurveFan5.Maximum Then
            PerformanceCurveFanSpeed5 = trbCurveFan5.Maximum
        End If

        If Convert.ToInt32(PerformanceCurveFanSpeed6) > trbCurveFan6.Maximum Then
            PerformanceCurveFanSpeed6 = trbCurveFan6.Maximum
        End If

        If Convert.ToInt32(PerformanceCurveFanSpeed7) > trbCurveFan7.Maximum Then
            PerformanceCurveFanSpeed7 = trbCurveFan7.Maximum
        End If

        If Convert.ToInt32(PerformanceCurveFanSpeed8) > trbCurveFan8.Maximum Then
            PerformanceCurveFanSpeed8 = trbCurveFan8.Maximum
        End If


        ' Every pass through the method reaches this line, including passes after a nested
        ' rebuild. One outer call can therefore log this message more than once.
        FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
        FileLog.WriteLine("Settings successfully loaded")
        FileLog.Close()

    End Sub

    ''' <summary>
    ''' Makes Quiet the active mode. It highlights btnQuiet, loads the Quiet curve into the five
    ''' sliders and text boxes, and copies it into the active CurveFanSpeed and CurveCPUTempSpeed
    ''' fields.
    ''' </summary>
    Sub QuietUIAndVariables()
        SelectedButton = "Quiet"
        lblFanSpeeds.Text = "Quiet Fan Speeds (RPM)"
        lblTempTrigger.Text = "Quiet Temperature Points (°C)"
        btnQuiet.BackColor = Color.DodgerBlue
        btnBalance.BackColor = Color.Silver

        ' A value of 1 disables and greys Performance, and 2 enables it. Any other value leaves
        ' btnPerformance unchanged.
        If WMIGetPowerChargeModeValue = "1" Then
            btnPerformance.Enabled = False
            btnPerformance.BackColor = Color.DarkSlateGray
        ElseIf WMIGetPowerChargeModeValue = "2" Then
            btnPerformance.Enabled = True
            btnPerformance.BackColor = Color.Silver
        End If

        btnSaveLoad.BackColor = Color.Silver

        ' The slider Value assignments below run while SliderValidation is False. It is set back
        ' to True before the text boxes are filled.
        SliderValidation = False

        ' WMI_MaxSupportedFanSpeed is in RPM while the slider works in hundreds, hence the
        ' division. A limit of 4400 caps the slider at 44, so a stored 48 is shown as 44. The
        ' string field is converted to a number for this comparison.
        If QuietCurveFanSpeed8 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan8.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan8.Value = QuietCurveFanSpeed8
        End If

        If QuietCurveFanSpeed7 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan7.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan7.Value = QuietCurveFanSpeed7
        End If

        If QuietCurveFanSpeed6 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan6.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan6.Value = QuietCurveFanSpeed6
        End If

        If QuietCurveFanSpeed5 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan5.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan5.Value = QuietCurveFanSpeed5
        End If

        If QuietCurveFanSpeed4 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan4.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan4.Value = QuietCurveFanSpeed4
        End If

        SliderValidation = True

        ' Text boxes show the slider value times 100, so they reflect any cap applied above: 44
        ' becomes "4400".
        tbCurveFan4.Text = trbCurveFan4.Value * 100
        tbCurveFan5.Text = trbCurveFan5.Value * 100
        tbCurveFan6.Text = trbCurveFan6.Value * 100
        tbCurveFan7.Text = trbCurveFan7.Value * 100
        tbCurveFan8.Text = trbCurveFan8.Value * 100

        tbCurveTemp4.Text = QuietCurveCPUTempSpeed4
        tbCurveTemp5.Text = QuietCurveCPUTempSpeed5
        tbCurveTemp6.Text = QuietCurveCPUTempSpeed6
        tbCurveTemp7.Text = QuietCurveCPUTempSpeed7
        tbCurveTemp8.Text = QuietCurveCPUTempSpeed8

        ' The active fields copy the stored Quiet values, not the capped slider values. A stored
        ' 48 stays 48 here even when the slider shows 44.
        CurveFanSpeed4 = QuietCurveFanSpeed4
        CurveFanSpeed5 = QuietCurveFanSpeed5
        CurveFanSpeed6 = QuietCurveFanSpeed6
        CurveFanSpeed7 = QuietCurveFanSpeed7
        CurveFanSpeed8 = QuietCurveFanSpeed8
        ' Points 9 to 11 repeat point 8, so every point past the eighth carries the highest
        ' configured fan speed.
        CurveFanSpeed9 = QuietCurveFanSpeed8
        CurveFanSpeed10 = QuietCurveFanSpeed8
        CurveFanSpeed11 = QuietCurveFanSpeed8

        CurveCPUTempSpeed4 = QuietCurveCPUTempSpeed4
        CurveCPUTempSpeed5 = QuietCurveCPUTempSpeed5
        CurveCPUTempSpeed6 = QuietCurveCPUTempSpeed6
        CurveCPUTempSpeed7 = QuietCurveCPUTempSpeed7
        CurveCPUTempSpeed8 = QuietCurveCPUTempSpeed8
        ' Temperature points 9 to 11 likewise repeat point 8's temperature.
        CurveCPUTempSpeed9 = QuietCurveCPUTempSpeed8
        CurveCPUTempSpeed10 = QuietCurveCPUTempSpeed8
        CurveCPUTempSpeed11 = QuietCurveCPUTempSpeed8

    End Sub

    ''' <summary>
    ''' Mirrors QuietUIAndVariables for the Balance fields. It highlights btnBalance, and the same
    ''' power-mode rule applies to btnPerformance.
    ''' </summary>
    Sub BalanceUIAndVariables()
        SelectedButton = "Balance"
        lblFanSpeeds.Text = "Balance Fan Speeds (RPM)"
        lblTempTrigger.Text = "Balance Temperature Points (°C)"
        btnQuiet.BackColor = Color.Silver
        btnBalance.BackColor = Color.DodgerBlue

        If WMIGetPowerChargeModeValue = "1" Then
            btnPerformance.Enabled = False
            btnPerformance.BackColor = Color.DarkSlateGray
        ElseIf WMIGetPowerChargeModeValue = "2" Then
            btnPerformance.Enabled = True
            btnPerformance.BackColor = Color.Silver
        End If

        btnSaveLoad.BackColor = Color.Silver

        SliderValidation = False

        ' The cap uses the same RPM-to-hundreds division as Quiet. A limit of 4400 shows any
        ' stored value above 44 as 44.
        If BalanceCurveFanSpeed8 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan8.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan8.Value = BalanceCurveFanSpeed8
        End If

        If BalanceCurveFanSpeed7 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan7.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan7.Value = BalanceCurveFanSpeed7
        End If

        If BalanceCurveFanSpeed6 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan6.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan6.Value = BalanceCurveFanSpeed6
        End If

        If BalanceCurveFanSpeed5 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan5.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan5.Value = BalanceCurveFanSpeed5
        End If

        If BalanceCurveFanSpeed4 > (WMI_MaxSupportedFanSpeed / 100) Then
            trbCurveFan4.Value = (WMI_MaxSupportedFanSpeed / 100)
        Else
            trbCurveFan4.Value = BalanceCurveFanSpeed4
        End If

        SliderValidation = True

        tbCurveFan4.Text = trbCurveFan4.Value * 100
        tbCurveFan5.Text = trbCurveFan5.Value * 100
        tbCurveFan6.Text = trbCurveFan6.Value * 100
        tbCurveFan7.Text = trbCurveFan7.Value * 100
        tbCurveFan8.Text = trbCurveFan8.Value * 100

        tbCurveTemp4.Text = BalanceCurveCPUTempSpeed4
        tbCurveTemp5.Text = BalanceCurveCPUTempSpeed5
        tbCurveTemp6.Text = BalanceCurveCPUTempSpeed6
        tbCurveTemp7.Text = BalanceCurveCPUTempSpeed7
        tbCurveTemp8.Text = BalanceCurveCPUTempSpeed8

        ' The active curve takes the stored Balance values, and points 9 to 11 again repeat point
        ' 8.
        CurveFanSpeed4 = BalanceCurveFanSpeed4
        CurveFanSpeed5 = BalanceCurveFanSpeed5
        CurveFanSpeed6 = BalanceCurveFanSpeed6
        CurveFanSpeed7 = BalanceCurveFanSpeed7
        CurveFanSpeed8 = BalanceCurveFanSpeed8
        CurveFanSpeed9 = BalanceCurveFanSpeed8
        CurveFanSpeed10 = BalanceCurveFanSpeed8
        CurveFanSpeed11 = BalanceCurveFanSpeed8

        CurveCPUTempSpeed4 = BalanceCurveCPUTempSpeed4
        CurveCPUTempSpeed5 = BalanceCurveCPUTempSpeed5
        CurveCPUTempSpeed6 = BalanceCurveCPUTempSpeed6
        CurveCPUTempSpeed7 = BalanceCurveCPUTempSpeed7
        CurveCPUTempSpeed8 = BalanceCurveCPUTempSpeed8
        CurveCPUTempSpeed9 = BalanceCurveCPUTempSpeed8
        CurveCPUTempSpeed10 = BalanceCurveCPUTempSpeed8
        CurveCPUTempSpeed11 = BalanceCurveCPUTempSpeed8

    End Sub

End Class
