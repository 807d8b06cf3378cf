Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.Win32

<TestFixture>
Public Class WindowTests
    Inherits WindowFixture

    <Test>
    Sub SpeedTestIsInTheTrayMenuAndWired()
        ' With no adapter saved, the settings panel is open when these checks run.
        Dim f = Window.Open()
        Assert.That(f.mnuTray.Items.Contains(f.mnuMainSpeedTest))
        Assert.That(f.mnuMainSpeedTest.Text, [Is].EqualTo("Speed test"))
        ' This machine cannot open the page, so the handler is looked up instead of run.
        Dim key = GetType(ToolStripItem).GetField("ClickEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Events is a protected property of Component, so reflection is used to read it. Indexing
        ' the handler list by the static ClickEvent key gives the combined delegate for the menu
        ' item's Click.
        Dim events = CType(GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.mnuMainSpeedTest), EventHandlerList)
        Assert.That(events(key).GetInvocationList().Select(Function(d) d.Method.Name), Has.Member("mnuMainSpeedTest_Click"))
    End Sub

    <Test>
    Sub HideWindowKeepsItsOwnSettingApartFromShowCpu()
        Dim f = Window.Open()
        Assert.That(f.chkHideWindow.Checked, [Is].False)
        ' Hides the CPU row, a separate setting from hiding the window, which must still read
        ' unchecked after the restart.
        f.mnuShowCPU1.PerformClick()
        f = Window.Restart(f)
        Assert.That(f.chkHideWindow.Checked, [Is].False)
        Assert.That(f.ShowInTaskbar)
        f.chkHideWindow.Checked = True
        f = Window.Restart(f)
        Assert.That(f.chkHideWindow.Checked)
        Assert.That(f.ShowInTaskbar, [Is].False)
        ' The CPU row hidden before the first restart is still hidden after the second.
        Assert.That(f.progressCPU.Visible, [Is].False)
    End Sub

    <Test>
    Sub HideWindowAtRunTimeKeepsTheWindowAndADarkStartStaysDark()
        Dim f = Window.Open()
        ' Switches to the dark theme before hiding the window, so the test checks that hiding
        ' keeps the window's bounds and colours unchanged.
        f.ButThemeSwitch.PerformClick()
        Dim bounds = f.Bounds
        f.chkHideWindow.Checked = True
        Window.Pump()
        Assert.That(f.Bounds, [Is].EqualTo(bounds))
        Assert.That(f.BackColor, [Is].EqualTo(Color.FromArgb(60, 60, 60)))
        Assert.That(f.Panel1.Visible)
        AssertTitleButtonsDrawn(f)
        f = Window.Restart(f)
        Assert.That(f.BackColor, [Is].EqualTo(Color.FromArgb(60, 60, 60)))
        AssertTitleButtonsDrawn(f)
    End Sub

    <Test>
    Sub TitleButtonsAreDrawnAboveTheTitle()
        AssertTitleButtonsDrawn(Window.Open())
    End Sub

    Private Shared Sub AssertTitleButtonsDrawn(f As frmMain)
        ' The loading panel covers the window until the worker's first report.
        Window.Sample(f)
        Using shot As New Bitmap(1, 1)
            For Each b In {f.butShow, f.butSettings, f.butPIN, f.butMin, f.butClose}
                ' A flat button's left border is drawn in its text colour, over the title label.
                Using g = Graphics.FromImage(shot)
                    ' Copies one screen pixel at the left edge, halfway down each title button.
                    ' This needs a real display showing the window.
                    g.CopyFromScreen(b.PointToScreen(New Point(0, b.Height \ 2)), Point.Empty, shot.Size)
                End Using
                ' The pixel must differ from the title label's background, which shows the
                ' button's border is drawn above the label.
                Assert.That(shot.GetPixel(0, 0).ToArgb(), [Is].Not.EqualTo(f.lblTitle.BackColor.ToArgb()), b.Name)
            Next
        End Using
    End Sub

    Private Shared Function SettingsHeight(f As frmMain) As Integer
        Using g = f.CreateGraphics()
            ' Scales 480 logical pixels by the screen's DPI: 480 at 96 DPI and 720 at 144 DPI.
            Return CInt(480 * g.DpiX / 96)
        End Using
    End Function

    ''' <summary>Sends WM_NCHITTEST for a client point through the form's own WndProc.</summary>
    Private Shared Function HitTest(f As frmMain, clientPoint As Point) As Integer
        Dim p = f.PointToScreen(clientPoint)
        ' 0x84 is WM_NCHITTEST. The screen point is packed with y in the high 16 bits and x in the
        ' low 16; for example, (100, 50) gives 50 << 16 Or 100 = 3,276,900.
        Dim m = Message.Create(f.Handle, &H84, IntPtr.Zero, New IntPtr((p.Y << 16) Or p.X))
        Dim args As Object() = {m}
        ' WndProc takes the Message ByRef, so reflection writes the updated Message back into
        ' args(0). The result is read from there, not from the local m.
        GetType(frmMain).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
        Return CType(args(0), Message).Result.ToInt32()
    End Function

    Private Shared Sub Raise(c As Control, handler As String, e As MouseEventArgs)
        ' Calls Control's protected OnMouseDown, OnMouseMove or OnMouseUp, which raises the event
        ' so the form's own handlers run as they would for a real mouse.
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Sub AssertGraphsEmpty(f As frmMain)
        For Each g In Window.Graphs(f)
            Assert.That(g.BarPeakValue, [Is].EqualTo(0), g.Name)
        Next
    End Sub

    Private Shared Sub FillGraphs(f As frmMain)
        f.txtPingAddress.Text = "127.0.0.1"
        Window.Sample(f, 2)
        ' A RAM peak above zero proves the two samples put history into the graphs before they are
        ' cleared.
        Assert.That(f.progressRAM.BarPeakValue, [Is].GreaterThan(0))
    End Sub

    <Test>
    Sub TrayOpenShowsTheMinimisedWindow()
        Dim f = Window.Open("lo")
        f.butMin.PerformClick()
        ' Minimising hides the window to the tray. Waiting for it to be hidden ensures the tray
        ' command has something to restore.
        Window.PumpUntil(Function() Not f.Visible)
        f.mnuTrayShow.PerformClick()
        Window.PumpUntil(Function() f.WindowState = FormWindowState.Normal)
        Assert.That(f.Visible)
        Assert.That(f.WindowState, [Is].EqualTo(FormWindowState.Normal))
        ' The saved window state is 1 once the window is back to normal; the minimise test expects
        ' 0.
        Assert.That(ISMon.My.Settings.Windowstate, [Is].EqualTo(1))
    End Sub

    <Test>
    Sub TrayResetWindowPositionMovesToTheOriginAtDefaultSizeAndSaves()
        Dim f = Window.Open("lo")
        f.Bounds = New Rectangle(100, 80, 700, 350)
        f.mnuTrayResetWindow.PerformClick()
        ' The window returns to the origin at 600 × 300, whatever bounds it had, and all four
        ' values are saved.
        Assert.That(f.Bounds, [Is].EqualTo(New Rectangle(0, 0, 600, 300)))
        Assert.That({ISMon.My.Settings.FormLeft, ISMon.My.Settings.FormTop, ISMon.My.Settings.FormWidth, ISMon.My.Settings.FormHeight},
                    [Is].EqualTo({0, 0, 600, 300}))
    End Sub

    <Test>
    Sub TrayClearHistoryEmptiesAllGraphs()
        Dim f = Window.Open("lo")
        FillGraphs(f)
        f.mnuTrayClearHistory.PerformClick()
        AssertGraphsEmpty(f)
    End Sub

    <Test>
    Sub ClearHistoryButtonEmptiesAllGraphs()
        Dim f = Window.Open("lo")
        FillGraphs(f)
        f.butSettings.PerformClick()
        f.butHistoryClear.PerformClick()
        AssertGraphsEmpty(f)
    End Sub

    ''' <summary>Closes the window with a click and finds it gone and its position saved.</summary>
    Private Shared Sub AssertClosesAndSaves(click As Action(Of frmMain))
        Dim f = Window.Open("lo")
        ' Moves the window so the saved left edge is 33, a value a default start would not give.
        f.Left = 33
        click(f)
        Window.Pump()
        Assert.That(f.IsDisposed)
        ' Reloading reads the settings from the saved file, so the check proves the close wrote
        ' them to disk, not only to memory.
        ISMon.My.Settings.Reload()
        Assert.That(ISMon.My.Settings.FormLeft, [Is].EqualTo(33))
    End Sub

    <Test>
    Sub TrayExitClosesAndSaves()
        AssertClosesAndSaves(Sub(f) f.mnuTrayExit.PerformClick())
    End Sub

    <Test>
    Sub CloseButtonClosesAndSaves()
        AssertClosesAndSaves(Sub(f) f.butClose.PerformClick())
    End Sub

    <Test>
    Sub MinimiseHidesTheWindowAndIsRemembered()
        ' Mono learns that a window is minimised from the window manager, so one runs for this test.
        Using manager = Process.Start(New ProcessStartInfo("openbox") With {.UseShellExecute = False, .RedirectStandardError = True})
            Threading.Thread.Sleep(1000)
            Dim f = Window.Open("lo")
            f.butMin.PerformClick()
            Window.PumpUntil(Function() Not f.Visible)
            Assert.That(f.Visible, [Is].False)
            Assert.That(ISMon.My.Settings.Windowstate, [Is].EqualTo(0))
            ' Closes the window before openbox is killed, so no window is left open without its
            ' window manager.
            Window.CloseAll()
            manager.Kill()
        End Using
    End Sub

    <Test>
    Sub DraggingTheTitleMovesTheWindowAndSavesOnRelease()
        Dim f = Window.Open("lo")
        f.Location = New Point(10, 10)
        ' The press is at (5, 5) in the title and the move is to (45, 25), an offset of (40, 20).
        ' From (10, 10) the window ends at (50, 30).
        Raise(f.lblTitle, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Raise(f.lblTitle, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 45, 25, 0))
        Assert.That(f.Location, [Is].EqualTo(New Point(50, 30)))
        ' The move alone saves nothing, so the setting keeps its default of 0 until the button is
        ' released.
        Assert.That(ISMon.My.Settings.FormLeft, [Is].EqualTo(0))
        Raise(f.lblTitle, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 45, 25, 0))
        Assert.That({ISMon.My.Settings.FormLeft, ISMon.My.Settings.FormTop}, [Is].EqualTo({50, 30}))
    End Sub

    <Test>
    Sub EdgesAndCornersGiveTheirHitCodesAndSaveTheSize()
        Dim f = Window.Open("lo")
        f.Width = 620
        Dim w = f.ClientSize.Width - 1, h = f.ClientSize.Height - 1
        ' The codes are the Win32 hit-test values: 17 bottom-right, 16 bottom-left, 14 top-right,
        ' 13 top-left, 12 top, 15 bottom, 10 left and 11 right.
        Assert.That(HitTest(f, New Point(w, h)), [Is].EqualTo(17))
        ' The hit test also saves the current size, so the 620 set above is read back along with
        ' the full height.
        Assert.That(ISMon.My.Settings.FormWidth, [Is].EqualTo(620))
        Assert.That(ISMon.My.Settings.FormHeight, [Is].EqualTo(f.Height))
        Assert.That(HitTest(f, New Point(0, h)), [Is].EqualTo(16))
        Assert.That(HitTest(f, New Point(w, 0)), [Is].EqualTo(14))
        Assert.That(HitTest(f, New Point(0, 0)), [Is].EqualTo(13))
        Assert.That(HitTest(f, New Point(300, 0)), [Is].EqualTo(12))
        Assert.That(HitTest(f, New Point(300, h)), [Is].EqualTo(15))
        Assert.That(HitTest(f, New Point(0, 100)), [Is].EqualTo(10))
        Assert.That(HitTest(f, New Point(w, 100)), [Is].EqualTo(11))
        ' A point in the middle of the client area must not be taken for any edge or corner.
        Assert.That(HitTest(f, New Point(300, 100)), [Is].Not.InRange(10, 17))
    End Sub

    <Test>
    Sub SavedHeightLeavesOutTheOpenSettingsPanel()
        Dim f = Window.Open()
        ' With no adapter saved, the settings panel is open. The height saved by the hit test must
        ' leave out its DPI-scaled height.
        HitTest(f, New Point(f.ClientSize.Width - 1, f.ClientSize.Height - 1))
        Assert.That(ISMon.My.Settings.FormHeight, [Is].EqualTo(f.Height - SettingsHeight(f)))
    End Sub

    <Test>
    Sub SettingsButtonOpensAndClosesThePanel()
        Dim f = Window.Open("lo")
        Dim closed = f.Height
        f.butSettings.PerformClick()
        Assert.That(f.butSettings.Text, [Is].EqualTo("˄ Settings"))
        ' Opening the panel adds exactly its DPI-scaled height, and closing it returns the window
        ' to the height it had before.
        Assert.That(f.Height, [Is].EqualTo(closed + SettingsHeight(f)))
        Assert.That(f.Panel1.Visible)
        f.butSettings.PerformClick()
        Assert.That(f.butSettings.Text, [Is].EqualTo("˅ Settings"))
        Assert.That(f.Height, [Is].EqualTo(closed))
        Assert.That(f.Panel1.Visible, [Is].False)
    End Sub

    <Test>
    Sub ShowMenuHidesAndShowsEachRow()
        Dim f = Window.Open("lo")
        Dim items = {f.mnuShow1DL, f.mnuShow1UL, f.mnuShowPing, f.mnuShowCPU1, f.mnuShowRAM1}
        Dim names = {"ShowDownSpeed", "ShowUpSpeed", "ShowPing", "ShowCPU", "ShowRAM"}
        For row = 1 To 5
            ' Row numbers in pnlMain start at 1 for the download graph, so each graph and setting
            ' name is taken at index row - 1.
            Dim graph = Window.Graphs(f)(row - 1), name = names(row - 1)
            items(row - 1).PerformClick()
            ' A hidden row collapses to height 0, its graph is hidden and its setting is stored as
            ' False. A second click restores the height of 20.
            Assert.That(f.pnlMain.RowStyles(row).Height, [Is].EqualTo(0), name)
            Assert.That(graph.Visible, [Is].False, name)
            Assert.That(ISMon.My.Settings(name), [Is].False, name)
            items(row - 1).PerformClick()
            Assert.That(f.pnlMain.RowStyles(row).Height, [Is].EqualTo(20), name)
            Assert.That(graph.Visible, name)
            Assert.That(ISMon.My.Settings(name), name)
        Next
    End Sub

    <Test>
    Sub ThemeSwitchesToDarkIsSavedAndAppliedAtTheNextStart()
        Dim f = Window.Open()
        f.ButThemeSwitch.PerformClick()
        Assert.That(ISMon.My.Settings.DarkMode)
        Assert.That(f.BackColor, [Is].EqualTo(Color.FromArgb(60, 60, 60)))
        f = Window.Restart(f)
        ' After the restart the dark theme is read from the settings, so the main panel comes up
        ' in its darker shade.
        Assert.That(f.pnlMain.BackColor, [Is].EqualTo(Color.FromArgb(40, 40, 40)))
        ISMon.My.Settings.NIC = "lo"
        ' A sample after the restart is what the test relies on to hand the theme to the graphs.
        Window.Sample(f)
        Assert.That(f.progressCPU.DarkMode)
        f.ButThemeSwitch.PerformClick()
        Assert.That(ISMon.My.Settings.DarkMode, [Is].False)
        ' Switching back stores False and returns the window to the system control colour.
        Assert.That(f.BackColor, [Is].EqualTo(SystemColors.Control))
    End Sub

    <Test>
    Sub PinKeepsTheWindowOnTopAndIsSaved()
        Dim f = Window.Open("lo")
        f.butPIN.PerformClick()
        Assert.That(f.TopMost)
        Assert.That(f.butPIN.Text, [Is].EqualTo("Unpin"))
        Assert.That(ISMon.My.Settings.PinToFront)
        f.butPIN.PerformClick()
        Assert.That(f.TopMost, [Is].False)
        Assert.That(f.butPIN.Text, [Is].EqualTo("Pin"))
        Assert.That(ISMon.My.Settings.PinToFront, [Is].False)
    End Sub

    <Test>
    Sub DisplayOptionsAreStoredAndReachTheGraphsAndLabels()
        Dim f = Window.Open("lo")
        f.chkColourCodeProgress.Checked = True
        f.chkVerticalProgress.Checked = False
        f.numFontSize.Value = 14
        f.chkShowScale.Checked = False
        f.chkShowHistoryText.Checked = False
        f.numHistorySeconds.Value = 10
        f.numHistorybarSize.Value = 12
        f.chkShowGraph.Checked = False
        f.chkShowGridlines.Checked = False
        f.chkFillGraph.Checked = True
        f.chkShowProgressbar.Checked = False
        With ISMon.My.Settings
            ' Several settings are named differently from their controls: ColorCodeProgress,
            ' DrawGridlines, AvgBarSecs and AvgBarSize.
            Assert.That({ .ColorCodeProgress, .VerticalProgress, .ShowScale, .ShowHistoryText, .ShowGraph, .DrawGridlines, .FillGraph, .ShowProgressbar},
                        [Is].EqualTo({True, False, False, False, False, False, True, False}))
            Assert.That({ .FontSize, .AvgBarSecs, .AvgBarSize}, [Is].EqualTo({14, 10, 12}))
        End With
        Assert.That(f.lblCPUCurrent.Font.Size, [Is].EqualTo(14))
        ' Turning the history text off collapses the second row of the download text panel to 0;
        ' turning it back on gives it 45.
        Assert.That(f.pnlDLText.RowStyles(1).Height, [Is].EqualTo(0))
        ' Twelve samples are more than the 10-entry history holds, so each graph's history has
        ' rolled. With the scale hidden, the speed label has no unit after the number.
        Window.Sample(f, 12)
        Assert.That(f.lblDLSpeed.Text, Does.Match("^▼ [\d.,]+$"))
        For Each g In Window.Graphs(f)
            ' The history seconds reach the graphs as HistoryDataSize and the bar size as
            ' BarAvgSize. Hiding the progress bar sets DisplayDontDrawProgressBar.
            Assert.That(g.ColourCodeProgress And Not g.DisplayVertical And Not g.DisplayGraph And g.DisplayFillGraph, g.Name)
            Assert.That(g.DisplayDontDrawProgressBar And Not g.DisplayGridlines And g.BarAvgSize = 12 And g.HistoryDataSize = 10, g.Name)
        Next
        f.chkShowHistoryText.Checked = True
        Assert.That(f.pnlDLText.RowStyles(1).Height, [Is].EqualTo(45))
        Assert.That(ISMon.My.Settings.ShowHistoryText)
    End Sub

    <Test>
    Sub RunAtStartupWritesAndDeletesTheRunValue()
        Dim f = Window.Open("lo")
        f.chkRunAtStartup.Checked = True
        Using key = Registry.CurrentUser.OpenSubKey(Window.RunKey)
            ' The value is named ISMon under the current user's Run key and holds the executable's
            ' path.
            Assert.That(key.GetValue("ISMon"), [Is].EqualTo(Application.ExecutablePath))
        End Using
        f = Window.Restart(f)
        Assert.That(f.chkRunAtStartup.Checked)
        f.chkRunAtStartup.Checked = False
        Using key = Registry.CurrentUser.OpenSubKey(Window.RunKey)
            ' Unchecking deletes the value, so reading it gives Nothing.
            Assert.That(key.GetValue("ISMon"), [Is].Null)
        End Using
    End Sub

    <Test>
    Sub AutomaticScreenshotWritesAPngOfTheWindow()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "ISMonTestShot.png")
        ' Deleting any file left from an earlier run means the file checked below can only come
        ' from this run.
        IO.File.Delete(file)
        Dim f = Window.Open("lo")
        f.txtScreenshotFilename.Text = file
        ' With a tick count of 1, the two samples are expected to write the screenshot.
        f.numScreenshotTickCount.Value = 1
        f.chkScreenshot.Checked = True
        Assert.That({ISMon.My.Settings.ScreenshotSave, ISMon.My.Settings.ScreenshotFilename, ISMon.My.Settings.ScreenshotTickCount},
                    [Is].EqualTo({True, file, 1}))
        Window.Sample(f, 2)
        Using shot = Image.FromFile(file)
            Assert.That(shot.RawFormat, [Is].EqualTo(Imaging.ImageFormat.Png))
            ' The PNG must have the window's full size. The file is deleted only after the Using
            ' block, because Image.FromFile keeps it open until the image is disposed.
            Assert.That(shot.Size, [Is].EqualTo(f.Size))
        End Using
        IO.File.Delete(file)
    End Sub
End Class
