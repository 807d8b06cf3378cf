''' <summary>
''' Checks what the saved settings decide when the window starts. With no adapter saved, the
''' settings panel opens and the adapter list offers loopback. With one saved, the panel stays
''' closed. Chosen options and the position survive a close and a fresh start. A saved position far
''' off screen is moved to the origin, and that corrected position is written back to the settings.
''' </summary>
<TestFixture>
Public Class StartTests
    Inherits WindowFixture

    <Test>
    Sub OpensWithSettingsPanelAndAdaptersListedWhenNoAdapterIsSaved()
        Dim f = Window.Open()
        Assert.That(f.butSettings.Text, [Is].EqualTo("˄ Settings"))
        Assert.That(f.Panel1.Visible)
        Assert.That(f.cboNIC.Items, Has.Member("lo"))
        ' Choosing an adapter in the list saves it at once, without a restart.
        f.cboNIC.SelectedItem = "lo"
        Assert.That(ISMon.My.Settings.NIC, [Is].EqualTo("lo"))
    End Sub

    <Test>
    Sub OpensWithSettingsPanelClosedWhenAnAdapterIsSaved()
        Dim f = Window.Open("lo")
        Assert.That(f.butSettings.Text, [Is].EqualTo("˅ Settings"))
        Assert.That(f.Panel1.Visible, [Is].False)
        Assert.That(f.cboNIC.Text, [Is].EqualTo("lo"))
    End Sub

    <Test>
    Sub SettingsSurviveARestart()
        Dim f = Window.Open("lo")
        f.txtPingAddress.Text = "127.0.0.1"
        f.cboFormat.SelectedIndex = 1
        f.numFontSize.Value = 12
        f.cboTrayIcon.SelectedIndex = 3
        ' Restart closes the window, and the close saves this position for the next start to read.
        f.Left = 40
        f = Window.Restart(f)
        Assert.That(f.txtPingAddress.Text, [Is].EqualTo("127.0.0.1"))
        Assert.That(f.cboFormat.SelectedIndex, [Is].EqualTo(1))
        Assert.That(f.numFontSize.Value, [Is].EqualTo(12))
        Assert.That(f.lblDLSpeed.Font.Size, [Is].EqualTo(12))
        Assert.That(f.cboTrayIcon.SelectedIndex, [Is].EqualTo(3))
        Assert.That(f.Left, [Is].EqualTo(40))
    End Sub

    <Test>
    Sub AWindowSavedOffScreenStartsAtTheOrigin()
        ' Reset is called directly, because the off-screen position must be in the settings before
        ' Start saves them.
        Window.Reset()
        ISMon.My.Settings.FormLeft = 50000
        ISMon.My.Settings.FormTop = 50000
        Dim f = Window.Start()
        Assert.That(f.Location, [Is].EqualTo(Point.Empty))
        ' The start writes the corrected origin back into the settings as well as moving the
        ' window.
        Assert.That(ISMon.My.Settings.FormLeft, [Is].EqualTo(0))
        Assert.That(ISMon.My.Settings.FormTop, [Is].EqualTo(0))
    End Sub
End Class
