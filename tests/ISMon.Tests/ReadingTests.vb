Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

<TestFixture>
Public Class ReadingTests
    Inherits WindowFixture

    ''' <summary>Sends datagrams from one loopback socket to another.</summary>
    Private Shared Sub SendOverLoopback()
        ' The receiver binds to loopback port 0, so the system picks a free port. The destination
        ' is then read back from the receiver's LocalEndPoint rather than fixed.
        Using receiver As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0)), sender As New UdpClient()
            ' An upper bound of 59999 makes a 60,000-byte datagram. Sending 200 of them puts
            ' 12,000,000 bytes through the loopback adapter between two samples.
            Dim datagram(59999) As Byte
            For i = 1 To 200
                sender.Send(datagram, datagram.Length, CType(receiver.Client.LocalEndPoint, IPEndPoint))
            Next
        End Using
    End Sub

    ''' <summary>The program's percentage icons as it looks them up, with the name of the last one.</summary>
    Private Class IconNames
        Inherits Resources.ResourceManager
        ''' <summary>
        ''' Holds the name passed to the most recent GetObject lookup, so a test can see which
        ''' percentage icon the program asked for.
        ''' </summary>
        Public Last As String

        Sub New()
            ' Uses the base name "ISMon.Main" and the assembly that holds frmMain, so lookups
            ' resolve against the program's own resources.
            MyBase.New("ISMon.Main", GetType(frmMain).Assembly)
        End Sub

        ''' <summary>
        ''' Records the name first and then defers to the base lookup, so the program still gets the
        ''' real icon.
        ''' </summary>
        Public Overrides Function GetObject(name As String, culture As Globalization.CultureInfo) As Object
            Last = name
            Return MyBase.GetObject(name, culture)
        End Function
    End Class

    Private Shared Function Number(text As String) As Decimal
        ' Takes the first run of digits, dots and commas and parses it with the current culture;
        ' for example, "▼ 12.5 MBit/s" gives 12.5.
        Return Decimal.Parse(Regex.Match(text, "[\d.,]+").Value)
    End Function

    <Test>
    Sub LoopbackTrafficShowsAsDownloadAndUploadSpeed()
        Dim f = Window.Open("lo")
        ' One sample before the datagrams and one after them bracket the traffic. Both speeds are
        ' expected above zero, because sender and receiver are on the same adapter.
        Window.Sample(f)
        SendOverLoopback()
        Threading.Thread.Sleep(200)
        Window.Sample(f)
        Assert.That(f.lblDLSpeed.Text, Does.StartWith("▼ ").And.EndWith(" MBit/s"))
        Assert.That(f.lblULSpeed.Text, Does.StartWith("▲ ").And.EndWith(" MBit/s"))
        Assert.That(Number(f.lblDLSpeed.Text), [Is].GreaterThan(0))
        Assert.That(Number(f.lblULSpeed.Text), [Is].GreaterThan(0))
        Assert.That(f.lblDLAVG.Text, Does.EndWith(" MBit/s avg"))
    End Sub

    <Test>
    Sub WithNoAdapterTheSpeedAsksForOne()
        ' With no adapter saved, the download label carries the prompt and the upload label a dash
        ' in place of a speed.
        Dim f = Window.Open()
        Window.Sample(f)
        Assert.That(f.lblDLSpeed.Text, [Is].EqualTo("Select NIC"))
        Assert.That(f.lblULSpeed.Text, [Is].EqualTo("-"))
    End Sub

    <Test>
    Sub SwitchingTheScaleConvertsFixedMaximaAndClearsTheSpeedGraphs()
        Dim f = Window.Open("lo")
        ' 800 is set while the scale is MBit/s. Switching to MByte/s stores 800 / 8 = 100, and
        ' switching back restores 800. The upload maximum stays at -1, which is not converted.
        f.numDLMax.Value = 800
        Window.Sample(f)
        SendOverLoopback()
        Window.Sample(f)
        ' Makes sure the upload graph holds history, so that the later check proves the scale
        ' switch cleared it.
        Assert.That(f.progressUL1.BarPeakValue, [Is].GreaterThan(0))
        f.cboFormat.SelectedIndex = 1
        Assert.That(ISMon.My.Settings.NICScale, [Is].EqualTo(1))
        Assert.That(ISMon.My.Settings.DLMax, [Is].EqualTo(100))
        Assert.That(ISMon.My.Settings.ULMax, [Is].EqualTo(-1))
        ' The sum can only be 0 if each term is 0, since negative readings are stored as zero.
        Assert.That(f.progressDL1.BarPeakValue + f.progressUL1.BarPeakValue + f.progressDL1.BarAVGValue, [Is].EqualTo(0))
        Window.Sample(f)
        Assert.That(f.lblDLSpeed.Text, Does.EndWith(" MByte/s"))
        ' Both speed graphs change their suffix along with the label.
        Assert.That(f.progressDL1.DisplayTextSuffix & f.progressUL1.DisplayTextSuffix, [Is].EqualTo(" MByte/s MByte/s"))
        f.cboFormat.SelectedIndex = 0
        Assert.That(ISMon.My.Settings.DLMax, [Is].EqualTo(800))
        Assert.That(f.numULMax.Value, [Is].EqualTo(-1))
    End Sub

    <Test>
    Sub DownloadAndUploadMaxFixTheScaleAndMinusOneReturnsToAuto()
        Dim f = Window.Open("lo")
        ' Each maximum is written to its setting as soon as it changes. A fixed maximum reaches
        ' the graph and hides its drawn maximum text.
        f.numDLMax.Value = 50
        f.numULMax.Value = 20
        Assert.That(ISMon.My.Settings.DLMax, [Is].EqualTo(50))
        Assert.That(ISMon.My.Settings.ULMax, [Is].EqualTo(20))
        Assert.That(f.progressDL1.MaxValue, [Is].EqualTo(50))
        Assert.That(f.progressDL1.DisplayDrawMaxValueText, [Is].False)
        ' 0 is ignored, matching the graph's own MaxValue rule, while -1 returns to the automatic
        ' scale and brings the maximum text back.
        f.numDLMax.Value = 0
        Assert.That(ISMon.My.Settings.DLMax, [Is].EqualTo(50))
        f.numDLMax.Value = -1
        Assert.That(ISMon.My.Settings.DLMax, [Is].EqualTo(-1))
        Assert.That(f.progressDL1.MaxValue, [Is].EqualTo(-1))
        Assert.That(f.progressDL1.DisplayDrawMaxValueText)
        f.numULMax.Value = -1
        Assert.That(f.progressUL1.DisplayDrawMaxValueText)
    End Sub

    <Test>
    Sub PingToLoopbackShowsLatencyAverageAndJitter()
        Dim f = Window.Open("lo")
        f.txtPingAddress.Text = "127.0.0.1"
        ' Two samples give the average and jitter more than one ping to work from.
        Window.Sample(f, 2)
        Assert.That(f.lblPingCurrent.Text, Does.Match("^Ping \d+ms$"))
        ' A loopback ping must answer in less time than the program's ping timeout.
        Assert.That(Number(f.lblPingCurrent.Text), [Is].LessThan(modNICMonitor.pingTimeout))
        Assert.That(f.lblPingAVG.Text, Does.Match("^[\d.,]+ms avg, [\d.,]+ms jit$"))
        ' An empty address turns both ping labels into question-mark placeholders instead of
        ' numbers.
        f.txtPingAddress.Text = ""
        Window.Sample(f)
        Assert.That(f.lblPingCurrent.Text, [Is].EqualTo("Ping ?ms"))
        Assert.That(f.lblPingAVG.Text, [Is].EqualTo("?ms avg"))
    End Sub

    <Test>
    Sub CpuShowsItsLoadAndAverage()
        Dim f = Window.Open("lo")
        Window.Sample(f, 2)
        Assert.That(f.lblCPUCurrent.Text, Does.Match("^CPU [\d.,]+%$"))
        Assert.That(f.lblCPUAVG.Text, Does.Match("^[\d.,]+% avg$"))
        ' CPU load is drawn against a fixed scale of 100, so its graph never scales automatically.
        Assert.That(f.progressCPU.MaxValue, [Is].EqualTo(100))
    End Sub

    <Test>
    Sub RamShowsWhatIsInUseAgainstTheMachinesTotal()
        Dim f = Window.Open("lo")
        Window.Sample(f)
        ' Converts the installed memory from bytes to gigabytes of 2^30 and rounds to two places;
        ' for example, 17,179,869,184 bytes gives 16.00. The RAM graph's maximum must equal this
        ' figure.
        Dim total = Math.Round(My.Computer.Info.TotalPhysicalMemory / 1073741824D, 2)
        Assert.That(f.lblRAMCurrent.Text, Does.Match("^RAM [\d.,]+gb$"))
        Assert.That(Number(f.lblRAMCurrent.Text), [Is].GreaterThan(0).And.LessThanOrEqualTo(total))
        Assert.That(f.lblRAMAVG.Text, Does.Match("^[\d.,]+gb avg$"))
        Assert.That(f.progressRAM.MaxValue, [Is].EqualTo(total))
    End Sub

    <Test>
    Sub TrayTipListsTheReadingsAndTheIconFollowsEachMetric()
        Dim f = Window.Open("lo")
        f.txtPingAddress.Text = "127.0.0.1"
        ' Covers the five tray icon choices, 0 to 4. Clearing the icon before each sample proves
        ' that the sample itself set it.
        For metric = 0 To 4
            f.cboTrayIcon.SelectedIndex = metric
            Assert.That(ISMon.My.Settings.TrayIcon, [Is].EqualTo(metric))
            f.sysTray.Icon = Nothing
            Window.Sample(f)
            Assert.That(f.sysTray.Icon, [Is].Not.Null, "metric " & metric)
        Next
        ' A speed above its fixed maximum fills the icon.
        Dim icons As New IconNames()
        ' Replaces the private shared resourceMan field of the program's resource class, so that
        ' every icon lookup goes through IconNames and is recorded.
        Dim field = GetType(frmMain).Assembly.GetType("ISMon.My.Resources.Main").GetField("resourceMan", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        field.SetValue(Nothing, icons)
        Try
            ' A fixed maximum of 1 is far below the rate of 12,000,000 bytes sent between two
            ' samples, so the download and upload icons should show full.
            f.numDLMax.Value = 1
            f.numULMax.Value = 1
            For metric = 0 To 1
                f.cboTrayIcon.SelectedIndex = metric
                Window.Sample(f)
                SendOverLoopback()
                Window.Sample(f)
                Assert.That(icons.Last, [Is].EqualTo("pct100"), "metric " & metric)
            Next
        Finally
            ' Takes the substitute manager out again, even when an assertion fails, so that later
            ' lookups do not go through it.
            field.SetValue(Nothing, Nothing)
        End Try
        ' In MByte/s the five readings come to 64 characters or more, past what a tray tip takes.
        f.cboFormat.SelectedIndex = 1
        Window.Sample(f)
        Dim readings = String.Join(vbNewLine, f.lblDLSpeed.Text, f.lblULSpeed.Text, f.lblPingCurrent.Text, f.lblCPUCurrent.Text, f.lblRAMCurrent.Text)
        Assert.That(readings.Length, [Is].GreaterThan(63))
        ' The tray text is expected to be the first 63 characters of the joined readings, cut
        ' short rather than rejected.
        Assert.That(f.sysTray.Text, [Is].EqualTo(readings.Substring(0, 63)))
    End Sub
End Class
