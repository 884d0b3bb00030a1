' Gathers hardware facts and drives fan and power settings, through WMI queries and method calls,
' an external tool run through cmd.exe, and the powercfg command. Results land in Form1 fields
' such as WMI_Instance, WMI_MaxSupportedFanSpeed and the power-plan flags, which later methods
' read, and most steps append a line to the log at LogPath. WMIGetInstance must run before any
' method that builds an object path from WMI_Instance. ReadMaxSupportedFanSpeed or
' GetMaxRatedFanSpeed set the speed limit that SetFanRange then turns into slider ranges.
' CheckWindowsPowerPlansExist decides whether cbPowerPlan stays usable, and WMISetWindowsPowerPlan
' honours that.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries three sources in turn for the fan speed limit. WMI_MaxSupportedFanSpeedOK gates each
    ''' one, so the first source that finishes without throwing wins, and later calls skip all three
    ''' once the flag is set.
    ''' </summary>
    Public Sub ReadMaxSupportedFanSpeed()

        Try
            ' If the query returns no rows, the value is left as it was, yet the flag still
            ' becomes True, so the later sources are not tried.
            If WMI_MaxSupportedFanSpeedOK = False Then
                Dim WMISearcher As Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\WMI", "SELECT * FROM LENOVO_FAN_TABLE_DATA WHERE Fan_Id=0")
                Dim WMIQueryCollection As Management.ManagementObjectCollection = WMISearcher.Get()
                For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection
                    WMI_MaxSupportedFanSpeed = WMIQueryObj("DefaultFanMaxSpeed").ToString.Trim
                Next
                FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                FileLog.WriteLine("WMI Maximum Supported Fan Speed: " & WMI_MaxSupportedFanSpeed)
                FileLog.Close()
                WMI_MaxSupportedFanSpeedOK = True
            End If
        Catch
        End Try

        ' This source builds its path from WMI_Instance, so WMIGetInstance must have run first.
        ' Unlike the other two sources, it writes no log line.
        Try
            If WMI_MaxSupportedFanSpeedOK = False Then
                Dim WMIObject As Management.ManagementObject = New System.Management.ManagementObject("root\WMI", "LENOVO_GAMEZONE_DATA.InstanceName='" & WMI_Instance & "'", Nothing)
                Dim WMIOutput As Management.ManagementBaseObject = WMIObject.InvokeMethod("GetFanMaxSpeed", Nothing, Nothing)
                WMI_MaxSupportedFanSpeed = WMIOutput("Data").ToString.Trim
                WMI_MaxSupportedFanSpeedOK = True
            End If
        Catch
        End Try

        ' Reached only when both earlier sources threw. It reads the current maximum field of the
        ' same table instead of the default one.
        Try
            If WMI_MaxSupportedFanSpeedOK = False Then
                Dim WMISearcher As Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\WMI", "SELECT * FROM LENOVO_FAN_TABLE_DATA WHERE Fan_Id=0")
                Dim WMIQueryCollection As Management.ManagementObjectCollection = WMISearcher.Get()
                For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection
                    WMI_MaxSupportedFanSpeed = WMIQueryObj("CurrentFanMaxSpeed").ToString.Trim
                Next
                FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
                FileLog.WriteLine("WMI Maximum Supported Fan Speed: " & WMI_MaxSupportedFanSpeed)
                FileLog.Close()
                WMI_MaxSupportedFanSpeedOK = True
            End If
        Catch
        End Try

        ' If every source failed and the field was still empty, 3400 is stored as the limit.
        If WMI_MaxSupportedFanSpeed = "" Then
            WMI_MaxSupportedFanSpeed = "3400"
        End If

    End Sub

    ''' <summary>
    ''' Sets the ceiling of the five upper curve sliders, which work in hundreds of RPM. For
    ''' example, a limit of 3400 is first raised to 4400, giving a slider maximum of 44, while a
    ''' limit of 4800 is kept and gives 48.
    ''' </summary>
    Public Sub SetFanRange()

        ' The raised value is stored back into WMI_MaxSupportedFanSpeed, so later readers of the
        ' field see at least 4400.
        If WMI_MaxSupportedFanSpeed < 4400 Then
            WMI_MaxSupportedFanSpeed = 4400
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Detected WMI Max Supported Fan Speed less than 4400. Raising LegionFanControl Maximum allowed Curve value 4400.")
            FileLog.Close()
        End If

        trbCurveFan4.Maximum = WMI_MaxSupportedFanSpeed / 100
        trbCurveFan5.Maximum = WMI_MaxSupportedFanSpeed / 100
        trbCurveFan6.Maximum = WMI_MaxSupportedFanSpeed / 100
        trbCurveFan7.Maximum = WMI_MaxSupportedFanSpeed / 100
        trbCurveFan8.Maximum = WMI_MaxSupportedFanSpeed / 100

    End Sub

    ''' <summary>
    ''' Every returned instance overwrites WMI_Instance and is logged, so with several rows the last
    ''' one wins. With none, the field keeps its previous value.
    ''' </summary>
    Public Sub WMIGetInstance()

        Dim WMISearcher As Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\WMI", "SELECT * FROM LENOVO_GAMEZONE_DATA")
        Dim WMIQueryCollection As Management.ManagementObjectCollection = WMISearcher.Get()

        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection
            WMI_Instance = WMIQueryObj("InstanceName").ToString.Trim

            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("WMI Instance: " & WMI_Instance)
            FileLog.Close()
        Next

    End Sub

    ''' <summary>
    ''' Reads the current mode into WMIGetPowerModeValue. The values 1, 2 and 3 are the ones
    ''' GetMaxRatedFanSpeed maps to its quiet, balance and performance handlers.
    ''' </summary>
    Public Sub WMIGetPowerMode()

        Dim WMIObject As Management.ManagementObject = New System.Management.ManagementObject("root\WMI", "LENOVO_GAMEZONE_DATA.InstanceName='" & WMI_Instance & "'", Nothing)
        Dim WMIOutput As Management.ManagementBaseObject = WMIObject.InvokeMethod("GetThermalMode", Nothing, Nothing)
        WMIGetPowerModeValue = WMIOutput("Data")

    End Sub

    ''' <summary>
    ''' The caller sets WMIPowerModeTarget before calling. It is passed as the Data input of the
    ''' SetSmartFanMode method on the current instance.
    ''' </summary>
    Public Sub WMISetPowerMode()

        Dim WMIPowerModeObject As Management.ManagementObject = New System.Management.ManagementObject("root\WMI", "LENOVO_GAMEZONE_DATA.InstanceName='" & WMI_Instance & "'", Nothing)
        Dim InParams As Management.ManagementBaseObject = WMIPowerModeObject.GetMethodParameters("SetSmartFanMode") 'WMI_SetSmartFanMode
        InParams("Data") = WMIPowerModeTarget
        WMIPowerModeObject.InvokeMethod("SetSmartFanMode", InParams, Nothing) 'WMI_SetSmartFanMode

    End Sub

    ''' <summary>
    ''' Takes BatteryStatus from each battery row, so the last row wins. With no battery,
    ''' WMIGetPowerChargeModeValue keeps its old value.
    ''' </summary>
    Public Sub WMIGetPowerChargeMode()

        Dim WMISearcher As Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_Battery")
        Dim WMIQueryCollection As Management.ManagementObjectCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection
            WMIGetPowerChargeModeValue = WMIQueryObj("BatteryStatus")
        Next

    End Sub

    ''' <summary>
    ''' Unlike the other GAMEZONE calls, this one uses a fixed instance name rather than
    ''' WMI_Instance.
    ''' </summary>
    Public Sub ReadHybrid()

        Dim WMIObject As Management.ManagementObject = New System.Management.ManagementObject("root\WMI", "LENOVO_GAMEZONE_DATA.InstanceName='ACPI\PNP0C14\GMZN_0'", Nothing)
        Dim WMIOutput As Management.ManagementBaseObject = WMIObject.InvokeMethod("GetGSyncStatus", Nothing, Nothing)

        ' A reply of "0" sets HybridMode to True and "1" sets it to False. Any other reply also
        ' gives True.
        If WMIOutput("Data") = "0" Then
            HybridMode = True
        ElseIf WMIOutput("Data") = "1" Then
            HybridMode = False
        Else
            HybridMode = True
        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless cbPowerPlan is checked, and CheckWindowsPowerPlansExist unchecks and
    ''' hides that box when none of the three plans exists. When it runs, it blocks until the
    ''' command exits.
    ''' </summary>
    Public Sub WMISetWindowsPowerPlan()

        If cbPowerPlan.Checked = True Then
            Dim WMISet As Process = New Process
            WMISet.StartInfo.FileName = "cmd.exe"
            ' WMIWindowsPowerPlanTarget is placed inside the quoted powercfg /S command line.
            WMISet.StartInfo.Arguments = "/c " & ControlChars.Quote & "powercfg /S " & WMIWindowsPowerPlanTarget & ControlChars.Quote
            WMISet.StartInfo.CreateNoWindow = True
            WMISet.StartInfo.UseShellExecute = False
            WMISet.StartInfo.RedirectStandardOutput = True
            WMISet.Start()
            WMISet.WaitForExit()
        End If

    End Sub

    ''' <summary>
    ''' Reads register 0xab with the tool at MemPath. It writes 0 to that register only when the
    ''' trimmed output contains "08", so the register is left alone when it already reads otherwise.
    ''' </summary>
    Public Sub RemoveFanLockStartup()

        Dim ReadPort08 As Process = New Process
        ReadPort08.StartInfo.FileName = "cmd.exe"
        ReadPort08.StartInfo.Arguments = "/c" & ControlChars.Quote & ControlChars.Quote & MemPath & ControlChars.Quote & " rec 0xab" & ControlChars.Quote
        ReadPort08.StartInfo.CreateNoWindow = True
        ReadPort08.StartInfo.UseShellExecute = False
        ReadPort08.StartInfo.RedirectStandardOutput = True
        ReadPort08.Start()
        ReadPort08.WaitForExit()
        ' Output is read only after the process has exited. The check is a substring match on the
        ' whole reply.
        If ReadPort08.StandardOutput.ReadToEnd.Trim.Contains("08") Then
            Dim WritePort08 As Process = New Process
            WritePort08.StartInfo.FileName = "cmd.exe"
            WritePort08.StartInfo.Arguments = "/c" & ControlChars.Quote & ControlChars.Quote & MemPath & ControlChars.Quote & " wec 0xab 0" & ControlChars.Quote
            WritePort08.StartInfo.CreateNoWindow = True
            WritePort08.StartInfo.UseShellExecute = False
            WritePort08.StartInfo.RedirectStandardOutput = True
            WritePort08.Start()
            WritePort08.WaitForExit()
        End If

    End Sub

    ''' <summary>
    ''' Writes 0 to register 0xab unconditionally and waits for the tool to exit. EngageFanLock
    ''' writes 08 to the same register.
    ''' </summary>
    Public Sub RemoveFanLock()

        Dim WritePort08 As Process = New Process
        WritePort08.StartInfo.FileName = "cmd.exe"
        WritePort08.StartInfo.Arguments = "/c" & ControlChars.Quote & ControlChars.Quote & MemPath & ControlChars.Quote & " wec 0xab 0" & ControlChars.Quote
        WritePort08.StartInfo.CreateNoWindow = True
        WritePort08.StartInfo.UseShellExecute = False
        WritePort08.StartInfo.RedirectStandardOutput = True
        WritePort08.Start()
        WritePort08.WaitForExit()

    End Sub

    ''' <summary>
    ''' The value written here is the one RemoveFanLockStartup looks for before clearing the
    ''' register.
    ''' </summary>
    Public Sub EngageFanLock()

        Dim WritePort08 As Process = New Process
        WritePort08.StartInfo.FileName = "cmd.exe"
        WritePort08.StartInfo.Arguments = "/c" & ControlChars.Quote & ControlChars.Quote & MemPath & ControlChars.Quote & " wec 0xab 08" & ControlChars.Quote
        WritePort08.StartInfo.CreateNoWindow = True
        WritePort08.StartInfo.UseShellExecute = False
        WritePort08.StartInfo.RedirectStandardOutput = True
        WritePort08.Start()
        WritePort08.WaitForExit()

    End Sub

    ''' <summary>
    ''' Stores the tool's trimmed output verbatim in ATOStatus, including any error text, because
    ''' nothing here parses it.
    ''' </summary>
    Public Sub ReadATO()

        Dim ReadPort53 As Process = New Process
        ReadPort53.StartInfo.FileName = "cmd.exe"
        ReadPort53.StartInfo.Arguments = "/c" & ControlChars.Quote & ControlChars.Quote & MemPath & ControlChars.Quote & " rec 0x53" & ControlChars.Quote
        ReadPort53.StartInfo.CreateNoWindow = True
        ReadPort53.StartInfo.UseShellExecute = False
        ReadPort53.StartInfo.RedirectStandardOutput = True
        ReadPort53.Start()
        ReadPort53.WaitForExit()
        ATOStatus = ReadPort53.StandardOutput.ReadToEnd.Trim

    End Sub

    ''' <summary>
    ''' Measures the curve limit by switching to mode 3, reading the ten stored curve points, and
    ''' restoring the earlier mode. Brute-curve reapplication is paused around the read so that it
    ''' cannot rewrite the curve in the meantime.
    ''' </summary>
    Public Sub GetMaxRatedFanSpeed()

        Dim CurrentPowerMode As String
        ' The mode is saved before the switch below so that it can be re-applied at the end.
        WMIGetPowerMode()
        CurrentPowerMode = WMIGetPowerModeValue

        ' Unchecking cbBruteCurve and zeroing BruteCurveCountdown pause curve reapplication until
        ' both are restored after the read.
        cbBruteCurve.Checked = False
        BruteCurveCountdown = 0
        ' Mode 3 is the same value that the performance branch below re-applies.
        WMIPowerModeTarget = "3"
        WMISetPowerMode()

        Dim GetRawHexCurve As Process = New Process
        GetRawHexCurve.StartInfo.FileName = "cmd.exe"
        ' Passes five left-fan and five right-fan curve locations in one read command. The reply
        ' is expected to be space-separated hex tokens.
        GetRawHexCurve.StartInfo.Arguments = "/c" & ControlChars.Quote & ControlChars.Quote & MemPath & ControlChars.Quote & " r " & CurveFanLeftLoc6 & " " & CurveFanLeftLoc7 & " " & CurveFanLeftLoc8 & " " & CurveFanLeftLoc9 & " " & CurveFanLeftLoc10 & " " & CurveFanRightLoc6 & " " & CurveFanRightLoc7 & " " & CurveFanRightLoc8 & " " & CurveFanRightLoc9 & " " & CurveFanRightLoc10 & ControlChars.Quote
        GetRawHexCurve.StartInfo.CreateNoWindow = True
        GetRawHexCurve.StartInfo.UseShellExecute = False
        GetRawHexCurve.StartInfo.RedirectStandardOutput = True
        GetRawHexCurve.Start()
        GetRawHexCurve.WaitForExit()

        Dim RawHexFanCurve() As String = GetRawHexCurve.StandardOutput.ReadToEnd.Trim.Split(" "c)
        ' Each token is parsed as hex and must fit in a byte. Empty output, a doubled space or a
        ' reply such as "Driver Not Loaded" makes Convert throw: the limit then stays as it was,
        ' and the mode saved above is still restored below.
        Try
            ' For example, a reply of "2C 2E 30" becomes the bytes 44, 46 and 48.
            Dim RawHexFanCurveArray = RawHexFanCurve.Select(Function(n) Convert.ToByte(Convert.ToInt32(n, 16))).ToArray
            ' The largest point has "00" appended, so 48 becomes "4800", which is the
            ' hundreds-of-RPM scale SetFanRange divides by.
            WMI_MaxSupportedFanSpeed = RawHexFanCurveArray.Max & "00"

            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Fan Curve Limit: " & RawHexFanCurveArray.Max & "00 RPM")
            FileLog.Close()
        Catch ex As Exception
            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Fan Curve Limit not read: " & ex.Message)
            FileLog.Close()
        End Try

        ' An empty hysteresis box counts as 0.
        BruteCurveCountdown = Val(tbHysteresis.Text)
        ' The countdown is restored before the box is rechecked, so reapplication resumes with the
        ' hysteresis delay.
        cbBruteCurve.Checked = True

        ' A saved mode outside 1 to 3 leaves the device in mode 3, because no handler runs.
        If CurrentPowerMode = 1 Then
            QuietUIAndVariables()
            ApplyQuietModeAndCurve()
        ElseIf CurrentPowerMode = 2 Then
            BalanceUIAndVariables()
            ApplyBalanceModeAndCurve()
        ElseIf CurrentPowerMode = 3 Then
            PerformanceUIAndVariables()
            ApplyPerformanceModeAndCurve()
        End If

    End Sub

    ''' <summary>
    ''' Decides, from the installed plans, whether the power-plan option is offered. It also sets
    ''' one existence flag per plan that other code can read.
    ''' </summary>
    Public Sub CheckWindowsPowerPlansExist()

        Dim WMISearcher As Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\CIMV2\power", "SELECT * FROM Win32_PowerPlan")
        Dim WMIQueryCollection As Management.ManagementObjectCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection
            ' The string form of each plan is appended to whatever WindowsPowerPlanData already
            ' holds. The GUID checks below are plain substring searches over that text.
            WindowsPowerPlanData = WindowsPowerPlanData & vbCrLf & WMIQueryObj.ToString
        Next

        ' Each of the three GUIDs sets its own flag independently, so any combination of the three
        ' can be found.
        If WindowsPowerPlanData.Contains("16edbccd-dee9-4ec4-ace5-2f0b5f2a8975") Then
            WindowsPowerPlanQuietExists = True
        Else
            WindowsPowerPlanQuietExists = False
        End If

        If WindowsPowerPlanData.Contains("85d583c5-cf2e-4197-80fd-3789a227a72c") Then
            WindowsPowerPlanBalanceExists = True
        Else
            WindowsPowerPlanBalanceExists = False
        End If

        If WindowsPowerPlanData.Contains("52521609-efc9-4268-b9ba-67dea73f18b2") Then
            WindowsPowerPlanPerformanceExists = True
        Else
            WindowsPowerPlanPerformanceExists = False
        End If

        ' The box is only hidden when all three plans are absent. If at least one is present, the
        ' box keeps its current state.
        If WindowsPowerPlanQuietExists = False And WindowsPowerPlanBalanceExists = False And WindowsPowerPlanPerformanceExists = False Then
            cbPowerPlan.Visible = False
            cbPowerPlan.Enabled = False
            cbPowerPlan.Checked = False
        End If

        FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
        FileLog.WriteLine(WindowsPowerPlanData)
        FileLog.WriteLine("Official Lenovo Legion Quiet Power Plan Exists: " & WindowsPowerPlanQuietExists)
        FileLog.WriteLine("Official Lenovo Legion Balance Power Plan Exists: " & WindowsPowerPlanBalanceExists)
        FileLog.WriteLine("Official Lenovo Legion Performance Power Plan Exists: " & WindowsPowerPlanPerformanceExists)
        FileLog.Close()

    End Sub

    ''' <summary>
    ''' Logs model, BIOS, OS, CPU and GPU details and copies some of them into the form fields. For
    ''' each query, the last returned row wins, which matters for the GPU on machines with more than
    ''' one video controller.
    ''' </summary>
    Public Sub ReadSystemInformation()

        Dim WMISearcher As Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\WMI", "SELECT * FROM MS_SystemInformation")
        Dim WMIQueryCollection As Management.ManagementObjectCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection

            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Model: " & WMIQueryObj("SystemVersion"))
            formModelName = WMIQueryObj("SystemVersion")
            FileLog.WriteLine("Bios Version: " & WMIQueryObj("BIOSVersion"))
            formBiosVersion = WMIQueryObj("BIOSVersion")
            FileLog.Close()

        Next

        WMISearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_OperatingSystem")
        WMIQueryCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection

            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("Installed OS: " & WMIQueryObj("Name"))
            FileLog.WriteLine("OS Version: " & WMIQueryObj("Version"))
            FileLog.Close()

        Next

        WMISearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_Processor")
        WMIQueryCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection

            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("CPU: " & WMIQueryObj("Name"))
            formCPU = WMIQueryObj("Name")
            FileLog.Close()

        Next

        WMISearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_VideoController")
        WMIQueryCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection

            FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)
            FileLog.WriteLine("GPU: " & WMIQueryObj("Name"))
            formGPU = WMIQueryObj("Name")
            FileLog.Close()

        Next

        WMISearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_ComputerSystemProduct")
        WMIQueryCollection = WMISearcher.Get()
        For Each WMIQueryObj As Management.ManagementObject In WMIQueryCollection
            ' UUID is converted with ToString, so a row with no UUID value would throw here.
            formUUID = WMIQueryObj("UUID").ToString.Trim
        Next

    End Sub

    ''' <summary>
    ''' WMIGetRealFanSpeedMethod picks one of two WMI routes. A ManagementException switches it to
    ''' the other route for the next call, leaving WMIRealFanSpeed unchanged this time.
    ''' </summary>
    Public Sub WMIGetRealFanSpeed()

        ' Any method value other than 1 or 2 runs neither route, so the box just shows the last
        ' stored speed.
        If WMIGetRealFanSpeedMethod = 2 Then
            Try
                Dim WMIObject As Management.ManagementObject = New System.Management.ManagementObject("root\WMI", "LENOVO_FAN_METHOD.InstanceName='" & WMI_Instance & "'", Nothing)
                Dim InParams As Management.ManagementBaseObject = WMIObject.GetMethodParameters("Fan_GetCurrentFanSpeed")
                Dim OutParams As Management.ManagementBaseObject
                InParams("FanID") = 0
                OutParams = WMIObject.InvokeMethod("Fan_GetCurrentFanSpeed", InParams, Nothing)
                WMIRealFanSpeed = OutParams("CurrentFanSpeed").ToString.Trim
            Catch err As Management.ManagementException
                WMIGetRealFanSpeedMethod = 1
            End Try
        ElseIf WMIGetRealFanSpeedMethod = 1 Then
            Try
                Dim WMIObject As Management.ManagementObject = New System.Management.ManagementObject("root\WMI", "LENOVO_GAMEZONE_DATA.InstanceName='" & WMI_Instance & "'", Nothing)
                Dim WMIOutput As Management.ManagementBaseObject = WMIObject.InvokeMethod("GetFan1Speed", Nothing, Nothing)
                WMIRealFanSpeed = WMIOutput("Data").ToString.Trim
            Catch err As Management.ManagementException
                WMIGetRealFanSpeedMethod = 2
            End Try
        End If

        ' This runs even after a failed read, so the box then repeats the previous reading with "
        ' RPM" appended.
        tbFanSpeedSensor.Text = WMIRealFanSpeed & " RPM"

    End Sub

End Class
