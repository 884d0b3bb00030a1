' Supplies the form's constructor, its disposal and the default state that the rest of the class
' reads. The defaults cover file paths beside the executable, PowerShell command text that
' registers or removes a logon task running the app at the highest run level with a /a argument,
' countdown counters, default curve points for three power modes, and three parallel tables of
' embedded-controller address strings. The three address tables share one layout and differ only
' in their high prefix (0xFE00D, 0xFE0B0 or 0xFF00D), so moving between them changes the prefix
' and never the low offsets. Every address is kept as hexadecimal text with a 0x prefix, not as a
' number.
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Management
Imports VB = Microsoft.VisualBasic

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' In Visual Basic, instance field initializers run before the rest of this body, so
    ''' SliderValidation is already True from its declaration before it is switched off here.
    ''' </summary>
    Public Sub New()
        ' Mono's TrackBar checks its range while the designer still sets it up, so the slider push
        ' rule waits until every slider has its range.
        SliderValidation = False
        InitializeComponent()
        ' Turning the flag back on only after InitializeComponent returns means every designer
        ' value has been applied first; if it were turned on earlier, the check would compare
        ' sliders whose ranges are still partly set.
        SliderValidation = True
        ' Mono recreates the window, and raises Load again, when Form1_Load turns ShowInTaskbar off,
        ' so it is off before the form is first shown.
        ShowInTaskbar = False
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default; the method releases
    ''' the designer's component container and then the base form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' disposing is False when the call comes from finalization, where other managed
            ' objects must not be touched; components is Nothing when the designer created no
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also disposes every component the designer added to it.
                components.Dispose()
            End If
        Finally
            ' Passes the same flag through, so the base class frees its own handles in both the
            ' explicit and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub


    'Checking the version
    Dim BuildDate As String = "Build Date: 09 MAY 2022"
    ''' <summary>
    ''' Field initializers run in the order they are written, so Version must stay above
    ''' formVersion, which copies it; swapping them would leave formVersion holding Nothing.
    ''' </summary>
    Dim Version = "Version: 2.05"
    Dim formVersion As String = Version
    ''' <summary>
    ''' Application.ProductName comes from the assembly's product attribute, not from the window
    ''' title.
    ''' </summary>
    Dim PdName As String = Application.ProductName
    ''' <summary>
    ''' Built from BaseDirectory, not the current directory, because a scheduled task can start the
    ''' app with a different working directory. TaskRegArguments, declared below, embeds this path,
    ''' so this field must stay above it for the path to be filled in.
    ''' </summary>
    Dim FullAppPath = AppDomain.CurrentDomain.BaseDirectory & "LegionFanControl.exe"
    ''' <summary>
    ''' Holds the key and its value together as one line of text, not as a bare number.
    ''' </summary>
    Dim INISchema As String = "INISchema=007"

    'Reads the ini 
    Dim INIPath As String = System.AppDomain.CurrentDomain.BaseDirectory & "config.ini"

    'App First Launch detection. Creates this file if the script isn't in the registry:
    Dim FirstLaunchPath As String = System.AppDomain.CurrentDomain.BaseDirectory & "FirstLaunch.txt"

    'Sets what file to post log entries to
    Dim LogPath As String = System.AppDomain.CurrentDomain.BaseDirectory & "log.txt"


    'Adds the app to Task Scheduler
    Dim TaskRegArguments As String = "Register-ScheduledTask -RunLevel Highest -TaskPath \ -TaskName ""LegionFanControlV2"" " & "(New-ScheduledTaskSettingsSet -AllowStartIfOnBatteries -DontStopIfGoingOnBatteries) " & "-Trigger (New-ScheduledTaskTrigger -AtLogon) " & "-Action (New-ScheduledTaskAction -Execute '" & FullAppPath & "'" & " /a" & ")"

    'Removes the app from Task Scheduler
    Dim TaskUnRegArguments As String = "Unregister-ScheduledTask -TaskName LegionFanControlV2 -Confirm:$false"

    ''' <summary>
    ''' Starts False, so nothing counts as confirmed until code elsewhere sets it.
    ''' </summary>
    Dim WMI_MaxSupportedFanSpeedOK As Boolean = False
    ''' <summary>
    ''' The Integer literal is converted to its string form on assignment, so the field holds the
    ''' text "2"; a numeric comparison needs a conversion back.
    ''' </summary>
    Dim WMIGetRealFanSpeedMethod As String = 2


    'Creates a reference to the windows power plans
    Dim WindowsPowerPlanData As String = "Power Plans: "
    ''' <summary>
    ''' Each of the three flags starts False and covers one of the Quiet, Balance and Performance
    ''' modes, the same three modes that have default curves below.
    ''' </summary>
    Dim WindowsPowerPlanQuietExists As Boolean = False
    Dim WindowsPowerPlanBalanceExists As Boolean = False
    Dim WindowsPowerPlanPerformanceExists As Boolean = False

    'Sets all the timers to have a 'wait period'
    Dim WriteDelayCount As Integer = 3
    ''' <summary>
    ''' The five counters start equal but are separate fields, so each can be counted down and reset
    ''' on its own.
    ''' </summary>
    Dim ATODetectTimer4 As Integer = 5
    Dim ATODetectTimer5 As Integer = 5
    Dim ATODetectTimer6 As Integer = 5
    Dim ATODetectTimer7 As Integer = 5
    Dim ATODetectTimer8 As Integer = 5

    'If fan locked is true in the ini, then we're overriding everything and simply locking the fan speed
    Dim FanLockedState As Boolean = False
    ''' <summary>
    ''' Starts at 8, separate from the five counters above.
    ''' </summary>
    Dim BruteCurveCountdown As Integer = 8

    'Tests an INI file during a custom curve creation
    Dim SliderValidation As Boolean = True

    'Determined by CheckPowerMode
    Dim ECPowerModeFE_D4_0x20Loc As String = "0xFE00D420"
    ''' <summary>
    ''' Each of the two D4 pairs uses the same two low endings, 20 and 1D, and the pairs differ only
    ''' in the FE or FF prefix, matching the prefixes of the address tables further down.
    ''' </summary>
    Dim ECPowerModeFE_D4_0x1DLoc As String = "0xFE00D41D"
    Dim ECPowerModeFF_D4_0x20Loc As String = "0xFF00D420"
    Dim ECPowerModeFF_D4_0x1DLoc As String = "0xFF00D41D"
    Dim ECPowerModeFE_B0_0x20Loc As String = "0xFE0B0420"

    'Creates a reference to the curve datapoints
    Dim CurveFanSpeed1 As String = 0
    ''' <summary>
    ''' These three unprefixed points start at 0, while the mode curves below each have eleven
    ''' points.
    ''' </summary>
    Dim CurveFanSpeed2 As String = 0
    Dim CurveFanSpeed3 As String = 0
    ''' <summary>
    ''' Like every curve point in this block, this field is declared String but assigned an Integer,
    ''' so it holds text such as "18". Fan point n pairs with temperature point n of the same mode;
    ''' for example, Quiet point 5 pairs fan value 22 with temperature value 55. Points 1 to 3 are 0
    ''' and points 8 to 11 repeat the top value, so the curve is flat at both ends.
    ''' </summary>
    Dim QuietCurveFanSpeed1 As String = 0
    Dim QuietCurveFanSpeed2 As String = 0
    Dim QuietCurveFanSpeed3 As String = 0
    Dim QuietCurveFanSpeed4 As String = 18
    Dim QuietCurveFanSpeed5 As String = 22
    Dim QuietCurveFanSpeed6 As String = 26
    Dim QuietCurveFanSpeed7 As String = 29
    Dim QuietCurveFanSpeed8 As String = 35
    Dim QuietCurveFanSpeed9 As String = 35
    Dim QuietCurveFanSpeed10 As String = 35
    Dim QuietCurveFanSpeed11 As String = 35
    ''' <summary>
    ''' Balance matches Quiet up to point 6 (26 at 68), then rises more steeply: point 7 is 35 at 78
    ''' instead of 29 at 72, and the top is 38 at 85 instead of 35 at 78.
    ''' </summary>
    Dim BalanceCurveFanSpeed1 As String = 0
    Dim BalanceCurveFanSpeed2 As String = 0
    Dim BalanceCurveFanSpeed3 As String = 0
    Dim BalanceCurveFanSpeed4 As String = 18
    Dim BalanceCurveFanSpeed5 As String = 22
    Dim BalanceCurveFanSpeed6 As String = 26
    Dim BalanceCurveFanSpeed7 As String = 35
    Dim BalanceCurveFanSpeed8 As String = 38
    Dim BalanceCurveFanSpeed9 As String = 38
    Dim BalanceCurveFanSpeed10 As String = 38
    Dim BalanceCurveFanSpeed11 As String = 38
    ''' <summary>
    ''' Performance matches Balance up to point 7 (35 at 78) and tops out higher, at 45 from point
    ''' 8, paired with temperature value 91.
    ''' </summary>
    Dim PerformanceCurveFanSpeed1 As String = 0
    Dim PerformanceCurveFanSpeed2 As String = 0
    Dim PerformanceCurveFanSpeed3 As String = 0
    Dim PerformanceCurveFanSpeed4 As String = 18
    Dim PerformanceCurveFanSpeed5 As String = 22
    Dim PerformanceCurveFanSpeed6 As String = 26
    Dim PerformanceCurveFanSpeed7 As String = 35
    Dim PerformanceCurveFanSpeed8 As String = 45
    Dim PerformanceCurveFanSpeed9 As String = 45
    Dim PerformanceCurveFanSpeed10 As String = 45
    Dim PerformanceCurveFanSpeed11 As String = 45
    ''' <summary>
    ''' These three unprefixed temperature points start at 0, like the three fan points above.
    ''' </summary>
    Dim CurveCPUTempSpeed1 As String = 0
    Dim CurveCPUTempSpeed2 As String = 0
    Dim CurveCPUTempSpeed3 As String = 0
    ''' <summary>
    ''' The Quiet temperature points rise 45, 55, 68, 72, 78 over points 4 to 8 and stay at 78 up to
    ''' point 11, giving eleven values to match the eleven fan points.
    ''' </summary>
    Dim QuietCurveCPUTempSpeed1 As String = 0
    Dim QuietCurveCPUTempSpeed2 As String = 0
    Dim QuietCurveCPUTempSpeed3 As String = 0
    Dim QuietCurveCPUTempSpeed4 As String = 45
    Dim QuietCurveCPUTempSpeed5 As String = 55
    Dim QuietCurveCPUTempSpeed6 As String = 68
    Dim QuietCurveCPUTempSpeed7 As String = 72
    Dim QuietCurveCPUTempSpeed8 As String = 78
    Dim QuietCurveCPUTempSpeed9 As String = 78
    Dim QuietCurveCPUTempSpeed10 As String = 78
    Dim QuietCurveCPUTempSpeed11 As String = 78
    ''' <summary>
    ''' Balance temperatures are the same as Quiet up to point 6, then reach 78 at point 7 and stay
    ''' at 85 from point 8 on.
    ''' </summary>
    Dim BalanceCurveCPUTempSpeed1 As String = 0
    Dim BalanceCurveCPUTempSpeed2 As String = 0
    Dim BalanceCurveCPUTempSpeed3 As String = 0
    Dim BalanceCurveCPUTempSpeed4 As String = 45
    Dim BalanceCurveCPUTempSpeed5 As String = 55
    Dim BalanceCurveCPUTempSpeed6 As String = 68
    Dim BalanceCurveCPUTempSpeed7 As String = 78
    Dim BalanceCurveCPUTempSpeed8 As String = 85
    Dim BalanceCurveCPUTempSpeed9 As String = 85
    Dim BalanceCurveCPUTempSpeed10 As String = 85
    Dim BalanceCurveCPUTempSpeed11 As String = 85
    ''' <summary>
    ''' Performance temperatures match Balance through point 7 and then stay at 91, the highest
    ''' default in any mode.
    ''' </summary>
    Dim PerformanceCurveCPUTempSpeed1 As String = 0
    Dim PerformanceCurveCPUTempSpeed2 As String = 0
    Dim PerformanceCurveCPUTempSpeed3 As String = 0
    Dim PerformanceCurveCPUTempSpeed4 As String = 45
    Dim PerformanceCurveCPUTempSpeed5 As String = 55
    Dim PerformanceCurveCPUTempSpeed6 As String = 68
    Dim PerformanceCurveCPUTempSpeed7 As String = 78
    Dim PerformanceCurveCPUTempSpeed8 As String = 91
    Dim PerformanceCurveCPUTempSpeed9 As String = 91
    Dim PerformanceCurveCPUTempSpeed10 As String = 91
    Dim PerformanceCurveCPUTempSpeed11 As String = 91
    ''' <summary>
    ''' Stored as the text "2" through the same implicit conversion as the curve points.
    ''' </summary>
    Dim CurveFanAccelerationChoice As String = 2

    'EC offsets (Power Mode Location and temp sensor)
    Dim PowerModeLoc_FE_D5 As String = "0xFE00D530"
    ''' <summary>
    ''' The CPU and GPU sensor bytes sit 0x8 and 0xA above the power-mode byte: 0x530 gives 0x538
    ''' and 0x53A.
    ''' </summary>
    Dim CPUTempSensorLoc_FE_D5 As String = "0xFE00D538"
    Dim GPUTempSensorLoc_FE_D5 As String = "0xFE00D53A"


    'Speed stuff (The Addresses)
    Dim FanLeftSpeedLoc_FE_D5 As String = "0xFE00D600"
    ''' <summary>
    ''' The right fan speed byte is the one right after the left one, at offsets 0x600 and 0x601.
    ''' </summary>
    Dim FanRightSpeedLoc_FE_D5 As String = "0xFE00D601"

    'Curve
    Dim CurveFanLeftLoc1_FE_D5 As String = "0xFE00D540"
    ''' <summary>
    ''' Each curve table is 11 consecutive bytes starting on a 0x10 boundary: left fan at 0x540,
    ''' right fan at 0x550, left acceleration at 0x560, right acceleration at 0x570, CPU temperature
    ''' at 0x580 and GPU temperature at 0x590. Point n is at base + n - 1, so point 11 of the left
    ''' fan table is 0x540 + 0xA = 0x54A.
    ''' </summary>
    Dim CurveFanLeftLoc2_FE_D5 As String = "0xFE00D541"
    Dim CurveFanLeftLoc3_FE_D5 As String = "0xFE00D542"
    Dim CurveFanLeftLoc4_FE_D5 As String = "0xFE00D543"
    Dim CurveFanLeftLoc5_FE_D5 As String = "0xFE00D544"
    Dim CurveFanLeftLoc6_FE_D5 As String = "0xFE00D545"
    Dim CurveFanLeftLoc7_FE_D5 As String = "0xFE00D546"
    Dim CurveFanLeftLoc8_FE_D5 As String = "0xFE00D547"
    Dim CurveFanLeftLoc9_FE_D5 As String = "0xFE00D548"
    Dim CurveFanLeftLoc10_FE_D5 As String = "0xFE00D549"
    Dim CurveFanLeftLoc11_FE_D5 As String = "0xFE00D54A"
    ''' <summary>
    ''' The right fan table repeats the left table's layout exactly, 0x10 higher, so left point n
    ''' and right point n always differ by 0x10.
    ''' </summary>
    Dim CurveFanRightLoc1_FE_D5 As String = "0xFE00D550"
    Dim CurveFanRightLoc2_FE_D5 As String = "0xFE00D551"
    Dim CurveFanRightLoc3_FE_D5 As String = "0xFE00D552"
    Dim CurveFanRightLoc4_FE_D5 As String = "0xFE00D553"
    Dim CurveFanRightLoc5_FE_D5 As String = "0xFE00D554"
    Dim CurveFanRightLoc6_FE_D5 As String = "0xFE00D555"
    Dim CurveFanRightLoc7_FE_D5 As String = "0xFE00D556"
    Dim CurveFanRightLoc8_FE_D5 As String = "0xFE00D557"
    Dim CurveFanRightLoc9_FE_D5 As String = "0xFE00D558"
    Dim CurveFanRightLoc10_FE_D5 As String = "0xFE00D559"
    Dim CurveFanRightLoc11_FE_D5 As String = "0xFE00D55A"
    ''' <summary>
    ''' The acceleration tables follow the same rule; point 4 of the left one is 0x560 + 3 = 0x563.
    ''' </summary>
    Dim CurveFanLeftAcceleration1_FE_D5 As String = "0xFE00D560"
    Dim CurveFanLeftAcceleration2_FE_D5 As String = "0xFE00D561"
    Dim CurveFanLeftAcceleration3_FE_D5 As String = "0xFE00D562"
    Dim CurveFanLeftAcceleration4_FE_D5 As String = "0xFE00D563"
    Dim CurveFanLeftAcceleration5_FE_D5 As String = "0xFE00D564"
    Dim CurveFanLeftAcceleration6_FE_D5 As String = "0xFE00D565"
    Dim CurveFanLeftAcceleration7_FE_D5 As String = "0xFE00D566"
    Dim CurveFanLeftAcceleration8_FE_D5 As String = "0xFE00D567"
    Dim CurveFanLeftAcceleration9_FE_D5 As String = "0xFE00D568"
    Dim CurveFanLeftAcceleration10_FE_D5 As String = "0xFE00D569"
    Dim CurveFanLeftAcceleration11_FE_D5 As String = "0xFE00D56A"
    Dim CurveFanRightAcceleration1_FE_D5 As String = "0xFE00D570"
    Dim CurveFanRightAcceleration2_FE_D5 As String = "0xFE00D571"
    Dim CurveFanRightAcceleration3_FE_D5 As String = "0xFE00D572"
    Dim CurveFanRightAcceleration4_FE_D5 As String = "0xFE00D573"
    Dim CurveFanRightAcceleration5_FE_D5 As String = "0xFE00D574"
    Dim CurveFanRightAcceleration6_FE_D5 As String = "0xFE00D575"
    Dim CurveFanRightAcceleration7_FE_D5 As String = "0xFE00D576"
    Dim CurveFanRightAcceleration8_FE_D5 As String = "0xFE00D577"
    Dim CurveFanRightAcceleration9_FE_D5 As String = "0xFE00D578"
    Dim CurveFanRightAcceleration10_FE_D5 As String = "0xFE00D579"
    Dim CurveFanRightAcceleration11_FE_D5 As String = "0xFE00D57A"
    ''' <summary>
    ''' CPU temperature point n, at 0x580 + n - 1, lines up by index with fan point n at 0x540 + n -
    ''' 1.
    ''' </summary>
    Dim CurveCPUTempLoc1_FE_D5 As String = "0xFE00D580"
    Dim CurveCPUTempLoc2_FE_D5 As String = "0xFE00D581"
    Dim CurveCPUTempLoc3_FE_D5 As String = "0xFE00D582"
    Dim CurveCPUTempLoc4_FE_D5 As String = "0xFE00D583"
    Dim CurveCPUTempLoc5_FE_D5 As String = "0xFE00D584"
    Dim CurveCPUTempLoc6_FE_D5 As String = "0xFE00D585"
    Dim CurveCPUTempLoc7_FE_D5 As String = "0xFE00D586"
    Dim CurveCPUTempLoc8_FE_D5 As String = "0xFE00D587"
    Dim CurveCPUTempLoc9_FE_D5 As String = "0xFE00D588"
    Dim CurveCPUTempLoc10_FE_D5 As String = "0xFE00D589"
    Dim CurveCPUTempLoc11_FE_D5 As String = "0xFE00D58A"
    ''' <summary>
    ''' The GPU temperature table is the last eleven-byte table in this set, 0x10 above the CPU one.
    ''' </summary>
    Dim CurveGPUTempLoc1_FE_D5 As String = "0xFE00D590"
    Dim CurveGPUTempLoc2_FE_D5 As String = "0xFE00D591"
    Dim CurveGPUTempLoc3_FE_D5 As String = "0xFE00D592"
    Dim CurveGPUTempLoc4_FE_D5 As String = "0xFE00D593"
    Dim CurveGPUTempLoc5_FE_D5 As String = "0xFE00D594"
    Dim CurveGPUTempLoc6_FE_D5 As String = "0xFE00D595"
    Dim CurveGPUTempLoc7_FE_D5 As String = "0xFE00D596"
    Dim CurveGPUTempLoc8_FE_D5 As String = "0xFE00D597"
    Dim CurveGPUTempLoc9_FE_D5 As String = "0xFE00D598"
    Dim CurveGPUTempLoc10_FE_D5 As String = "0xFE00D599"
    Dim CurveGPUTempLoc11_FE_D5 As String = "0xFE00D59A"
    ''' <summary>
    ''' The names skip 4: entries 1 to 3 map to 0x5C0 through 0x5C2, and entries 5 to 8 start a new
    ''' 0x10 row at 0x5D0 through 0x5D3.
    ''' </summary>
    Dim FanlessProtection1_FE_D5 As String = "0xFE00D5C0"
    Dim FanlessProtection2_FE_D5 As String = "0xFE00D5C1"
    Dim FanlessProtection3_FE_D5 As String = "0xFE00D5C2"
    Dim FanlessProtection5_FE_D5 As String = "0xFE00D5D0"
    Dim FanlessProtection6_FE_D5 As String = "0xFE00D5D1"
    Dim FanlessProtection7_FE_D5 As String = "0xFE00D5D2"
    Dim FanlessProtection8_FE_D5 As String = "0xFE00D5D3"

    ' Gigabyte Dev Board:

    Dim PowerModeLoc_FE_B0 As String = "0xFE0B0530"
    ''' <summary>
    ''' This set copies the layout above with the prefix 0xFE0B0 in place of 0xFE00D, so 0xFE00D538
    ''' becomes 0xFE0B0538 and every low offset stays the same.
    ''' </summary>
    Dim CPUTempSensorLoc_FE_B0 As String = "0xFE0B0538"
    Dim GPUTempSensorLoc_FE_B0 As String = "0xFE0B053A"


    'Speed stuff (The Addresses)
    Dim FanLeftSpeedLoc_FE_B0 As String = "0xFE0B0600"
    ''' <summary>
    ''' The left and right speed bytes again sit at 0x600 and 0x601 under this set's prefix.
    ''' </summary>
    Dim FanRightSpeedLoc_FE_B0 As String = "0xFE0B0601"

    'Curve
    Dim CurveFanLeftLoc1_FE_B0 As String = "0xFE0B0540"
    ''' <summary>
    ''' The same eleven-byte tables at the same 0x540 to 0x590 bases as the first set.
    ''' </summary>
    Dim CurveFanLeftLoc2_FE_B0 As String = "0xFE0B0541"
    Dim CurveFanLeftLoc3_FE_B0 As String = "0xFE0B0542"
    Dim CurveFanLeftLoc4_FE_B0 As String = "0xFE0B0543"
    Dim CurveFanLeftLoc5_FE_B0 As String = "0xFE0B0544"
    Dim CurveFanLeftLoc6_FE_B0 As String = "0xFE0B0545"
    Dim CurveFanLeftLoc7_FE_B0 As String = "0xFE0B0546"
    Dim CurveFanLeftLoc8_FE_B0 As String = "0xFE0B0547"
    Dim CurveFanLeftLoc9_FE_B0 As String = "0xFE0B0548"
    Dim CurveFanLeftLoc10_FE_B0 As String = "0xFE0B0549"
    Dim CurveFanLeftLoc11_FE_B0 As String = "0xFE0B054A"
    Dim CurveFanRightLoc1_FE_B0 As String = "0xFE0B0550"
    Dim CurveFanRightLoc2_FE_B0 As String = "0xFE0B0551"
    Dim CurveFanRightLoc3_FE_B0 As String = "0xFE0B0552"
    Dim CurveFanRightLoc4_FE_B0 As String = "0xFE0B0553"
    Dim CurveFanRightLoc5_FE_B0 As String = "0xFE0B0554"
    Dim CurveFanRightLoc6_FE_B0 As String = "0xFE0B0555"
    Dim CurveFanRightLoc7_FE_B0 As String = "0xFE0B0556"
    Dim CurveFanRightLoc8_FE_B0 As String = "0xFE0B0557"
    Dim CurveFanRightLoc9_FE_B0 As String = "0xFE0B0558"
    Dim CurveFanRightLoc10_FE_B0 As String = "0xFE0B0559"
    Dim CurveFanRightLoc11_FE_B0 As String = "0xFE0B055A"
    ''' <summary>
    ''' The acceleration tables keep the 0x560 and 0x570 bases under the 0xFE0B0 prefix.
    ''' </summary>
    Dim CurveFanLeftAcceleration1_FE_B0 As String = "0xFE0B0560"
    Dim CurveFanLeftAcceleration2_FE_B0 As String = "0xFE0B0561"
    Dim CurveFanLeftAcceleration3_FE_B0 As String = "0xFE0B0562"
    Dim CurveFanLeftAcceleration4_FE_B0 As String = "0xFE0B0563"
    Dim CurveFanLeftAcceleration5_FE_B0 As String = "0xFE0B0564"
    Dim CurveFanLeftAcceleration6_FE_B0 As String = "0xFE0B0565"
    Dim CurveFanLeftAcceleration7_FE_B0 As String = "0xFE0B0566"
    Dim CurveFanLeftAcceleration8_FE_B0 As String = "0xFE0B0567"
    Dim CurveFanLeftAcceleration9_FE_B0 As String = "0xFE0B0568"
    Dim CurveFanLeftAcceleration10_FE_B0 As String = "0xFE0B0569"
    Dim CurveFanLeftAcceleration11_FE_B0 As String = "0xFE0B056A"
    Dim CurveFanRightAcceleration1_FE_B0 As String = "0xFE0B0570"
    Dim CurveFanRightAcceleration2_FE_B0 As String = "0xFE0B0571"
    Dim CurveFanRightAcceleration3_FE_B0 As String = "0xFE0B0572"
    Dim CurveFanRightAcceleration4_FE_B0 As String = "0xFE0B0573"
    Dim CurveFanRightAcceleration5_FE_B0 As String = "0xFE0B0574"
    Dim CurveFanRightAcceleration6_FE_B0 As String = "0xFE0B0575"
    Dim CurveFanRightAcceleration7_FE_B0 As String = "0xFE0B0576"
    Dim CurveFanRightAcceleration8_FE_B0 As String = "0xFE0B0577"
    Dim CurveFanRightAcceleration9_FE_B0 As String = "0xFE0B0578"
    Dim CurveFanRightAcceleration10_FE_B0 As String = "0xFE0B0579"
    Dim CurveFanRightAcceleration11_FE_B0 As String = "0xFE0B057A"
    ''' <summary>
    ''' CPU point n is at 0x580 + n - 1 here too, paired with fan point n at 0x540 + n - 1.
    ''' </summary>
    Dim CurveCPUTempLoc1_FE_B0 As String = "0xFE0B0580"
    Dim CurveCPUTempLoc2_FE_B0 As String = "0xFE0B0581"
    Dim CurveCPUTempLoc3_FE_B0 As String = "0xFE0B0582"
    Dim CurveCPUTempLoc4_FE_B0 As String = "0xFE0B0583"
    Dim CurveCPUTempLoc5_FE_B0 As String = "0xFE0B0584"
    Dim CurveCPUTempLoc6_FE_B0 As String = "0xFE0B0585"
    Dim CurveCPUTempLoc7_FE_B0 As String = "0xFE0B0586"
    Dim CurveCPUTempLoc8_FE_B0 As String = "0xFE0B0587"
    Dim CurveCPUTempLoc9_FE_B0 As String = "0xFE0B0588"
    Dim CurveCPUTempLoc10_FE_B0 As String = "0xFE0B0589"
    Dim CurveCPUTempLoc11_FE_B0 As String = "0xFE0B058A"
    ''' <summary>
    ''' The GPU table ends at 0x59A, the same as in the first set.
    ''' </summary>
    Dim CurveGPUTempLoc1_FE_B0 As String = "0xFE0B0590"
    Dim CurveGPUTempLoc2_FE_B0 As String = "0xFE0B0591"
    Dim CurveGPUTempLoc3_FE_B0 As String = "0xFE0B0592"
    Dim CurveGPUTempLoc4_FE_B0 As String = "0xFE0B0593"
    Dim CurveGPUTempLoc5_FE_B0 As String = "0xFE0B0594"
    Dim CurveGPUTempLoc6_FE_B0 As String = "0xFE0B0595"
    Dim CurveGPUTempLoc7_FE_B0 As String = "0xFE0B0596"
    Dim CurveGPUTempLoc8_FE_B0 As String = "0xFE0B0597"
    Dim CurveGPUTempLoc9_FE_B0 As String = "0xFE0B0598"
    Dim CurveGPUTempLoc10_FE_B0 As String = "0xFE0B0599"
    Dim CurveGPUTempLoc11_FE_B0 As String = "0xFE0B059A"
    ''' <summary>
    ''' The same gap as above: entries 1 to 3 are at 0x5C0 to 0x5C2 and entries 5 to 8 at 0x5D0 to
    ''' 0x5D3.
    ''' </summary>
    Dim FanlessProtection1_FE_B0 As String = "0xFE0B05C0"
    Dim FanlessProtection2_FE_B0 As String = "0xFE0B05C1"
    Dim FanlessProtection3_FE_B0 As String = "0xFE0B05C2"
    Dim FanlessProtection5_FE_B0 As String = "0xFE0B05D0"
    Dim FanlessProtection6_FE_B0 As String = "0xFE0B05D1"
    Dim FanlessProtection7_FE_B0 As String = "0xFE0B05D2"
    Dim FanlessProtection8_FE_B0 As String = "0xFE0B05D3"


    ' Lenovo Board:


    'EC offsets (Power Mode Location and temp sensor)
    Dim PowerModeLoc_FF_D5 As String = "0xFF00D530"
    ''' <summary>
    ''' This set keeps the first set's low offsets and changes only the high byte from FE to FF, so
    ''' 0xFE00D538 becomes 0xFF00D538.
    ''' </summary>
    Dim CPUTempSensorLoc_FF_D5 As String = "0xFF00D538"
    Dim GPUTempSensorLoc_FF_D5 As String = "0xFF00D53A"


    'Speed stuff (The Addresses)
    Dim FanLeftSpeedLoc_FF_D5 As String = "0xFF00D600"
    ''' <summary>
    ''' The speed bytes are again at 0x600 and 0x601, now under the FF prefix.
    ''' </summary>
    Dim FanRightSpeedLoc_FF_D5 As String = "0xFF00D601"

    'Curve
    Dim CurveFanLeftLoc1_FF_D5 As String = "0xFF00D540"
    ''' <summary>
    ''' The table bases and the rule base + n - 1 are identical to the two sets above.
    ''' </summary>
    Dim CurveFanLeftLoc2_FF_D5 As String = "0xFF00D541"
    Dim CurveFanLeftLoc3_FF_D5 As String = "0xFF00D542"
    Dim CurveFanLeftLoc4_FF_D5 As String = "0xFF00D543"
    Dim CurveFanLeftLoc5_FF_D5 As String = "0xFF00D544"
    Dim CurveFanLeftLoc6_FF_D5 As String = "0xFF00D545"
    Dim CurveFanLeftLoc7_FF_D5 As String = "0xFF00D546"
    Dim CurveFanLeftLoc8_FF_D5 As String = "0xFF00D547"
    Dim CurveFanLeftLoc9_FF_D5 As String = "0xFF00D548"
    Dim CurveFanLeftLoc10_FF_D5 As String = "0xFF00D549"
    Dim CurveFanLeftLoc11_FF_D5 As String = "0xFF00D54A"
    Dim CurveFanRightLoc1_FF_D5 As String = "0xFF00D550"
    Dim CurveFanRightLoc2_FF_D5 As String = "0xFF00D551"
    Dim CurveFanRightLoc3_FF_D5 As String = "0xFF00D552"
    Dim CurveFanRightLoc4_FF_D5 As String = "0xFF00D553"
    Dim CurveFanRightLoc5_FF_D5 As String = "0xFF00D554"
    Dim CurveFanRightLoc6_FF_D5 As String = "0xFF00D555"
    Dim CurveFanRightLoc7_FF_D5 As String = "0xFF00D556"
    Dim CurveFanRightLoc8_FF_D5 As String = "0xFF00D557"
    Dim CurveFanRightLoc9_FF_D5 As String = "0xFF00D558"
    Dim CurveFanRightLoc10_FF_D5 As String = "0xFF00D559"
    Dim CurveFanRightLoc11_FF_D5 As String = "0xFF00D55A"
    ''' <summary>
    ''' The acceleration table bases are 0x560 and 0x570, as in the other sets.
    ''' </summary>
    Dim CurveFanLeftAcceleration1_FF_D5 As String = "0xFF00D560"
    Dim CurveFanLeftAcceleration2_FF_D5 As String = "0xFF00D561"
    Dim CurveFanLeftAcceleration3_FF_D5 As String = "0xFF00D562"
    Dim CurveFanLeftAcceleration4_FF_D5 As String = "0xFF00D563"
    Dim CurveFanLeftAcceleration5_FF_D5 As String = "0xFF00D564"
    Dim CurveFanLeftAcceleration6_FF_D5 As String = "0xFF00D565"
    Dim CurveFanLeftAcceleration7_FF_D5 As String = "0xFF00D566"
    Dim CurveFanLeftAcceleration8_FF_D5 As String = "0xFF00D567"
    Dim CurveFanLeftAcceleration9_FF_D5 As String = "0xFF00D568"
    Dim CurveFanLeftAcceleration10_FF_D5 As String = "0xFF00D569"
    Dim CurveFanLeftAcceleration11_FF_D5 As String = "0xFF00D56A"
    Dim CurveFanRightAcceleration1_FF_D5 As String = "0xFF00D570"
    Dim CurveFanRightAcceleration2_FF_D5 As String = "0xFF00D571"
    Dim CurveFanRightAcceleration3_FF_D5 As String = "0xFF00D572"
    Dim CurveFanRightAcceleration4_FF_D5 As String = "0xFF00D573"
    Dim CurveFanRightAcceleration5_FF_D5 As String = "0xFF00D574"
    Dim CurveFanRightAcceleration6_FF_D5 As String = "0xFF00D575"
    Dim CurveFanRightAcceleration7_FF_D5 As String = "0xFF00D576"
    Dim CurveFanRightAcceleration8_FF_D5 As String = "0xFF00D577"
    Dim CurveFanRightAcceleration9_FF_D5 As String = "0xFF00D578"
    Dim CurveFanRightAcceleration10_FF_D5 As String = "0xFF00D579"
    Dim CurveFanRightAcceleration11_FF_D5 As String = "0xFF00D57A"
    ''' <summary>
    ''' The CPU temperature points at 0x580 onward pair by index with the fan points at 0x540
    ''' onward.
    ''' </summary>
    Dim CurveCPUTempLoc1_FF_D5 As String = "0xFF00D580"
    Dim CurveCPUTempLoc2_FF_D5 As String = "0xFF00D581"
    Dim CurveCPUTempLoc3_FF_D5 As String = "0xFF00D582"
    Dim CurveCPUTempLoc4_FF_D5 As String = "0xFF00D583"
    Dim CurveCPUTempLoc5_FF_D5 As String = "0xFF00D584"
    Dim CurveCPUTempLoc6_FF_D5 As String = "0xFF00D585"
    Dim CurveCPUTempLoc7_FF_D5 As String = "0xFF00D586"
    Dim CurveCPUTempLoc8_FF_D5 As String = "0xFF00D587"
    Dim CurveCPUTempLoc9_FF_D5 As String = "0xFF00D588"
    Dim CurveCPUTempLoc10_FF_D5 As String = "0xFF00D589"
    Dim CurveCPUTempLoc11_FF_D5 As String = "0xFF00D58A"
    ''' <summary>
    ''' The GPU table runs from 0x590 to 0x59A.
    ''' </summary>
    Dim CurveGPUTempLoc1_FF_D5 As String = "0xFF00D590"
    Dim CurveGPUTempLoc2_FF_D5 As String = "0xFF00D591"
    Dim CurveGPUTempLoc3_FF_D5 As String = "0xFF00D592"
    Dim CurveGPUTempLoc4_FF_D5 As String = "0xFF00D593"
    Dim CurveGPUTempLoc5_FF_D5 As String = "0xFF00D594"
    Dim CurveGPUTempLoc6_FF_D5 As String = "0xFF00D595"
    Dim CurveGPUTempLoc7_FF_D5 As String = "0xFF00D596"
    Dim CurveGPUTempLoc8_FF_D5 As String = "0xFF00D597"
    Dim CurveGPUTempLoc9_FF_D5 As String = "0xFF00D598"
    Dim CurveGPUTempLoc10_FF_D5 As String = "0xFF00D599"
    Dim CurveGPUTempLoc11_FF_D5 As String = "0xFF00D59A"
    ''' <summary>
    ''' The same 1–3 and 5–8 split across the 0x5C0 and 0x5D0 rows as in the other sets.
    ''' </summary>
    Dim FanlessProtection1_FF_D5 As String = "0xFF00D5C0"
    Dim FanlessProtection2_FF_D5 As String = "0xFF00D5C1"
    Dim FanlessProtection3_FF_D5 As String = "0xFF00D5C2"
    Dim FanlessProtection5_FF_D5 As String = "0xFF00D5D0"
    Dim FanlessProtection6_FF_D5 As String = "0xFF00D5D1"
    Dim FanlessProtection7_FF_D5 As String = "0xFF00D5D2"
    Dim FanlessProtection8_FF_D5 As String = "0xFF00D5D3"
    ''' <summary>
    ''' Both files are expected next to the executable.
    ''' </summary>
    Dim MemPath As String = AppDomain.CurrentDomain.BaseDirectory & "PoC.exe"
    ''' <summary>
    ''' Only the path is built here; whether the file is present is not checked in this code.
    ''' </summary>
    Dim RwDrv As String = AppDomain.CurrentDomain.BaseDirectory & "RwDrv.sys"

End Class
