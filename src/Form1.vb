' Declares the main window's controls and its form-wide state: hardware identity strings, WMI and
' power-mode values, sensor and fan read locations, and an eleven-point custom fan curve kept in
' separate scalar fields rather than arrays.
Imports System
Imports System.Management
Imports System.Threading
Imports System.Configuration.ConfigurationManager
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.FileIO
Imports System.IO


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Nothing until assigned; as an IContainer it can hold components tied to the form's lifetime,
    ''' and disposing the container disposes every component it holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A WithEvents field binds any Handles-clause handlers to whatever object it currently holds,
    ''' so assigning a different control moves those handlers to the new object and assigning
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents tbCurveTemp7 As TextBox
    Friend WithEvents lblTempTrigger As Label
    Friend WithEvents grpTempTriggers As Panel
    Friend WithEvents cbLaunchBoot As CheckBox
    Friend WithEvents grpSettings As Panel
    Friend WithEvents cbPowerPlan As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents grpAbout As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents lblBuildDate As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnDonate2 As Button
    Friend WithEvents cbBruteCurve As CheckBox
    ''' <summary>
    ''' A NotifyIcon stays in the notification area until it is hidden or disposed, so it has to be
    ''' dealt with when the application exits.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents btnUpdate2 As Button
    Friend WithEvents pnlSettings As Panel
    Friend WithEvents cbSystray As CheckBox
    Friend WithEvents tbActivePoint As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblATOWarning As Label
    Friend WithEvents tbHysteresis As TextBox
    Friend WithEvents lblHysteresis As Label
    Friend WithEvents tsmiExit As ToolStripMenuItem
    Friend WithEvents cbStartMinimised As CheckBox
    Friend WithEvents Button1 As Button
    Friend WithEvents pnlNavBar As Panel
    Friend WithEvents btnQuiet As Button
    Friend WithEvents btnSettings As Button
    Friend WithEvents btnSaveLoad As Button
    Friend WithEvents btnPerformance As Button
    Friend WithEvents btnBalance As Button
    Friend WithEvents tbAcceleration As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents pnlTurbo As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents chkbtnTurbo As CheckBox
    Friend WithEvents pnlMain As Panel
    Friend WithEvents Button2 As Button
    Friend WithEvents btnEngageFanLock As Button
    Friend WithEvents btnDisengageFanLock As Button
    Friend WithEvents tbFanLockState As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnAddStartup As Button


    'General Variables
    'Stores file version numbers

    Dim formModelName As String     'Stores Model Name of Laptop
    ''' <summary>
    ''' Class-level Dim fields are Private to Form1, and each String here starts as Nothing until it
    ''' is assigned.
    ''' </summary>
    Dim formBiosVersion As String   'Stores BIOS Version number
    Dim formCPU As String           'Stores CPU type
    Dim formGPU As String           'Stores GPU type
    Dim formMemoryHuntResult As String
    Dim formMemoryHuntMatch As String
    Dim formUUID As String              'Stores UUID
    Dim INIContents As String       'Store the contents of the INI file
    ''' <summary>
    ''' A StreamWriter buffers its output, so text reaches the file only on Flush, Close or Dispose
    ''' unless AutoFlush is set, and the file stays open while the writer lives.
    ''' </summary>
    Dim FileLog As IO.StreamWriter

    Dim TaskQueryContents As String
    ''' <summary>
    ''' Starts as False until it is assigned.
    ''' </summary>
    Dim TaskInitial As Boolean

    'Used for WMI queries
    Dim WMI_MaxSupportedFanSpeed As String
    Dim WMI_Instance As String
    Dim WMIGetPowerModeValue As String  'Stores current Power Mode from WMI
    ''' <summary>
    ''' This field has the same String type as WMIGetPowerModeValue, so the two compare directly as
    ''' text with no conversion, and values that differ only in formatting count as different.
    ''' </summary>
    Dim WMIGetPowerModeValue_Previous As String 'Stores previous Power Mode value
    Dim WMIPowerModeTarget As String
    Dim WMIGetPowerChargeModeValue As String
    Dim WMIGetPowerChargeModeValue_Previous As String
    Dim WMIWindowsPowerPlanTarget As String
    Dim WMIRealFanSpeed As String       'Stores fan speed data from WMI

    'Windows Power Plan

    Dim ATOStatus As String
    Dim HybridMode As Boolean
    Dim ActivePoint As String
    ''' <summary>
    ''' Starts at 0, unlike the String fields around it, which start as Nothing.
    ''' </summary>
    Dim UserTarget As Integer
    Dim SelectedButton As String        'Stores which button was selected

    Dim ModelType As String
    Dim CurrentPowerModeString As String

    Dim cmdprocReadStatusTick As String


    ''' <summary>
    ''' CPUTempSensor is an Integer, while GPUTempSensor and FanSpeedSensor are Strings, so
    ''' combining or comparing them needs a conversion between String and Integer.
    ''' </summary>
    Dim CPUTempSensor As Integer
    Dim GPUTempSensor As String
    Dim FanSpeedSensor As String

    'Power Modes
    Dim ECPowerModeLoc As String
    ''' <summary>
    ''' These read locations are held as text, so any numeric use of them needs a parse first.
    ''' </summary>
    Dim CPUTempSensorLoc As String  'Location to read CPU temperature
    Dim GPUTempSensorLoc As String  'Location to read GPU temperature
    Dim FanLeftSpeedLoc As String       'Location to read fan speeds (left)
    Dim FanRightSpeedLoc As String      'Location to read fan speeds (right)

    'Custom Curve
    Dim CurveFanSpeed4 As String
    ''' <summary>
    ''' The fan-speed points run from suffix 4 to 11, which makes eight fields. Because they are not
    ''' in an array, code reaches a point only by naming the field with that suffix; it cannot loop
    ''' over them.
    ''' </summary>
    Dim CurveFanSpeed5 As String
    Dim CurveFanSpeed6 As String
    Dim CurveFanSpeed7 As String
    Dim CurveFanSpeed8 As String
    Dim CurveFanSpeed9 As String
    Dim CurveFanSpeed10 As String
    Dim CurveFanSpeed11 As String

    'Custom Curve CPU TEMP SPEED
    Dim CurveCPUTempSpeed4 As String
    ''' <summary>
    ''' The temperature points follow the same suffix range, 4 to 11, as the fan-speed points. So
    ''' point n pairs CurveCPUTempSpeedn with CurveFanSpeedn; for example, point 7 uses
    ''' CurveCPUTempSpeed7 and CurveFanSpeed7.
    ''' </summary>
    Dim CurveCPUTempSpeed5 As String
    Dim CurveCPUTempSpeed6 As String
    Dim CurveCPUTempSpeed7 As String
    Dim CurveCPUTempSpeed8 As String
    Dim CurveCPUTempSpeed9 As String
    Dim CurveCPUTempSpeed10 As String
    Dim CurveCPUTempSpeed11 As String

    'Custom Curve Acceleration
    ''' <summary>
    ''' The left and right fan locations and the left and right accelerations hold 11 entries each,
    ''' one for each curve point. CurveFanAccelerationChoice above is a single value, not one for
    ''' each point.
    ''' </summary>
    Dim CurveFanLeftLoc1 As String
    ''' <summary>
    ''' The left and right fields share one suffix per point, so point 3 uses CurveFanLeftLoc3
    ''' together with CurveFanRightLoc3, and editing one side alone leaves the pair out of step.
    ''' </summary>
    Dim CurveFanLeftLoc2 As String
    Dim CurveFanLeftLoc3 As String
    Dim CurveFanLeftLoc4 As String
    Dim CurveFanLeftLoc5 As String
    Dim CurveFanLeftLoc6 As String
    Dim CurveFanLeftLoc7 As String
    Dim CurveFanLeftLoc8 As String
    Dim CurveFanLeftLoc9 As String
    Dim CurveFanLeftLoc10 As String
    Dim CurveFanLeftLoc11 As String
    Dim CurveFanRightLoc1 As String
    Dim CurveFanRightLoc2 As String
    Dim CurveFanRightLoc3 As String
    Dim CurveFanRightLoc4 As String
    Dim CurveFanRightLoc5 As String
    Dim CurveFanRightLoc6 As String
    Dim CurveFanRightLoc7 As String
    Dim CurveFanRightLoc8 As String
    Dim CurveFanRightLoc9 As String
    Dim CurveFanRightLoc10 As String
    Dim CurveFanRightLoc11 As String
    ''' <summary>
    ''' The acceleration fields use the same 1 to 11 suffixes as the location fields above, so point
    ''' n pairs CurveFanLeftLocn with CurveFanLeftAccelerationn.
    ''' </summary>
    Dim CurveFanLeftAcceleration1 As String
    Dim CurveFanLeftAcceleration2 As String
    Dim CurveFanLeftAcceleration3 As String
    Dim CurveFanLeftAcceleration4 As String
    Dim CurveFanLeftAcceleration5 As String
    Dim CurveFanLeftAcceleration6 As String
    Dim CurveFanLeftAcceleration7 As String
    Dim CurveFanLeftAcceleration8 As String
    Dim CurveFanLeftAcceleration9 As String
    Dim CurveFanLeftAcceleration10 As String
    Dim CurveFanLeftAcceleration11 As String
    Dim CurveFanRightAcceleration1 As String
    Dim CurveFanRightAcceleration2 As String
    Dim CurveFanRightAcceleration3 As String
    Dim CurveFanRightAcceleration4 As String
    Dim CurveFanRightAcceleration5 As String
    Dim CurveFanRightAcceleration6 As String
    Dim CurveFanRightAcceleration7 As String
    Dim CurveFanRightAcceleration8 As String
    Dim CurveFanRightAcceleration9 As String
    Dim CurveFanRightAcceleration10 As String
    Dim CurveFanRightAcceleration11 As String

    'Custom Curve CPU TEMP LOCATION
    Dim CurveCPUTempLoc1 As String
    ''' <summary>
    ''' The CPU and GPU temperature locations each cover suffixes 1 to 11. That is a wider range
    ''' than the 4 to 11 speed points, so points 1 to 3 have locations but no speed or
    ''' temperature-speed field.
    ''' </summary>
    Dim CurveCPUTempLoc2 As String
    Dim CurveCPUTempLoc3 As String
    Dim CurveCPUTempLoc4 As String
    Dim CurveCPUTempLoc5 As String
    Dim CurveCPUTempLoc6 As String
    Dim CurveCPUTempLoc7 As String
    Dim CurveCPUTempLoc8 As String
    Dim CurveCPUTempLoc9 As String
    Dim CurveCPUTempLoc10 As String
    Dim CurveCPUTempLoc11 As String
    Dim CurveGPUTempLoc1 As String
    Dim CurveGPUTempLoc2 As String
    Dim CurveGPUTempLoc3 As String
    Dim CurveGPUTempLoc4 As String
    Dim CurveGPUTempLoc5 As String
    Dim CurveGPUTempLoc6 As String
    Dim CurveGPUTempLoc7 As String
    Dim CurveGPUTempLoc8 As String
    Dim CurveGPUTempLoc9 As String
    Dim CurveGPUTempLoc10 As String
    Dim CurveGPUTempLoc11 As String

    ''' <summary>
    ''' The suffixes here are 1 to 3 and 5 to 8, seven fields in all, with no FanlessProtection4.
    ''' </summary>
    Dim FanlessProtection1 As String
    Dim FanlessProtection2 As String
    Dim FanlessProtection3 As String
    Dim FanlessProtection5 As String
    Dim FanlessProtection6 As String
    Dim FanlessProtection7 As String
    Dim FanlessProtection8 As String


End Class
