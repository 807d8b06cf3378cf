' Partial part of the main monitoring form that handles display. It sizes the first table column
' to fit the measured label text, pushes the current settings and a new value into each of five
' progress-bar controls, and swaps the light and dark palette. It also expands or collapses the
' settings panel, picks a tray icon from a percentage, lays out the history-text rows and shows or
' hides the metric rows. Several fields are shared across these methods. bolFormLoaded gates every
' bar update. bolDarkMode is flipped by ThemeChange and copied into each bar on its next update.
' intHistory, strScaleText and strFormat shape how the bars and average labels are drawn.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Measures the current text of the download, upload and ping-average labels in their own
    ''' fonts, takes the widest and makes that the width of column 0. The result only fits the text
    ''' present at call time. For example, measured widths of 60, 55 and 72 give 72 plus the summed
    ''' margins.
    ''' </summary>
    Private Sub ResizeTableColumns()
        Dim theWidths(2) As Integer
        Dim theLargestWidth As Integer = 0
        ' The appended "00" reserves room for two more characters, so the column does not clip
        ' when the number gains digits. The ping label gets "00001", so it reserves five.
        theWidths(0) = TextRenderer.MeasureText(lblDLSpeed.Text & "00", lblDLSpeed.Font).Width
        theWidths(1) = TextRenderer.MeasureText(lblULSpeed.Text & "00", lblULSpeed.Font).Width
        theWidths(2) = TextRenderer.MeasureText(lblPingAVG.Text & "00001", lblPingAVG.Font).Width
        theLargestWidth = theWidths.Max()
        ' The width adds the horizontal margins of pnlDLText, pnlMain and lblDLSpeed only. The
        ' upload and ping labels are measured but their own margins are not included.
        pnlMain.ColumnStyles.Item(0).Width = theLargestWidth + pnlDLText.Margin.Left + pnlDLText.Margin.Right + pnlMain.Margin.Left + pnlMain.Margin.Right + lblDLSpeed.Margin.Left + lblDLSpeed.Margin.Right
    End Sub
    Public Function GetAppVersion(Optional bolShortVersion As Boolean = False) As String
        Dim strVersion As String
        If bolShortVersion = True Then
            strVersion = My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString
        Else
            strVersion = My.Application.Info.Version.ToString
        End If
        GetAppVersion = strVersion
    End Function
    ''' <summary>
    ''' My.Settings.Upgrade copies user settings from a previous application version into the
    ''' current one. The callUpgrade flag is then cleared so this happens once. Because of On Error
    ''' Resume Next, any failure is ignored and the flag is still set to False.
    ''' </summary>
    Public Sub progSettingsUpgrade()
        On Error Resume Next
        If My.Settings.callUpgrade = True Then
            My.Settings.Upgrade()
            My.Settings.callUpgrade = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless the ScreenshotSave setting is on. The whole form is rendered into a
    ''' bitmap of its own Width and Height and written as PNG. Any exception, such as a bad path, is
    ''' swallowed, so a failed save is silent.
    ''' </summary>
    Private Sub SaveScreenshot()
        If My.Settings.ScreenshotSave = True Then
            Try
                Dim strFilename As String
                strFilename = My.Settings.ScreenshotFilename
                ' An empty filename setting falls back to a fixed file name inside the per-user
                ' local application data folder.
                If strFilename = "" Then strFilename = Application.LocalUserAppDataPath & "\ISMonScreenshot.png"
                ' Using disposes the bitmap after saving, even when Save throws.
                Using theImage As New Bitmap(Width, Height)
                    DrawToBitmap(theImage, New Rectangle(0, 0, Width, Height))
                    theImage.Save(strFilename, Imaging.ImageFormat.Png)
                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Every call reapplies all display settings before assigning the value, so a changed setting
    ''' shows on the next sample without separate refresh code. Nothing happens until bolFormLoaded
    ''' is True. Unlike the other bars, the value here is an Integer and MaxValue is set to -1
    ''' rather than a fixed ceiling.
    ''' </summary>
    Private Sub ProgressBarPing(decNo As Integer)
        If bolFormLoaded = True Then
            progressPing.DisplayDrawMaxValueTextOnLeft = True
            progressPing.DisplayTextSuffix = "ms"
            progressPing.DisplayDrawMaxValueText = True
            progressPing.DisplayDontDrawProgressBar = Not My.Settings.ShowProgressbar
            progressPing.DisplayPeakBar = My.Settings.ShowProgressbar
            progressPing.DisplayGraph = My.Settings.ShowGraph
            progressPing.DarkMode = bolDarkMode
            progressPing.ColourCodeProgress = My.Settings.ColorCodeProgress
            progressPing.DisplayVertical = My.Settings.VerticalProgress
            progressPing.BarAvgSize = My.Settings.AvgBarSize
            ' The history size is one more than intHistory, so an intHistory of 60 gives 61.
            progressPing.HistoryDataSize = intHistory + 1
            progressPing.MaxValue = -1
            progressPing.BarValue = decNo
        End If
    End Sub
    ''' <summary>
    ''' Same setup as the ping bar but with a "gb" suffix. The ceiling comes from the ramMax field.
    ''' </summary>
    Private Sub ProgressBarRAM(decNo As Decimal)
        If bolFormLoaded = True Then
            progressRAM.DisplayDrawMaxValueTextOnLeft = True
            progressRAM.DisplayTextSuffix = "gb"
            progressRAM.DisplayDrawMaxValueText = True
            progressRAM.DisplayDontDrawProgressBar = Not My.Settings.ShowProgressbar
            progressRAM.DisplayPeakBar = My.Settings.ShowProgressbar
            progressRAM.DisplayGraph = My.Settings.ShowGraph
            progressRAM.DarkMode = bolDarkMode
            progressRAM.ColourCodeProgress = My.Settings.ColorCodeProgress
            progressRAM.DisplayVertical = My.Settings.VerticalProgress
            progressRAM.BarAvgSize = My.Settings.AvgBarSize
            progressRAM.HistoryDataSize = intHistory + 1
            progressRAM.MaxValue = ramMax
            progressRAM.BarValue = decNo
        End If
    End Sub
    ''' <summary>
    ''' CPU percentage uses a fixed ceiling of 100. Unlike the other bars, DisplayDrawMaxValueText
    ''' is not set here, so it keeps whatever value the control already has.
    ''' </summary>
    Private Sub ProgressBarCPU(decNo As Decimal)
        If bolFormLoaded = True Then
            progressCPU.DisplayDrawMaxValueTextOnLeft = True
            progressCPU.DisplayTextSuffix = "%"
            progressCPU.DisplayDontDrawProgressBar = Not My.Settings.ShowProgressbar
            progressCPU.DisplayPeakBar = My.Settings.ShowProgressbar
            progressCPU.DisplayGraph = My.Settings.ShowGraph
            progressCPU.DarkMode = bolDarkMode
            progressCPU.ColourCodeProgress = My.Settings.ColorCodeProgress
            progressCPU.DisplayVertical = My.Settings.VerticalProgress
            progressCPU.BarAvgSize = My.Settings.AvgBarSize
            progressCPU.HistoryDataSize = intHistory + 1
            progressCPU.MaxValue = 100
            progressCPU.BarValue = decNo
        End If
    End Sub
    ''' <summary>
    ''' The suffix and the ceiling follow the current scale text and the DLMax setting, so a scale
    ''' change takes effect on the next sample.
    ''' </summary>
    Private Sub ProgressBarDL(decPCT As Decimal)
        If bolFormLoaded = True Then
            progressDL1.DisplayDrawMaxValueTextOnLeft = True
            progressDL1.DisplayTextSuffix = strScaleText
            progressDL1.DisplayDontDrawProgressBar = Not My.Settings.ShowProgressbar
            progressDL1.DisplayPeakBar = My.Settings.ShowProgressbar
            progressDL1.DisplayGraph = My.Settings.ShowGraph
            progressDL1.DarkMode = bolDarkMode
            progressDL1.ColourCodeProgress = My.Settings.ColorCodeProgress
            progressDL1.DisplayVertical = My.Settings.VerticalProgress
            progressDL1.BarAvgSize = My.Settings.AvgBarSize
            progressDL1.HistoryDataSize = intHistory + 1
            progressDL1.MaxValue = My.Settings.DLMax
            progressDL1.BarValue = decPCT
            ' The average is read only after the new BarValue is assigned. It is then formatted
            ' with strFormat plus the scale text and " avg" into the label below the speed.
            lblDLAVG.Text = progressDL1.BarAVGValue.ToString(strFormat) & strScaleText & " avg"
        End If
    End Sub
    ''' <summary>
    ''' Mirrors ProgressBarDL for upload, using the ULMax setting and lblULAVG.
    ''' </summary>
    Private Sub ProgressBarUL(decPCT As Decimal)
        If bolFormLoaded = True Then
            progressUL1.DisplayDrawMaxValueTextOnLeft = True
            progressUL1.DisplayTextSuffix = strScaleText
            progressUL1.DisplayDontDrawProgressBar = Not My.Settings.ShowProgressbar
            progressUL1.DisplayPeakBar = My.Settings.ShowProgressbar
            progressUL1.DisplayGraph = My.Settings.ShowGraph
            progressUL1.DarkMode = bolDarkMode
            progressUL1.ColourCodeProgress = My.Settings.ColorCodeProgress
            progressUL1.DisplayVertical = My.Settings.VerticalProgress
            progressUL1.BarAvgSize = My.Settings.AvgBarSize
            progressUL1.HistoryDataSize = intHistory + 1
            progressUL1.MaxValue = My.Settings.ULMax
            progressUL1.BarValue = decPCT
            lblULAVG.Text = progressUL1.BarAVGValue.ToString(strFormat) & strScaleText & " avg"
        End If
    End Sub
    ''' <summary>
    ''' Open or closed state is taken from the button caption, so both captions must match exactly.
    ''' Any caption other than "˅ Settings" is treated as open. Opening grows the form by
    ''' intSettingsHeight and closing shrinks it by the same amount; with intSettingsHeight 200, a
    ''' 300-pixel form becomes 500 and then 300 again.
    ''' </summary>
    Private Sub SettingsToggle()
        If butSettings.Text = "˅ Settings" Then
            butSettings.Text = "˄ Settings"
            Panel1.Height = intSettingsHeight
            pnlMain.RowStyles.Item(intSettingsRow).Height = intSettingsHeight
            Height = Height + intSettingsHeight
            Panel1.Visible = True
        Else
            butSettings.Text = "˅ Settings"
            Panel1.Height = 0
            pnlMain.RowStyles.Item(intSettingsRow).Height = 0
            Height = Height - intSettingsHeight
            Panel1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Flips bolDarkMode first and then picks colours for the new mode, so calling it twice
    ''' restores the start. The dark palette uses RGB 40,40,40 for panels and 60,60,60 for the form.
    ''' Controls not listed below keep their colours. The progress bars pick up the new mode only on
    ''' their next ProgressBar update.
    ''' </summary>
    Private Sub ThemeChange()

        Dim thePanelColor As Color
        Dim theLabelColor As Color
        Dim theFormColor As Color
        Dim theGraphColor As Color
        Dim theGraphLineColor As Color
        If bolDarkMode = True Then
            bolDarkMode = False
            thePanelColor = SystemColors.Window
            theLabelColor = SystemColors.ControlText
            theFormColor = SystemColors.Control
            theGraphColor = Color.LightSkyBlue
            theGraphLineColor = Color.LightSkyBlue
        Else
            bolDarkMode = True
            thePanelColor = Color.FromArgb(40, 40, 40)
            theLabelColor = Color.White
            theFormColor = Color.FromArgb(60, 60, 60)
            theGraphColor = Color.CornflowerBlue
            theGraphLineColor = Color.CornflowerBlue
        End If
        ' Input controls and buttons take the panel colour as background. The form and title take
        ' the form colour, and text takes the label colour.
        butHistoryClear.BackColor = thePanelColor
        cboFormat.BackColor = thePanelColor
        cboNIC.BackColor = thePanelColor
        cboTrayIcon.BackColor = thePanelColor
        numDLMax.BackColor = thePanelColor
        numULMax.BackColor = thePanelColor
        ButThemeSwitch.BackColor = thePanelColor
        butSettings.BackColor = thePanelColor
        butMin.BackColor = thePanelColor
        butClose.BackColor = thePanelColor
        butPIN.BackColor = thePanelColor
        numFontSize.BackColor = thePanelColor
        numHistorySeconds.BackColor = thePanelColor
        numHistorybarSize.BackColor = thePanelColor
        butShow.BackColor = thePanelColor
        BackColor = theFormColor
        lblTitle.BackColor = theFormColor
        pnlMain.BackColor = thePanelColor
        Label1.ForeColor = theLabelColor
        Label2.ForeColor = theLabelColor
        Label5.ForeColor = theLabelColor
        Label6.ForeColor = theLabelColor
        lblTitle.ForeColor = theLabelColor
        Label8.ForeColor = theLabelColor
        lblDLSpeed.ForeColor = theLabelColor
        lblULSpeed.ForeColor = theLabelColor
        cboFormat.ForeColor = theLabelColor
        cboNIC.ForeColor = theLabelColor
        cboTrayIcon.ForeColor = theLabelColor
        numDLMax.ForeColor = theLabelColor
        numULMax.ForeColor = theLabelColor
        ButThemeSwitch.ForeColor = theLabelColor
        butSettings.ForeColor = theLabelColor
        butMin.ForeColor = theLabelColor
        butClose.ForeColor = theLabelColor
        butPIN.ForeColor = theLabelColor
        chkColourCodeProgress.ForeColor = theLabelColor
        chkVerticalProgress.ForeColor = theLabelColor
        Label10.ForeColor = theLabelColor
        numFontSize.ForeColor = theLabelColor
        chkShowScale.ForeColor = theLabelColor
        chkRunAtStartup.ForeColor = theLabelColor
        Label11.ForeColor = theLabelColor
        Label12.ForeColor = theLabelColor
        Label13.ForeColor = theLabelColor
        Label14.ForeColor = theLabelColor
        Label15.ForeColor = theLabelColor
        numHistorySeconds.ForeColor = theLabelColor
        Label16.ForeColor = theLabelColor
        numHistorybarSize.ForeColor = theLabelColor
        lblDLAVG.ForeColor = theLabelColor
        lblULAVG.ForeColor = theLabelColor
        Label17.ForeColor = theLabelColor
        chkShowHistoryText.ForeColor = theLabelColor
        Label18.ForeColor = theLabelColor
        chkShowGraph.ForeColor = theLabelColor
        Label3.ForeColor = theLabelColor
        Label4.ForeColor = theLabelColor
        chkFillGraph.ForeColor = theLabelColor
        chkShowGridlines.ForeColor = theLabelColor
        Label9.ForeColor = theLabelColor
        chkShowProgressbar.ForeColor = theLabelColor
        butShow.ForeColor = theLabelColor
        butHistoryClear.ForeColor = theLabelColor
        chkHideWindow.ForeColor = theLabelColor
        Label7.ForeColor = theLabelColor
        lblCPUCurrent.ForeColor = theLabelColor
        lblCPUAVG.ForeColor = theLabelColor
        lblRAMCurrent.ForeColor = theLabelColor
        lblRAMAVG.ForeColor = theLabelColor
        lblPingCurrent.ForeColor = theLabelColor
        lblPingAVG.ForeColor = theLabelColor
        Label19.ForeColor = theLabelColor
        txtPingAddress.BackColor = thePanelColor
        txtPingAddress.ForeColor = theLabelColor
        Label20.ForeColor = theLabelColor
        txtScreenshotFilename.ForeColor = theLabelColor
        txtScreenshotFilename.BackColor = thePanelColor
        chkScreenshot.ForeColor = theLabelColor
        numScreenshotTickCount.ForeColor = theLabelColor
        numScreenshotTickCount.BackColor = thePanelColor

    End Sub
    ''' <summary>
    ''' Maps a percentage to eleven icons in steps of ten using strict greater-than tests. So 47
    ''' gives pct50, exactly 95 gives pct90, 95.1 gives pct100, and 5 or anything lower, including
    ''' negatives, gives pct0. On Error Resume Next ignores a failure to load or assign an icon.
    ''' </summary>
    Private Sub TrayIconByPCT(thePCT As Decimal)
        On Error Resume Next
        If thePCT > 95 Then
            sysTray.Icon = My.Resources.Main.pct100
        ElseIf thePCT > 85 Then
            sysTray.Icon = My.Resources.Main.pct90
        ElseIf thePCT > 75 Then
            sysTray.Icon = My.Resources.Main.pct80
        ElseIf thePCT > 65 Then
            sysTray.Icon = My.Resources.Main.pct70
        ElseIf thePCT > 55 Then
            sysTray.Icon = My.Resources.Main.pct60
        ElseIf thePCT > 45 Then
            sysTray.Icon = My.Resources.Main.pct50
        ElseIf thePCT > 35 Then
            sysTray.Icon = My.Resources.Main.pct40
        ElseIf thePCT > 25 Then
            sysTray.Icon = My.Resources.Main.pct30
        ElseIf thePCT > 15 Then
            sysTray.Icon = My.Resources.Main.pct20
        ElseIf thePCT > 5 Then
            sysTray.Icon = My.Resources.Main.pct10
        Else
            sysTray.Icon = My.Resources.Main.pct0
        End If
    End Sub
    ''' <summary>
    ''' Layout follows the checkbox. Passing dontSave as True applies the layout without writing the
    ''' ShowHistoryText setting.
    ''' </summary>
    Private Sub HistoryTextUpdate(Optional dontSave As Boolean = False)
        If chkShowHistoryText.Checked = True Then
            If dontSave = False Then My.Settings.ShowHistoryText = True
            ' When shown, each text panel splits 55/45 percent between the current-value row and
            ' the average row. The current label is aligned to the bottom and the average to the
            ' top, so the two lines sit together at the split.
            pnlDLText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlULText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlCPUText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlRAMText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlPingText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlDLText.RowStyles.Item(0).Height = 55
            pnlULText.RowStyles.Item(0).Height = 55
            pnlCPUText.RowStyles.Item(0).Height = 55
            pnlRAMText.RowStyles.Item(0).Height = 55
            pnlPingText.RowStyles.Item(0).Height = 55
            pnlDLText.RowStyles.Item(1).Height = 45
            pnlULText.RowStyles.Item(1).Height = 45
            pnlCPUText.RowStyles.Item(1).Height = 45
            pnlRAMText.RowStyles.Item(1).Height = 45
            pnlPingText.RowStyles.Item(1).Height = 45
            lblDLSpeed.TextAlign = ContentAlignment.BottomLeft
            lblULSpeed.TextAlign = ContentAlignment.BottomLeft
            lblCPUCurrent.TextAlign = ContentAlignment.BottomLeft
            lblRAMCurrent.TextAlign = ContentAlignment.BottomLeft
            lblPingCurrent.TextAlign = ContentAlignment.BottomLeft
            lblDLAVG.TextAlign = ContentAlignment.TopLeft
            lblULAVG.TextAlign = ContentAlignment.TopLeft
            lblCPUAVG.TextAlign = ContentAlignment.TopLeft
            lblRAMAVG.TextAlign = ContentAlignment.TopLeft
            lblPingAVG.TextAlign = ContentAlignment.TopLeft
            ' Row 1 is switched back to Percent here because the hidden layout leaves it Absolute.
            ' Without this, its height of 45 would be read as 45 pixels.
            pnlDLText.RowStyles.Item(1).SizeType = SizeType.Percent
            pnlULText.RowStyles.Item(1).SizeType = SizeType.Percent
            pnlCPUText.RowStyles.Item(1).SizeType = SizeType.Percent
            pnlRAMText.RowStyles.Item(1).SizeType = SizeType.Percent
            pnlPingText.RowStyles.Item(1).SizeType = SizeType.Percent
        Else
            If dontSave = False Then My.Settings.ShowHistoryText = False
            ' When hidden, row 0 takes 100 percent and row 1 becomes an absolute 0-pixel row,
            ' which collapses the average labels. The current value is then centred vertically.
            ' The average labels' alignment is left as it was.
            pnlDLText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlULText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlCPUText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlRAMText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlPingText.RowStyles.Item(0).SizeType = SizeType.Percent
            pnlDLText.RowStyles.Item(1).SizeType = SizeType.Absolute
            pnlULText.RowStyles.Item(1).SizeType = SizeType.Absolute
            pnlCPUText.RowStyles.Item(1).SizeType = SizeType.Absolute
            pnlRAMText.RowStyles.Item(1).SizeType = SizeType.Absolute
            pnlPingText.RowStyles.Item(1).SizeType = SizeType.Absolute
            pnlDLText.RowStyles.Item(0).Height = 100
            pnlULText.RowStyles.Item(0).Height = 100
            pnlCPUText.RowStyles.Item(0).Height = 100
            pnlRAMText.RowStyles.Item(0).Height = 100
            pnlPingText.RowStyles.Item(0).Height = 100
            pnlDLText.RowStyles.Item(1).Height = 0
            pnlULText.RowStyles.Item(1).Height = 0
            pnlCPUText.RowStyles.Item(1).Height = 0
            pnlRAMText.RowStyles.Item(1).Height = 0
            pnlPingText.RowStyles.Item(1).Height = 0
            lblDLSpeed.TextAlign = ContentAlignment.MiddleLeft
            lblULSpeed.TextAlign = ContentAlignment.MiddleLeft
            lblCPUCurrent.TextAlign = ContentAlignment.MiddleLeft
            lblRAMCurrent.TextAlign = ContentAlignment.MiddleLeft
            lblPingCurrent.TextAlign = ContentAlignment.MiddleLeft
        End If
    End Sub
    ''' <summary>
    ''' For each of the five metrics, the matching setting drives three things together: the menu
    ''' check mark, the table row height (20 or 0) and the bar's visibility. Rows 1 to 5 of pnlMain
    ''' are download, upload, ping, CPU and RAM in that order, so reordering rows means changing
    ''' these indexes.
    ''' </summary>
    Private Sub ShowHideBars()
        If My.Settings.ShowDownSpeed = True Then
            mnuShow1DL.Checked = True
            pnlMain.RowStyles.Item(1).Height = 20
            progressDL1.Visible = True
        Else
            mnuShow1DL.Checked = False
            pnlMain.RowStyles.Item(1).Height = 0
            progressDL1.Visible = False
        End If
        If My.Settings.ShowUpSpeed = True Then
            mnuShow1UL.Checked = True
            pnlMain.RowStyles.Item(2).Height = 20
            progressUL1.Visible = True
        Else
            mnuShow1UL.Checked = False
            pnlMain.RowStyles.Item(2).Height = 0
            progressUL1.Visible = False
        End If
        If My.Settings.ShowPing = True Then
            mnuShowPing.Checked = True
            pnlMain.RowStyles.Item(3).Height = 20
            progressPing.Visible = True
        Else
            mnuShowPing.Checked = False
            pnlMain.RowStyles.Item(3).Height = 0
            progressPing.Visible = False
        End If
        If My.Settings.ShowCPU = True Then
            mnuShowCPU1.Checked = True
            pnlMain.RowStyles.Item(4).Height = 20
            progressCPU.Visible = True
        Else
            mnuShowCPU1.Checked = False
            pnlMain.RowStyles.Item(4).Height = 0
            progressCPU.Visible = False
        End If
        If My.Settings.ShowRAM = True Then
            mnuShowRAM1.Checked = True
            pnlMain.RowStyles.Item(5).Height = 20
            progressRAM.Visible = True
        Else
            mnuShowRAM1.Checked = False
            pnlMain.RowStyles.Item(5).Height = 0
            progressRAM.Visible = False
        End If
    End Sub
End Class
