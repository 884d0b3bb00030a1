Imports LegionFanControl_v3

''' <summary>
''' The tests' own entry point, which the tray Exit and autostart tests start as a program of its own:
''' it runs Form1 as My.Application runs it and chooses Exit in the tray menu, which ends the process.
''' </summary>
Public Module TrayExit
    Sub Main()
        Dim form As New Form1()
        AddHandler form.Shown, Sub()
                                   form.NotifyIcon1.ContextMenuStrip.Show()
                                   form.tsmiExit.PerformClick()
                               End Sub
        Application.Run(form)
    End Sub
End Module

''' <summary>Jobs 13 to 16: light mode, the tray, exit, and the Donate and Update buttons.</summary>
Public Class TrayTests

    <Fact>
    Public Sub LightModeRecoloursEveryPanelAndLabel()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.Button1.Visible = True
                       pc.Form.Button1.PerformClick()
                       Assert.Equal(Color.Silver, pc.Form.grpAbout.BackColor)
                       Assert.Equal(Color.Silver, pc.Form.pnlMain.BackColor)
                       Assert.Equal(Color.Black, pc.Form.Label9.ForeColor)
                       Assert.Equal(Color.Black, pc.Form.lblFanSpeeds.ForeColor)
                       Assert.Equal(Color.FromArgb(222, 222, 222), pc.Form.BackColor)
                   End Sub)
    End Sub

    <Fact>
    Public Sub MinimisingHidesToTheTrayAndClicksOnTheIconRestoreOrOpenTheMenu()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       ' The window manager takes the new window in before it can minimise it.
                       pc.WaitFor(Function() False, 1)
                       pc.Form.WindowState = FormWindowState.Minimized
                       Assert.True(pc.WaitFor(Function() Not pc.Form.Visible))
                       Assert.True(pc.Form.NotifyIcon1.Visible)
                       ' Mono shows a window that the window manager iconified minimised again, so the icon's
                       ' clicks are tried on a window that is only hidden in the tray.
                       pc.Start()
                       pc.Form.Hide()
                       pc.Invoke("NotifyIcon1_MouseClick", pc.Form.NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                       Assert.True(pc.WaitFor(Function() pc.Form.Visible AndAlso pc.Form.WindowState = FormWindowState.Normal))
                       pc.Invoke("NotifyIcon1_MouseClick", pc.Form.NotifyIcon1, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
                       Assert.True(pc.Form.ContextMenuStrip1.Visible)
                       pc.Form.ContextMenuStrip1.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExitInTheTrayMenuEndsTheProgram()
        Laptop.Run(Sub(pc)
                       Assert.True(pc.RunTrayExit(""))
                       Assert.Contains("Normal User Exit", pc.Log())
                       Assert.Equal("STOPPED", pc.Value("service LFCRW", "State"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClosingResetsTheModeReleasesTheFanAndStopsTheDriver()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       pc.Form.btnEngageFanLock.PerformClick()
                       pc.Form.Close()
                       Assert.Equal("2", pc.Value("wmi root\WMI LENOVO_GAMEZONE_DATA", "GetThermalMode.Data"))
                       Assert.Equal("True", New Machine().Find("wmi root\CIMV2\power Win32_PowerPlan")(1).GetValue("IsActive"))
                       Assert.Equal("00", pc.Register("ab"))
                       Assert.Equal("STOPPED", pc.Value("service LFCRW", "State"))
                       Assert.Null(pc.Form.NotifyIcon1)
                       Assert.EndsWith("Normal User Exit" & Environment.NewLine, pc.Log())
                   End Sub)
    End Sub

    <Fact>
    Public Sub DonateAndUpdateHandTheirAddressToTheBrowser()
        Laptop.Run(Sub(pc)
                       pc.Start()
                       ' Mono cannot open an address through the shell (shared/NOTES.md): the handler's call is what is seen.
                       Dim donate = Assert.ThrowsAny(Of ComponentModel.Win32Exception)(Sub() pc.Form.btnDonate.PerformClick())
                       Assert.Matches("Process\.Start[\s\S]*btnDonate_Click", donate.StackTrace)
                       pc.Form.btnSettings.PerformClick()
                       Dim update = Assert.ThrowsAny(Of ComponentModel.Win32Exception)(Sub() pc.Form.btnUpdate2.PerformClick())
                       Assert.Matches("Process\.Start[\s\S]*btnUpdate2_Click", update.StackTrace)
                   End Sub)
    End Sub

End Class
