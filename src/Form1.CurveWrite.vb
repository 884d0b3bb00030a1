Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.CompilerServices
Imports System.Management
Imports System.Security.Permissions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Holds every fan at one speed. The speed is the mode's curve point for the CPU temperature
    ''' band. Points 10 and 11 are flattened too, while points 1 to 3 keep their own values.
    ''' </summary>
    Public Sub BruteCurve()
        ' WMIGetPowerModeValue is compared as text, so only exactly "1", "2" or "3" reloads a mode
        ' curve. Any other value skips all three branches, and the band copying below works on
        ' whatever CurveFanSpeed4 to 9 already held.
        If WMIGetPowerModeValue = "1" Then
            ' Hex turns the stored decimal text into hexadecimal text. For example, quiet point 4
            ' "18" becomes "12" and point 8 "35" becomes "23", and that is the text ApplyCurve
            ' passes to the helper.
            CurveFanSpeed4 = Hex(QuietCurveFanSpeed4)
            CurveFanSpeed5 = Hex(QuietCurveFanSpeed5)
            CurveFanSpeed6 = Hex(QuietCurveFanSpeed6)
            CurveFanSpeed7 = Hex(QuietCurveFanSpeed7)
            CurveFanSpeed8 = Hex(QuietCurveFanSpeed8)
            CurveFanSpeed9 = Hex(QuietCurveFanSpeed9)

        ElseIf WMIGetPowerModeValue = "2" Then
            ' Only points 4 to 9 are reloaded here. Points 10 and 11 keep their old text until the
            ' band branch below overwrites them.
            CurveFanSpeed4 = Hex(BalanceCurveFanSpeed4)
            CurveFanSpeed5 = Hex(BalanceCurveFanSpeed5)
            CurveFanSpeed6 = Hex(BalanceCurveFanSpeed6)
            CurveFanSpeed7 = Hex(BalanceCurveFanSpeed7)
            CurveFanSpeed8 = Hex(BalanceCurveFanSpeed8)
            CurveFanSpeed9 = Hex(BalanceCurveFanSpeed9)

        ElseIf WMIGetPowerModeValue = "3" Then
            ' Performance differs from Balanced only from point 8 up, where "45" becomes "2D"
            ' instead of "38" becoming "26".
            CurveFanSpeed4 = Hex(PerformanceCurveFanSpeed4)
            CurveFanSpeed5 = Hex(PerformanceCurveFanSpeed5)
            CurveFanSpeed6 = Hex(PerformanceCurveFanSpeed6)
            CurveFanSpeed7 = Hex(PerformanceCurveFanSpeed7)
            CurveFanSpeed8 = Hex(PerformanceCurveFanSpeed8)
            CurveFanSpeed9 = Hex(PerformanceCurveFanSpeed9)
        End If

        ' Example with thresholds "32", "3C", "46", "50" (50, 60, 70, 80). A temperature of 65
        ' falls in band 3, so points 4 to 11 all take CurveFanSpeed6.
        If CPUTempSensor < Convert.ToInt32(CurveCPUTempSpeed5, 16) Then
            ' Band 1 is any reading below the point-5 threshold. CurveCPUTempSpeed5 to 8 are
            ' parsed as base-16 text on every call, so a threshold that is not valid hex throws
            ' FormatException before any field changes.
            ActivePoint = 1
            ' ActivePoint and the text box both record the chosen band, 1 to 5. The text box is a
            ' form control, which Windows Forms expects to be set from the thread that created it.
            tbActivePoint.Text = "1"
            ' The source point is assigned to itself, so it still holds its value when the others
            ' copy it.
            CurveFanSpeed4 = CurveFanSpeed4
            ' Every target in a branch copies the same source field, so the order of these
            ' assignments does not change the result.
            CurveFanSpeed5 = CurveFanSpeed4
            CurveFanSpeed6 = CurveFanSpeed4
            CurveFanSpeed7 = CurveFanSpeed4
            CurveFanSpeed8 = CurveFanSpeed4
            CurveFanSpeed9 = CurveFanSpeed4
            CurveFanSpeed10 = CurveFanSpeed4
            CurveFanSpeed11 = CurveFanSpeed4

        ElseIf CPUTempSensor >= Convert.ToInt32(CurveCPUTempSpeed5, 16) And CPUTempSensor < Convert.ToInt32(CurveCPUTempSpeed6, 16) Then
            ' The ElseIf order already guarantees the lower bound. VB's And evaluates both
            ' comparisons, so both thresholds of a branch are converted even when the first test
            ' is false.
            ActivePoint = 2
            tbActivePoint.Text = "2"
            CurveFanSpeed4 = CurveFanSpeed5
            CurveFanSpeed5 = CurveFanSpeed5
            CurveFanSpeed6 = CurveFanSpeed5
            CurveFanSpeed7 = CurveFanSpeed5
            CurveFanSpeed8 = CurveFanSpeed5
            CurveFanSpeed9 = CurveFanSpeed5
            CurveFanSpeed10 = CurveFanSpeed5
            CurveFanSpeed11 = CurveFanSpeed5

        ElseIf CPUTempSensor >= Convert.ToInt32(CurveCPUTempSpeed6, 16) And CPUTempSensor < Convert.ToInt32(CurveCPUTempSpeed7, 16) Then
            ActivePoint = 3
            tbActivePoint.Text = "3"
            CurveFanSpeed4 = CurveFanSpeed6
            CurveFanSpeed5 = CurveFanSpeed6
            CurveFanSpeed6 = CurveFanSpeed6
            CurveFanSpeed7 = CurveFanSpeed6
            CurveFanSpeed8 = CurveFanSpeed6
            CurveFanSpeed9 = CurveFanSpeed6
            CurveFanSpeed10 = CurveFanSpeed6
            CurveFanSpeed11 = CurveFanSpeed6

        ElseIf CPUTempSensor >= Convert.ToInt32(CurveCPUTempSpeed7, 16) And CPUTempSensor < Convert.ToInt32(CurveCPUTempSpeed8, 16) Then
            ActivePoint = 4
            tbActivePoint.Text = "4"
            CurveFanSpeed4 = CurveFanSpeed7
            CurveFanSpeed5 = CurveFanSpeed7
            CurveFanSpeed6 = CurveFanSpeed7
            CurveFanSpeed7 = CurveFanSpeed7
            CurveFanSpeed8 = CurveFanSpeed7
            CurveFanSpeed9 = CurveFanSpeed7
            CurveFanSpeed10 = CurveFanSpeed7
            CurveFanSpeed11 = CurveFanSpeed7

        ElseIf CPUTempSensor >= Convert.ToInt32(CurveCPUTempSpeed8, 16) Then
            ' Band 5 has no upper bound, so every reading at or above the point-8 threshold lands
            ' here and all fans hold point 8's speed.
            ActivePoint = 5
            tbActivePoint.Text = "5"
            CurveFanSpeed4 = CurveFanSpeed8
            CurveFanSpeed5 = CurveFanSpeed8
            CurveFanSpeed6 = CurveFanSpeed8
            CurveFanSpeed7 = CurveFanSpeed8
            CurveFanSpeed8 = CurveFanSpeed8
            CurveFanSpeed9 = CurveFanSpeed8
            CurveFanSpeed10 = CurveFanSpeed8
            CurveFanSpeed11 = CurveFanSpeed8
        End If
    End Sub

    ''' <summary>
    ''' Runs the helper at MemPath once with a single write and returns only after that process has
    ''' ended.
    ''' </summary>
    Public Sub TurboModeOn()
        Dim ProcessStartup As New Process
        ProcessStartup.StartInfo.FileName = MemPath
        ' TurboModeOff differs only in the value written to this same address.
        ProcessStartup.StartInfo.Arguments = "wec 0xbd 40"

        ProcessStartup.StartInfo.CreateNoWindow = True
        ' UseShellExecute must be False for RedirectStandardOutput and CreateNoWindow to take
        ' effect.
        ProcessStartup.StartInfo.UseShellExecute = False
        ProcessStartup.StartInfo.RedirectStandardOutput = True
        ' Start throws if the file at MemPath cannot be found or started, and in that case nothing
        ' is written.
        ProcessStartup.Start()
        ' This blocks the calling thread until the helper exits.
        ProcessStartup.WaitForExit()
    End Sub

    ''' <summary>
    ''' Each call starts its own helper process. Because both methods wait for exit, calling them
    ''' back to back runs the two writes strictly one after the other.
    ''' </summary>
    Public Sub TurboModeOff()
        Dim ProcessStartup As New Process
        ProcessStartup.StartInfo.FileName = MemPath
        ProcessStartup.StartInfo.Arguments = "wec 0xbd 80"

        ProcessStartup.StartInfo.CreateNoWindow = True
        ProcessStartup.StartInfo.UseShellExecute = False
        ProcessStartup.StartInfo.RedirectStandardOutput = True
        ProcessStartup.Start()
        ProcessStartup.WaitForExit()
    End Sub

    ''' <summary>
    ''' Sends the whole curve table in one helper call. The argument string holds 73 address and
    ''' value pairs: 22 acceleration, 7 fanless protection, 22 fan speed, 11 CPU temperature and 11
    ''' GPU temperature entries.
    ''' </summary>
    Public Sub ApplyCurve()
        ' The flattening has to run before the argument string is built, because the string reads
        ' the CurveFanSpeed fields.
        If cbBruteCurve.Checked = True Then
            ' BruteCurve changes only CurveFanSpeed4 to 11, so points 1 to 3 are written as they
            ' stand. When the box is unchecked, all speed fields go out exactly as last loaded.
            Call BruteCurve()
        End If
        ' Every fanless protection address is written 0. Every acceleration address, left and
        ' right, gets the same CurveFanAccelerationChoice, which starts as "2".
        Dim ProcessStartup As New Process
        ProcessStartup.StartInfo.FileName = MemPath
        ' The helper takes address and value pairs in one argument string. Every field must be
        ' set, because a missing token would shift every pair after it. The left and right fans
        ' are written the same speeds, one to eleven. The CPU and GPU temperature addresses get
        ' the fixed sequence 0, 0, 0, 1 through 8.
        ProcessStartup.StartInfo.Arguments = "w " & CurveFanLeftAcceleration1 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration2 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration3 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration4 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration5 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration6 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration7 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration8 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration9 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration10 & " " & CurveFanAccelerationChoice & " " & CurveFanLeftAcceleration11 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration1 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration2 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration3 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration4 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration5 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration6 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration7 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration8 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration9 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration10 & " " & CurveFanAccelerationChoice & " " & CurveFanRightAcceleration11 & " " & CurveFanAccelerationChoice & " " & FanlessProtection1 & " 0 " & FanlessProtection2 & " 0 " & FanlessProtection3 & " 0 " & FanlessProtection5 & " 0 " & FanlessProtection6 & " 0 " & FanlessProtection7 & " 0 " & FanlessProtection8 & " 0 " & CurveFanLeftLoc1 & " " & CurveFanSpeed1 & " " & CurveFanLeftLoc2 & " " & CurveFanSpeed2 & " " & CurveFanLeftLoc3 & " " & CurveFanSpeed3 & " " & CurveFanLeftLoc4 & " " & CurveFanSpeed4 & " " & CurveFanLeftLoc5 & " " & CurveFanSpeed5 & " " & CurveFanLeftLoc6 & " " & CurveFanSpeed6 & " " & CurveFanLeftLoc7 & " " & CurveFanSpeed7 & " " & CurveFanLeftLoc8 & " " & CurveFanSpeed8 & " " & CurveFanLeftLoc9 & " " & CurveFanSpeed9 & " " & CurveFanLeftLoc10 & " " & CurveFanSpeed10 & " " & CurveFanLeftLoc11 & " " & CurveFanSpeed11 & " " & CurveFanRightLoc1 & " " & CurveFanSpeed1 & " " & CurveFanRightLoc2 & " " & CurveFanSpeed2 & " " & CurveFanRightLoc3 & " " & CurveFanSpeed3 & " " & CurveFanRightLoc4 & " " & CurveFanSpeed4 & " " & CurveFanRightLoc5 & " " & CurveFanSpeed5 & " " & CurveFanRightLoc6 & " " & CurveFanSpeed6 & " " & CurveFanRightLoc7 & " " & CurveFanSpeed7 & " " & CurveFanRightLoc8 & " " & CurveFanSpeed8 & " " & CurveFanRightLoc9 & " " & CurveFanSpeed9 & " " & CurveFanRightLoc10 & " " & CurveFanSpeed10 & " " & CurveFanRightLoc11 & " " & CurveFanSpeed11 & " " & CurveCPUTempLoc1 & " 0 " & CurveCPUTempLoc2 & " 0 " & CurveCPUTempLoc3 & " 0 " & CurveCPUTempLoc4 & " 1 " & CurveCPUTempLoc5 & " 2 " & CurveCPUTempLoc6 & " 3 " & CurveCPUTempLoc7 & " 4 " & CurveCPUTempLoc8 & " 5 " & CurveCPUTempLoc9 & " 6 " & CurveCPUTempLoc10 & " 7 " & CurveCPUTempLoc11 & " 8 " & CurveGPUTempLoc1 & " 0 " & CurveGPUTempLoc2 & " 0 " & CurveGPUTempLoc3 & " 0 " & CurveGPUTempLoc4 & " 1 " & CurveGPUTempLoc5 & " 2 " & CurveGPUTempLoc6 & " 3 " & CurveGPUTempLoc7 & " 4 " & CurveGPUTempLoc8 & " 5 " & CurveGPUTempLoc9 & " 6 " & CurveGPUTempLoc10 & " 7 " & CurveGPUTempLoc11 & " 8 "
        ProcessStartup.StartInfo.CreateNoWindow = True
        ProcessStartup.StartInfo.UseShellExecute = False
        ProcessStartup.StartInfo.RedirectStandardOutput = True
        ProcessStartup.Start()
        ' This waits so that the next write to the controller cannot overlap this one.
        ProcessStartup.WaitForExit()
        ' The Process object is released only after the helper has exited, so the next curve write
        ' starts from a finished process.
        ProcessStartup.Dispose()
    End Sub

End Class
