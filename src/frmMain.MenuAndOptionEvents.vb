' Handles the main form's option checkboxes, show menus, tray icon menu and screenshot fields by
' writing each choice into My.Settings and then applying it to the five graph controls or to the
' window. Most handlers first check bolFormLoaded, so values assigned while the form loads are not
' written back into settings; the timer handler uses the same flag before it starts bgwNIC. Each
' show-menu item flips its own Checked state, stores it, and leaves the layout to ShowHideBars.
' The tray actions restore, reset or close the window, and two separate clear commands empty the
' same five graph histories.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub chkShowGridlines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGridlines.CheckedChanged
        ' Until bolFormLoaded is set, this skips both the settings write and the graph update.
        If bolFormLoaded Then
            My.Settings.DrawGridlines = chkShowGridlines.Checked
            ' The value just stored is applied to all five graphs, so the saved option and the
            ' display stay in step.
            Me.progressDL1.DisplayGridlines = My.Settings.DrawGridlines
            Me.progressUL1.DisplayGridlines = My.Settings.DrawGridlines
            Me.progressCPU.DisplayGridlines = My.Settings.DrawGridlines
            Me.progressRAM.DisplayGridlines = My.Settings.DrawGridlines
            Me.progressPing.DisplayGridlines = My.Settings.DrawGridlines
        End If
    End Sub

    Private Sub chkFillGraph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFillGraph.CheckedChanged
        If bolFormLoaded Then
            My.Settings.FillGraph = chkFillGraph.Checked
            Me.progressDL1.DisplayFillGraph = My.Settings.FillGraph
            Me.progressUL1.DisplayFillGraph = My.Settings.FillGraph
            Me.progressCPU.DisplayFillGraph = My.Settings.FillGraph
            Me.progressRAM.DisplayFillGraph = My.Settings.FillGraph
            Me.progressPing.DisplayFillGraph = My.Settings.FillGraph
        End If
    End Sub

    Private Sub chkShowProgressbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowProgressbar.CheckedChanged
        If bolFormLoaded Then
            ' This only stores the value and updates no control, so the change takes effect
            ' wherever ShowProgressbar is read.
            My.Settings.ShowProgressbar = chkShowProgressbar.Checked
        End If
    End Sub

    Private Sub butShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butShow.Click
        ' A y offset equal to the button's height puts the menu's top edge at the button's bottom
        ' edge, so it drops down just below the button.
        mnuShow1.Show(butShow, 0, butShow.Height)
    End Sub

    Private Sub mnuShow1DL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShow1DL.Click
        ' The item's Checked state is flipped by hand and then stored, so the setting is already
        ' updated when ShowHideBars runs.
        Me.mnuShow1DL.Checked = Not (Me.mnuShow1DL.Checked)
        My.Settings.ShowDownSpeed = Me.mnuShow1DL.Checked
        Me.ShowHideBars()
    End Sub

    Private Sub mnuShow1UL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShow1UL.Click
        Me.mnuShow1UL.Checked = Not (Me.mnuShow1UL.Checked)
        My.Settings.ShowUpSpeed = Me.mnuShow1UL.Checked
        Me.ShowHideBars()
    End Sub

    Private Sub timMain_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timMain.Tick
        ' Calling RunWorkerAsync on a busy BackgroundWorker throws InvalidOperationException. A
        ' tick that arrives while the previous poll is still running is therefore dropped, not
        ' queued.
        If bolFormLoaded AndAlso Not bgwNIC.IsBusy Then bgwNIC.RunWorkerAsync()
    End Sub

    Private Sub mnuShowPing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowPing.Click
        Me.mnuShowPing.Checked = Not (Me.mnuShowPing.Checked)
        My.Settings.ShowPing = Me.mnuShowPing.Checked
        Me.ShowHideBars()
    End Sub

    Private Sub txtPingAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPingAddress.TextChanged
        ' The address is saved on every keystroke, so a half-typed address is stored as it stands.
        If bolFormLoaded Then My.Settings.PingAddress = Me.txtPingAddress.Text
    End Sub

    Private Sub frmMain_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

    End Sub

    Private Sub butHistoryClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butHistoryClear.Click
        ' This clears the history of all five graphs, the same as the tray menu's clear command.
        Me.progressDL1.ClearDataSet()
        Me.progressUL1.ClearDataSet()
        Me.progressPing.ClearDataSet()
        Me.progressCPU.ClearDataSet()
        Me.progressRAM.ClearDataSet()
    End Sub

    Private Sub mnuTrayShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayShow.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal

        ' As in the tray double-click handler, restoring the window also stores 1 as the saved
        ' Windowstate.
        My.Settings.Windowstate = 1

        Me.BringToFront()
    End Sub

    Private Sub mnuTrayExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayExit.Click
        Me.Close()
    End Sub

    Private Sub mnuTrayResetWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayResetWindow.Click
        ' The window moves to the top-left corner at 600 by 300 pixels. Saving afterwards makes
        ' the reset the stored size and position.
        Me.Left = 0
        Me.Top = 0
        Me.Width = 600
        Me.Height = 300

        Me.SaveFormSizeAndPosition()
    End Sub

    Private Sub sysTray_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sysTray.MouseUp
        ' Only the right button opens mnuTray; a left click does nothing here, and a double-click
        ' is handled separately.
        If e.Button = MouseButtons.Right Then mnuTray.Show()
    End Sub

    Private Sub sysTray_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sysTray.MouseDoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal

        My.Settings.Windowstate = 1

        Me.BringToFront()
    End Sub

    Private Sub mnuTrayClearHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrayClearHistory.Click
        Me.progressDL1.ClearDataSet()
        Me.progressUL1.ClearDataSet()
        Me.progressPing.ClearDataSet()
        Me.progressCPU.ClearDataSet()
        Me.progressRAM.ClearDataSet()
    End Sub

    Private Sub chkHideWindow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideWindow.CheckedChanged
        ' This handler has no bolFormLoaded guard, so it also runs while the form loads. With the
        ' taskbar button gone, the tray icon is how the window is reached.
        ' Under Mono a changed ShowInTaskbar recreates the window, which is placed anew and has the
        ' title label stacked above the title buttons; both are set back below.
        Dim pntLocation As Point = Me.Location
        If Me.chkHideWindow.Checked Then
            Me.ShowInTaskbar = False
            My.Settings.HideWindow = True
        Else
            Me.ShowInTaskbar = True
            My.Settings.HideWindow = False
        End If
        Me.Location = pntLocation
        pnlTitle.Visible = False
        pnlTitle.Visible = True
    End Sub

    Private Sub mnuShowCPU1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowCPU1.Click
        ' Follows the same steps as the other show-menu items: flip the check, store it, then
        ' relayout.
        Me.mnuShowCPU1.Checked = Not (Me.mnuShowCPU1.Checked)
        My.Settings.ShowCPU = Me.mnuShowCPU1.Checked
        Me.ShowHideBars()
    End Sub

    Private Sub mnuShowRAM1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowRAM1.Click
        Me.mnuShowRAM1.Checked = Not (Me.mnuShowRAM1.Checked)
        My.Settings.ShowRAM = Me.mnuShowRAM1.Checked
        Me.ShowHideBars()
    End Sub

    Private Sub txtScreenshotFilename_TextChanged(sender As Object, e As EventArgs) Handles txtScreenshotFilename.TextChanged
        ' Along with typing, this also fires when the Click handler below puts a chosen path into
        ' the box.
        If Me.bolFormLoaded Then My.Settings.ScreenshotFilename = Me.txtScreenshotFilename.Text
    End Sub

    Private Sub txtScreenshotFilename_Click(sender As Object, e As EventArgs) Handles txtScreenshotFilename.Click
        ' The dialog starts from the stored filename. Confirming it sets the text box, and the
        ' TextChanged handler then stores the new path once the form has loaded.
        With Me.SaveFileDialog1
            .Title = "Save Screenshot To..."
            .Filter = "PNG Files (*.png)|*.png"
            .FileName = My.Settings.ScreenshotFilename

            If .ShowDialog() <> DialogResult.Cancel Then
                Me.txtScreenshotFilename.Text = .FileName
            End If
        End With
    End Sub

    Private Sub numScreenshotTickCount_ValueChanged(sender As Object, e As EventArgs) Handles numScreenshotTickCount.ValueChanged
        ' Value is a Decimal, and Convert.ToInt32 rounds it to the nearest integer with ties going
        ' to even, so 2.5 is stored as 2 and 3.5 as 4.
        If Me.bolFormLoaded Then My.Settings.ScreenshotTickCount = Convert.ToInt32(Me.numScreenshotTickCount.Value)
    End Sub

    Private Sub chkScreenshot_CheckedChanged(sender As Object, e As EventArgs) Handles chkScreenshot.CheckedChanged
        ' This only stores the choice; nothing in these handlers takes a screenshot.
        If Me.bolFormLoaded Then My.Settings.ScreenshotSave = chkScreenshot.Checked
    End Sub
End Class
