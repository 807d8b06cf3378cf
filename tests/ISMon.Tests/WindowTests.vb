Imports System.ComponentModel
Imports System.Reflection

<TestFixture>
Public Class WindowTests
    <Test>
    Sub SpeedTestIsInTheTrayMenuAndWired()
        Using f = Window.Open()
            Assert.That(f.mnuTray.Items.Contains(f.mnuMainSpeedTest))
            Assert.That(f.mnuMainSpeedTest.Text, [Is].EqualTo("Speed test"))
            ' This machine cannot open the page, so the handler is looked up instead of run.
            Dim key = GetType(ToolStripItem).GetField("ClickEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            Dim events = CType(GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.mnuMainSpeedTest), EventHandlerList)
            Assert.That(events(key).GetInvocationList().Select(Function(d) d.Method.Name), Has.Member("mnuMainSpeedTest_Click"))
        End Using
    End Sub

    <Test>
    Sub HideWindowKeepsItsOwnSettingApartFromShowCpu()
        Dim f = Window.Open()
        Assert.That(f.chkHideWindow.Checked, [Is].False)
        f.mnuShowCPU1.PerformClick()
        f = Window.Restart(f)
        Assert.That(f.chkHideWindow.Checked, [Is].False)
        Assert.That(f.ShowInTaskbar)
        f.chkHideWindow.Checked = True
        f = Window.Restart(f)
        Assert.That(f.chkHideWindow.Checked)
        Assert.That(f.ShowInTaskbar, [Is].False)
        Assert.That(f.progressCPU.Visible, [Is].False)
        f.Dispose()
    End Sub

    <Test>
    Sub TitleButtonsAreDrawnAboveTheTitle()
        Using f = Window.Open(), shot As New Bitmap(1, 1)
            ' The loading panel covers the window until the worker's first report.
            Window.Sample(f)
            For Each b In {f.butShow, f.butSettings, f.butPIN, f.butMin, f.butClose}
                ' The left border of a flat button is dark; the title label under it is light.
                Using g = Graphics.FromImage(shot)
                    g.CopyFromScreen(b.PointToScreen(New Point(0, b.Height \ 2)), Point.Empty, shot.Size)
                End Using
                Assert.That(shot.GetPixel(0, 0).GetBrightness(), [Is].LessThan(0.5), b.Name)
            Next
        End Using
    End Sub
End Class
