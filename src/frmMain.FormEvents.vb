' Handles the main window's events: loading saved settings into the controls, reading network,
' CPU, RAM and ping values on a background worker and showing them on the UI thread, and writing
' setting changes back. On Load the NIC list is filled and LoadSettings copies My.Settings into
' the controls while bolFormLoaded is still False. Because of that flag, the change handlers
' guarded by it neither save nor convert anything during startup. Shown then sets the flag and
' enables the timer. DoWork fills shared fields (bytesDL, bytesUL, cpuValue, ramValue,
' pingLatency) and reports a code, which ProgressChanged reads to update labels, bars, tray icon
' and tooltip.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Net.NetworkInformation
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load all settings on startup.
    ''' </summary>
    Private Sub LoadSettings()
        ' HideWindow = True takes the window off the taskbar and ticks chkHideWindow. Otherwise the
        ' window stays on the taskbar.
        If My.Settings.HideWindow = True Then
            Me.ShowInTaskbar = False
            chkHideWindow.Checked = True
        Else
            Me.ShowInTaskbar = True
            chkHideWindow.Checked = False
        End If
        ' These controls are set while bolFormLoaded is False, so their change handlers return
        ' early. Without that, cboFormat_SelectedIndexChanged would multiply the stored maxima by
        ' 8 or 0.125 on every start.
        cboFormat.SelectedIndex = My.Settings.NICScale
        cboNIC.SelectedItem = My.Settings.NIC
        cboNIC.Text = My.Settings.NIC
        numDLMax.Value = My.Settings.DLMax
        ' -1 means an automatic maximum, and only then does the bar draw its own max value text.
        ' MaxValue is not set here because numDLMax_ValueChanged does nothing until the form is
        ' loaded.
        If My.Settings.DLMax = -1 Then
            progressDL1.DisplayDrawMaxValueText = True
        Else
            progressDL1.DisplayDrawMaxValueText = False
        End If
        numULMax.Value = My.Settings.ULMax
        If My.Settings.ULMax = -1 Then
            progressUL1.DisplayDrawMaxValueText = True
        Else
            progressUL1.DisplayDrawMaxValueText = False
        End If
        cboTrayIcon.SelectedIndex = My.Settings.TrayIcon
        ' ThemeChange switches the theme (the theme button uses it as a toggle), so it is called
        ' only when dark mode was saved.
        If My.Settings.DarkMode = True Then
            ThemeChange()
        End If
        Me.Left = My.Settings.FormLeft
        Me.Top = My.Settings.FormTop
        Me.Height = My.Settings.FormHeight
        Me.Width = My.Settings.FormWidth
        If My.Settings.PinToFront = True Then
            butPIN.Text = "Unpin"
            Me.TopMost = True
        Else
            butPIN.Text = "Pin"
            Me.TopMost = False
        End If
        chkColourCodeProgress.Checked = My.Settings.ColorCodeProgress
        chkVerticalProgress.Checked = My.Settings.VerticalProgress
        numFontSize.Value = My.Settings.FontSize
        ' Fonts are applied directly here because numFontSize_ValueChanged skips this work before
        ' load. The average labels get the size divided by decHistoryFontSizeDivider.
        lblDLSpeed.Font = ToSize(lblDLSpeed.Font, numFontSize.Value)
        lblULSpeed.Font = ToSize(lblULSpeed.Font, numFontSize.Value)
        lblCPUCurrent.Font = ToSize(lblCPUCurrent.Font, numFontSize.Value)
        lblRAMCurrent.Font = ToSize(lblRAMCurrent.Font, numFontSize.Value)
        lblPingCurrent.Font = ToSize(lblPingCurrent.Font, numFontSize.Value)
        lblDLAVG.Font = ToSize(lblDLAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
        lblULAVG.Font = ToSize(lblULAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
        lblCPUAVG.Font = ToSize(lblCPUAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
        lblRAMAVG.Font = ToSize(lblRAMAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
        lblPingAVG.Font = ToSize(lblPingAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
        chkShowScale.Checked = My.Settings.ShowScale
        chkShowHistoryText.Checked = My.Settings.ShowHistoryText
        HistoryTextUpdate(True)
        ' The checkbox mirrors the registry Run entry rather than a stored setting, so it stays
        ' correct if the entry is changed outside the program.
        If StartupShortcutExists() = True Then
            chkRunAtStartup.Checked = True
        Else
            chkRunAtStartup.Checked = False
        End If
        numHistorySeconds.Value = My.Settings.AvgBarSecs
        ' intHistory holds one less than the seconds setting; the ping bar's history size is later
        ' rebuilt as intHistory + 1.
        intHistory = My.Settings.AvgBarSecs - 1
        numHistorybarSize.Value = My.Settings.AvgBarSize
        chkShowGraph.Checked = My.Settings.ShowGraph
        chkShowGridlines.Checked = My.Settings.DrawGridlines
        chkFillGraph.Checked = My.Settings.FillGraph
        ' The same fill, gridline and history-size settings go to all five bars so they draw
        ' consistently.
        progressDL1.DisplayFillGraph = My.Settings.FillGraph
        progressUL1.DisplayFillGraph = My.Settings.FillGraph
        progressCPU.DisplayFillGraph = My.Settings.FillGraph
        progressRAM.DisplayFillGraph = My.Settings.FillGraph
        progressPing.DisplayFillGraph = My.Settings.FillGraph
        progressDL1.DisplayGridlines = My.Settings.DrawGridlines
        progressUL1.DisplayGridlines = My.Settings.DrawGridlines
        progressCPU.DisplayGridlines = My.Settings.DrawGridlines
        progressRAM.DisplayGridlines = My.Settings.DrawGridlines
        progressPing.DisplayGridlines = My.Settings.DrawGridlines
        progressDL1.HistoryDataSize = My.Settings.AvgBarSecs
        progressUL1.HistoryDataSize = My.Settings.AvgBarSecs
        progressCPU.HistoryDataSize = My.Settings.AvgBarSecs
        progressRAM.HistoryDataSize = My.Settings.AvgBarSecs
        progressPing.HistoryDataSize = My.Settings.AvgBarSecs
        chkShowProgressbar.Checked = My.Settings.ShowProgressbar
        txtPingAddress.Text = My.Settings.PingAddress
        txtScreenshotFilename.Text = My.Settings.ScreenshotFilename
        numScreenshotTickCount.Value = My.Settings.ScreenshotTickCount
        chkScreenshot.Checked = My.Settings.ScreenshotSave
        ShowHideBars()
    End Sub
    ' Windows Form Events

    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again when a property change (ShowInTaskbar) recreates the handle, so
        ' this work runs once per window.
        Static bolLoadDone As Boolean
        If bolLoadDone = True Then Exit Sub
        bolLoadDone = True
        ' Called before any setting is read below.
        progSettingsUpgrade()
        lblTitle.Text = "ISMon v" & GetAppVersion(False)
        ' Only the loading panel and title are coloured here, so the loading screen matches the
        ' theme during the slow steps. The full theme is applied later by LoadSettings.
        If My.Settings.DarkMode = True Then
            pnlLoading.BackColor = System.Drawing.Color.FromArgb(40, 40, 40)
            lblLoading.BackColor = System.Drawing.Color.FromArgb(40, 40, 40)
            lblLoading.ForeColor = System.Drawing.Color.White
            lblTitle.BackColor = System.Drawing.Color.FromArgb(60, 60, 60)
            lblTitle.ForeColor = System.Drawing.Color.White
            Me.BackColor = System.Drawing.Color.FromArgb(60, 60, 60)
        End If
        ' Forces an immediate repaint, since the following steps run on the UI thread before the
        ' message loop could paint the panel.
        lblLoading.Refresh()
        ' clear graph data
        progressDL1.ClearDataSet()
        progressUL1.ClearDataSet()
        progressPing.ClearDataSet()
        lblLoading.Text = "ISMon loading (NIC's)..."
        ' The NIC list must be filled before LoadSettings so the saved NIC name can be selected in
        ' it.
        modNICMonitor.PopulateComboboxWithNICs(cboNIC)
        lblLoading.Text = "ISMon loading (settings)..."
        LoadSettings()
    End Sub

    Private Sub cboNIC_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboNIC.SelectedIndexChanged
        ' An empty name makes DoWork report code 1 ("Select NIC") instead of taking readings.
        If bolFormLoaded = True Then
            My.Settings.NIC = cboNIC.Text
        End If
    End Sub

    Private Sub cboFormat_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFormat.SelectedIndexChanged
        If bolFormLoaded = True Then
            My.Settings.NICScale = cboFormat.SelectedIndex
            ' The maxima are converted so they keep the same real speed. For example, a DLMax of
            ' 100 MBit becomes 12.5 MB/s, and switching back gives 100 again. -1 (auto) is left
            ' alone. Because the form is loaded, numDLMax_ValueChanged then stores the converted
            ' value.
            Select Case My.Settings.NICScale
                Case 0 ' MBit
                    If numDLMax.Value <> -1 Then numDLMax.Value = numDLMax.Value * 8
                    If numULMax.Value <> -1 Then numULMax.Value = numULMax.Value * 8
                Case 1 ' MB/s
                    If numDLMax.Value <> -1 Then numDLMax.Value = numDLMax.Value * 0.125
                    If numULMax.Value <> -1 Then numULMax.Value = numULMax.Value * 0.125
            End Select
            ' clear graph data
            progressDL1.ClearDataSet()
            progressUL1.ClearDataSet()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and touches no controls. Readings travel to ProgressChanged
    ''' through shared fields, and the reported code says what to show: 0 for fresh readings, 1 for
    ''' no NIC selected.
    ''' </summary>
    Private Sub bgwNIC_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwNIC.DoWork

        ' Cancellation is checked only on entry, so a request from Closing does not interrupt
        ' readings already under way.
        If bgwNIC.CancellationPending = False Then
            ' Get data
            If My.Settings.NIC <> "" Then
                GetNICTraffic()
                GetCPU()
                GetRAM()
                ' Without a ping address no ping is sent, and ProgressChanged resets the ping bar
                ' instead.
                If My.Settings.PingAddress <> "" Then PerformPing()
                bgwNIC.ReportProgress(0)
            Else
                bgwNIC.ReportProgress(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so it may update controls from the values DoWork left in the shared
    ''' fields.
    ''' </summary>
    Private Sub bgwNIC_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwNIC.ProgressChanged
        If e.ProgressPercentage = 0 Then
            ' Network speed
            Select Case My.Settings.NICScale
                Case 0
                    If My.Settings.ShowScale = True Then
                        strScaleText = " MBit/s"
                    Else
                        strScaleText = ""
                    End If
                    lblDLSpeed.Text = "▼" & " " & bytesDL.ToString(strFormat) & strScaleText
                    lblULSpeed.Text = "▲" & " " & bytesUL.ToString(strFormat) & strScaleText

                Case 1
                    If My.Settings.ShowScale = True Then
                        strScaleText = " MByte/s"
                    Else
                        strScaleText = ""
                    End If
                    lblDLSpeed.Text = "▼" & " " & bytesDL.ToString(strFormat) & strScaleText
                    lblULSpeed.Text = "▲" & " " & bytesUL.ToString(strFormat) & strScaleText
            End Select
            progressDL1.DisplayTextSuffix = strScaleText
            progressUL1.DisplayTextSuffix = strScaleText

            ' CPU
            ProgressBarCPU(cpuValue)
            lblCPUCurrent.Text = "CPU " & cpuValue.ToString(strFormat) & "%"
            lblCPUAVG.Text = progressCPU.BarAVGValue.ToString(strFormat) & "% avg"
            ' The TrayIcon index picks what the tray icon shows: 0 download, 1 upload, 2 ping, 3
            ' CPU, 4 RAM. TrayIconByPCT gets a percentage.
            If My.Settings.TrayIcon = 3 Then TrayIconByPCT(cpuValue)

            ' RAM
            ProgressBarRAM(ramValue)
            lblRAMCurrent.Text = "RAM " & ramValue.ToString(strFormat) & "gb"
            lblRAMAVG.Text = progressRAM.BarAVGValue.ToString(strFormat) & "gb avg"
            ' For example, ramValue 4 with ramMax 16 gives 25.
            If My.Settings.TrayIcon = 4 Then TrayIconByPCT((ramValue / ramMax) * 100)

            ' Ping
            If My.Settings.PingAddress <> "" Then
                ProgressBarPing(pingLatency)
                lblPingCurrent.Text = "Ping " & pingLatency & "ms"
                ' Both figures are formatted with one decimal, and jitter is computed from the
                ' bar's data with pingTimeout passed in.
                lblPingAVG.Text = progressPing.BarAVGValue.ToString("N1") & "ms avg, " & progressPing.GetJitter(pingTimeout).ToString("N1") & "ms jit"
                ' Latency is shown as a share of the timeout, so 50 against a timeout of 200 gives
                ' 25.
                If My.Settings.TrayIcon = 2 Then TrayIconByPCT(pingLatency / pingTimeout * 100)
            Else
                ' With no ping address, display settings are reapplied and the data cleared on
                ' every tick. The bar stays empty but follows any settings change.
                progressPing.DisplayDontDrawProgressBar = Not My.Settings.ShowProgressbar
                progressPing.DisplayPeakBar = My.Settings.ShowProgressbar
                progressPing.DisplayGraph = My.Settings.ShowGraph
                progressPing.DarkMode = bolDarkMode
                progressPing.ColourCodeProgress = My.Settings.ColorCodeProgress
                progressPing.DisplayVertical = My.Settings.VerticalProgress
                progressPing.BarAvgSize = My.Settings.AvgBarSize
                progressPing.HistoryDataSize = intHistory + 1
                progressPing.MaxValue = -1
                progressPing.BarValue = 0
                progressPing.ClearDataSet()
                lblPingCurrent.Text = "Ping ?ms"
                lblPingAVG.Text = "?ms avg"
            End If

            ' Download Bar
            If My.Settings.DLMax > 0 Then
                If bytesDL <= My.Settings.DLMax Then
                    ProgressBarDL(bytesDL)
                    If My.Settings.TrayIcon = 0 Then
                        TrayIconByPCT((bytesDL / My.Settings.DLMax) * 100)
                    End If
                Else
                    ProgressBarDL(My.Settings.DLMax)
                    If My.Settings.TrayIcon = 0 Then
                        TrayIconByPCT(100)
                    End If
                End If
            Else
                ' Progess bar will try and calculate it's own max based on historical data
                ProgressBarDL(bytesDL)
                ' In auto mode (DLMax -1 or 0), the percentage is taken against the bar's peak, so
                ' peak 80 and reading 20 give 25. A zero peak sends 0 instead of dividing by zero.
                If progressDL1.BarPeakValue > 0 Then
                    If My.Settings.TrayIcon = 0 Then
                        TrayIconByPCT((bytesDL / progressDL1.BarPeakValue) * 100)
                    End If
                Else
                    If My.Settings.TrayIcon = 0 Then
                        TrayIconByPCT(0)
                    End If
                End If
            End If

            ' Upload Bar
            If My.Settings.ULMax > 0 Then
                If bytesUL <= My.Settings.ULMax Then
                    ProgressBarUL(bytesUL)
                    If My.Settings.TrayIcon = 1 Then
                        TrayIconByPCT((bytesUL / My.Settings.ULMax) * 100)
                    End If
                Else
                    ProgressBarUL(My.Settings.ULMax)
                    If My.Settings.TrayIcon = 1 Then
                        TrayIconByPCT(100)
                    End If
                End If
            Else
                ' Progess bar will try and calculate it's own max based on historical data
                ProgressBarUL(bytesUL)
                If progressUL1.BarPeakValue > 0 Then
                    If My.Settings.TrayIcon = 1 Then
                        TrayIconByPCT((bytesUL / progressUL1.BarPeakValue) * 100)
                    End If
                Else
                    If My.Settings.TrayIcon = 1 Then
                        TrayIconByPCT(0)
                    End If
                End If
            End If

            ' tray tip, cut to the 63 characters that a NotifyIcon takes
            sysTray.Text = Strings.Left(lblDLSpeed.Text & vbNewLine & lblULSpeed.Text & vbNewLine & lblPingCurrent.Text & vbNewLine & lblCPUCurrent.Text & vbNewLine & lblRAMCurrent.Text, 63)
        ElseIf e.ProgressPercentage = 1 Then ' no data
            ' Code 1 comes from DoWork when no NIC name is saved.
            lblDLSpeed.Text = "Select NIC"
            lblULSpeed.Text = "-"
        ElseIf e.ProgressPercentage = 2 Then ' save image
            ' Codes 2 and 3 only change the title text.
            lblTitle.Text = "ISmon ●"  'red circle
        ElseIf e.ProgressPercentage = 3 Then ' clear image
            lblTitle.Text = "ISmon"
        End If
        ' resize table columnwidth after changing text etc.
        If bolFirstTick = True Then
            ' Columns are resized once, after the first real texts are in place, because widths
            ' depend on text length.
            ResizeTableColumns()
            bolFirstTick = False
        End If
        ' Save screenshot
        If screenshotTickCount >= My.Settings.ScreenshotTickCount Then
            ' The counter runs once per progress event. With a setting of 5, after a save the next
            ' five events only count up and the sixth saves again.
            screenshotTickCount = 0
            SaveScreenshot()
        Else
            screenshotTickCount += 1
        End If
        ' The loading panel covers the window until the first progress event arrives.
        If pnlLoading.Visible = True Then
            pnlLoading.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' CancelAsync only requests a stop. My.Settings.Save here writes to disk the settings changed
    ''' by the handlers in this class.
    ''' </summary>
    Private Sub frmMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' send cancel request to bgw and save settings
        bgwNIC.CancelAsync()
        SaveFormSizeAndPosition()
        My.Settings.Save()
    End Sub

    Private Sub numDLMax_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numDLMax.ValueChanged
        If bolFormLoaded = True Then
            ' A positive value is a fixed maximum and -1 is auto. A value of 0 matches neither
            ' branch, so the setting and the bar keep their previous values.
            If numDLMax.Value > 0 Then
                My.Settings.DLMax = numDLMax.Value
                progressDL1.MaxValue = My.Settings.DLMax
                progressDL1.DisplayDrawMaxValueText = False
            ElseIf numDLMax.Value = -1 Then 'auto
                My.Settings.DLMax = numDLMax.Value
                progressDL1.MaxValue = My.Settings.DLMax
                progressDL1.DisplayDrawMaxValueText = True
            End If
        End If
    End Sub

    Private Sub numULMax_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numULMax.ValueChanged
        If bolFormLoaded = True Then
            If numULMax.Value > 0 Then
                My.Settings.ULMax = numULMax.Value
                progressUL1.MaxValue = My.Settings.ULMax
                progressUL1.DisplayDrawMaxValueText = False
            ElseIf numULMax.Value = -1 Then 'auto
                My.Settings.ULMax = numULMax.Value
                progressUL1.MaxValue = My.Settings.ULMax
                progressUL1.DisplayDrawMaxValueText = True
            End If
        End If
    End Sub

    Private Sub cboTrayIcon_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTrayIcon.SelectedIndexChanged
        If bolFormLoaded = True Then
            My.Settings.TrayIcon = cboTrayIcon.SelectedIndex
        End If
    End Sub

    Private Sub frmMain_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Stop user from clicking the X button, reopening the form from the ystray save additional processes.
        ' This will ensure only the tray Exit button actually quits the application as well a only every running one App instance.
        If bolFormLoaded = True Then
            ' Hiding happens only once loaded; during startup, Shown hides the window itself.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Hide()
            End If
        End If
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If bolFormLoaded = False Then
            ' Under Mono the title label's window is stacked above the title buttons at first
            ' show; showing the row again stacks its controls in their designer order.
            pnlTitle.Visible = False
            pnlTitle.Visible = True
            ' Called at Shown, after the window exists.
            LoadFormSizePos()
            ' With no NIC saved, the settings panel opens so one can be chosen. Otherwise the
            ' settings row collapses to zero height.
            If My.Settings.NIC = "" Then
                SettingsToggle()
            Else
                Panel1.Height = 0
                pnlMain.RowStyles(intSettingsRow).Height = 0
                Panel1.Visible = False
                ' Hide if selected
                If My.Settings.Windowstate = 0 Then
                    ' Windowstate 0 is written by butMin. Hide is called directly because
                    ' frmMain_SizeChanged does not hide before bolFormLoaded is True.
                    Me.WindowState = FormWindowState.Minimized
                    Me.Hide()
                End If
            End If
            lblLoading.Text = "ISMon loading (monitors)..."
            ' One reading is taken on the UI thread before the timer is enabled.
            GetNICTraffic()
            ' Init the timer
            timMain.Enabled = True
            ' Set last, so the control changes made during startup are not written back by the
            ' guarded handlers.
            bolFormLoaded = True
        End If
    End Sub

    Private Sub ButThemeSwitch_Click(sender As System.Object, e As System.EventArgs) Handles ButThemeSwitch.Click
        ' bolDarkMode is read after the switch, so the stored value matches the theme now showing.
        ThemeChange()
        If bolFormLoaded = True Then
            My.Settings.DarkMode = bolDarkMode
        End If
    End Sub
    Private Sub butSettings_Click(sender As System.Object, e As System.EventArgs) Handles butSettings.Click
        SettingsToggle()
    End Sub

    Private Sub butMin_Click(sender As System.Object, e As System.EventArgs) Handles butMin.Click
        Me.WindowState = FormWindowState.Minimized
        ' Recording 0 makes the next start begin hidden (see frmMain_Shown).
        My.Settings.Windowstate = 0
    End Sub

    Private Sub butClose_Click(sender As System.Object, e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub lblTitle_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        If e.Button = MouseButtons.Left Then
            ' The press point is kept in label coordinates and used as the drag anchor.
            MoveForm = True
            MoveForm_MousePosition = e.Location
        End If
    End Sub
    Private Sub lblTitle_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        If MoveForm = True Then
            ' The form moves by the mouse's offset from the anchor. Pressing at (10,5) and moving
            ' to (14,7) shifts the form by (4,2); since the label moves with the form, the anchor
            ' stays valid.
            Me.Location = Me.Location + (e.Location - MoveForm_MousePosition)
        End If
    End Sub
    Private Sub lblTitle_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        If e.Button = MouseButtons.Left Then
            MoveForm = False
            ' Position is saved once on release rather than on every move.
            My.Settings.FormLeft = Me.Left
            My.Settings.FormTop = Me.Top
        End If
    End Sub

    Private Sub butPIN_Click(sender As System.Object, e As System.EventArgs) Handles butPIN.Click
        ' The button text holds the pin state, and TopMost is what gets stored.
        If butPIN.Text = "Pin" Then
            butPIN.Text = "Unpin"
            Me.TopMost = True
        Else
            butPIN.Text = "Pin"
            Me.TopMost = False
        End If
        My.Settings.PinToFront = Me.TopMost
    End Sub
    Private Sub chkColourCodeProgress_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkColourCodeProgress.CheckedChanged
        If bolFormLoaded = True Then
            My.Settings.ColorCodeProgress = chkColourCodeProgress.Checked
        End If
    End Sub
    Private Sub chkVerticalProgress_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVerticalProgress.CheckedChanged
        If bolFormLoaded = True Then
            My.Settings.VerticalProgress = chkVerticalProgress.Checked
        End If
    End Sub
    ''' <summary>
    ''' Change font size.
    ''' </summary>
    ''' <param name="OriginalFont">Font to update.</param>
    ''' <param name="NewSize">Value to resized.</param>
    ''' <returns>Font</returns>
    Private Function ToSize(ByVal OriginalFont As Font, ByVal NewSize As Single) As Font
        ' Builds a new Font with the same family and style, because a Font's size cannot be
        ' changed in place.
        Return New Font(OriginalFont.FontFamily, NewSize, OriginalFont.Style)
    End Function
    Private Sub numFontSize_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numFontSize.ValueChanged
        If bolFormLoaded = True Then
            ' Sizes of 0 or below are ignored and keep the current fonts.
            If numFontSize.Value > 0 Then
                My.Settings.FontSize = numFontSize.Value
                lblDLSpeed.Font = ToSize(lblDLSpeed.Font, numFontSize.Value)
                lblULSpeed.Font = ToSize(lblULSpeed.Font, numFontSize.Value)
                lblCPUCurrent.Font = ToSize(lblCPUCurrent.Font, numFontSize.Value)
                lblRAMCurrent.Font = ToSize(lblRAMCurrent.Font, numFontSize.Value)
                lblPingCurrent.Font = ToSize(lblPingCurrent.Font, numFontSize.Value)
                lblDLAVG.Font = ToSize(lblDLAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
                lblULAVG.Font = ToSize(lblULAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
                lblCPUAVG.Font = ToSize(lblCPUAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
                lblRAMAVG.Font = ToSize(lblRAMAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
                lblPingAVG.Font = ToSize(lblPingAVG.Font, numFontSize.Value / decHistoryFontSizeDivider)
            End If
        End If
        ' A font change changes the text lengths, so update the tablelayout.
        ResizeTableColumns()
    End Sub



    Private Sub chkShowScale_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowScale.CheckedChanged
        If bolFormLoaded = True Then
            My.Settings.ShowScale = chkShowScale.Checked
        End If
    End Sub

    Private Sub chkRunAtStartup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRunAtStartup.CheckedChanged
        If bolFormLoaded = True Then
            ' Guarded so that LoadSettings ticking the box from the registry does not rewrite the
            ' entry.
            If chkRunAtStartup.Checked = True Then
                StartupShortcutCreate()
            Else
                StartupShortcutDelete()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Create Windows auto start entry.
    ''' </summary>
    Private Sub StartupShortcutCreate()
        ' Windows starts each value in the current user's Run key at logon. The value holds the
        ' current executable path.
        Using key = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            key.SetValue("ISMon", Application.ExecutablePath.ToString())
        End Using
    End Sub
    ''' <summary>
    ''' Delete Windows auto start entry.
    ''' </summary>
    Private Sub StartupShortcutDelete()
        Using key = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            key.DeleteValue("ISMon")
        End Using
    End Sub
    ''' <summary>
    ''' Check if auto start registry entry exists.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function StartupShortcutExists() As Boolean
        Dim bolReturn As Boolean
        Using key = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", True)
            ' GetValue returns an object that is compared as a string here, so any non-empty value
            ' counts as present.
            If key.GetValue("ISMon") <> "" Then
                bolReturn = True
            Else
                bolReturn = False
            End If
        End Using
        Return bolReturn
    End Function
    Private Sub numHistorySeconds_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numHistorySeconds.ValueChanged
        If bolFormLoaded = True Then
            My.Settings.AvgBarSecs = numHistorySeconds.Value
            ' intHistory follows the same minus-one rule as in LoadSettings, and the stored maxima
            ' are reapplied to both speed bars.
            intHistory = numHistorySeconds.Value - 1
            progressDL1.MaxValue = My.Settings.DLMax
            progressUL1.MaxValue = My.Settings.ULMax
        End If
    End Sub

    Private Sub numHistorybarSize_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numHistorybarSize.ValueChanged
        If bolFormLoaded = True Then
            ' Only the setting is stored. ProgressChanged passes it to the ping bar as BarAvgSize
            ' when no ping address is set.
            My.Settings.AvgBarSize = numHistorybarSize.Value
        End If
    End Sub

    Private Sub chkShowHistoryText_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowHistoryText.CheckedChanged
        If bolFormLoaded = True Then
            HistoryTextUpdate(False)
        End If
    End Sub

    Private Sub chkShowGraph_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowGraph.CheckedChanged
        If bolFormLoaded = True Then
            My.Settings.ShowGraph = chkShowGraph.Checked
        End If
    End Sub
    Private Sub mnuMainSpeedTest_Click(sender As System.Object, e As System.EventArgs) Handles mnuMainSpeedTest.Click
        ' UseShellExecute opens the web address in the default browser. Dispose frees only the
        ' Process object, not the browser.
        Dim p As New Process
        With p
            .StartInfo.FileName = "https://www.speedtest.net"
            .StartInfo.UseShellExecute = True
            .Start()
            .Dispose()
        End With
    End Sub
End Class
