Imports System.Reflection

<TestFixture>
Public Class IMonProgressBarTests
    ''' <summary>
    ''' Feeds each value through BarValue in the order given, so the bar's history ends with the
    ''' last one. With no values the bar is returned as newly constructed.
    ''' </summary>
    Private Shared Function Bar(ParamArray values As Decimal()) As IMonProgressBar
        Dim b As New IMonProgressBar()
        For Each v In values
            b.BarValue = v
        Next
        Return b
    End Function

    ''' <summary>The scale the bar draws against, as its painting asks for it.</summary>
    Private Shared Function Scale(b As IMonProgressBar) As Decimal
        ' GetMethod returns Nothing when there is no private instance GetMaxValue, so a rename
        ' makes this call fail with a NullReferenceException rather than a failed assertion.
        Return CDec(GetType(IMonProgressBar).GetMethod("GetMaxValue", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, {True}))
    End Function

    <Test>
    Sub MaxValueKeepsPositivesAndMinusOneAndIgnoresZeroAndOtherNegatives()
        Dim b = Bar()
        ' A positive maximum is kept, 0 and -5 leave it at 50, and -1 replaces it, so -1 is the
        ' only non-positive value the setter takes.
        b.MaxValue = 50
        b.MaxValue = 0
        Assert.That(b.MaxValue, [Is].EqualTo(50))
        b.MaxValue = -5
        Assert.That(b.MaxValue, [Is].EqualTo(50))
        b.MaxValue = -1
        Assert.That(b.MaxValue, [Is].EqualTo(-1))
    End Sub

    <Test>
    Sub AutoScaleRoundsTheHighestValueUpByItsStepAndAFixedMaxWins()
        ' Expected scales: 87 gives 100, 160 gives 200, 3.2 gives 4 and 0.15 gives 0.2, so the
        ' rounding also works on values below one.
        Assert.That(Scale(Bar(87)), [Is].EqualTo(100))
        Assert.That(Scale(Bar(160)), [Is].EqualTo(200))
        Assert.That(Scale(Bar(3.2D)), [Is].EqualTo(4))
        Assert.That(Scale(Bar(0.15D)), [Is].EqualTo(0.2))
        Assert.That(Scale(Bar(87, 95)), [Is].EqualTo(100))
        Dim fixedMax = Bar(87)
        ' A fixed maximum of 30 is returned even though the history holds 87, which is above it.
        fixedMax.MaxValue = 30
        Assert.That(Scale(fixedMax), [Is].EqualTo(30))
    End Sub

    <Test>
    Sub JitterSkipsValuesAtOrOverTheLimit()
        ' With a limit of 3000 the reading of 5000 is left out. In the second case the value of
        ' exactly 3000 is left out too, which leaves 10 and 10 and a jitter of 0.
        Assert.That(Bar(10, 14, 5000, 12).GetJitter(3000), [Is].EqualTo(1.5))
        Assert.That(Bar(10, 3000, 10).GetJitter(3000), [Is].EqualTo(0))
        ' An empty history with the default limit gives 0 rather than an error.
        Assert.That(Bar().GetJitter(), [Is].EqualTo(0))
    End Sub

    <Test>
    Sub AverageAndPeakOfTheHistoryWithNegativesCountedAsZero()
        ' The -6 is stored as 0, so the average is (2 + 4 + 0) / 3 = 2 and the peak is 4.
        Dim b = Bar(2, 4, -6)
        Assert.That(b.BarValue, [Is].EqualTo(0))
        Assert.That(b.BarAVGValue, [Is].EqualTo(2))
        Assert.That(b.BarPeakValue, [Is].EqualTo(4))
        Assert.That(Bar().BarAVGValue + Bar().BarPeakValue, [Is].EqualTo(0))
    End Sub

    <Test>
    Sub HistoryRollsAtItsSizeAndShrinkingDropsTheOldest()
        ' With room for three, feeding 1 to 4 keeps 2, 3 and 4 (average 3). Shrinking to two keeps
        ' 3 and 4 (3.5). Growing to five keeps both, and adding 5 gives 3, 4 and 5 (4).
        Dim b As New IMonProgressBar() With {.HistoryDataSize = 3}
        For Each v In {1D, 2D, 3D, 4D}
            b.BarValue = v
        Next
        Assert.That(b.BarAVGValue, [Is].EqualTo(3))
        b.HistoryDataSize = 2
        Assert.That(b.BarAVGValue, [Is].EqualTo(3.5))
        b.HistoryDataSize = 5
        b.BarValue = 5
        Assert.That(b.BarAVGValue, [Is].EqualTo(4))
        ' ClearDataSet empties the history, so the peak falls back to 0.
        b.ClearDataSet()
        Assert.That(b.BarPeakValue, [Is].EqualTo(0))
    End Sub

    <Test>
    Sub PaintsInEveryModeWithoutError()
        Dim locations = [Enum].GetValues(GetType(IMonProgressBar.TextLocation))
        Using shot As New Bitmap(300, 80)
            For Each vertical In {True, False}
                For Each hideBar In {True, False}
                    For Each location As IMonProgressBar.TextLocation In locations
                        ' Uses the parity of the location's enum value to vary the remaining flags
                        ' from one text location to the next.
                        Dim odd = (location Mod 2 = 1)
                        Dim b = Bar(0, 3, 12, 7, 40)
                        b.Size = shot.Size
                        ' Sets 1 and then 0, so the boolean value has held both states before the
                        ' bar is drawn.
                        b.BarBooleanValue = 1
                        b.BarBooleanValue = 0
                        b.DisplayVertical = vertical
                        b.DisplayDontDrawProgressBar = hideBar
                        b.DisplayTextLocation = location
                        b.DisplayDrawValueText = True
                        b.DisplayDrawMaxValueText = True
                        b.DisplayDrawMaxValueTextOnLeft = odd
                        b.DisplayFillGraph = odd
                        b.DisplayDrawBooleanBar = True
                        b.BarBooleanSeperateValues = Not odd
                        b.DarkMode = hideBar
                        b.ColourCodeProgress = vertical
                        b.DrawToBitmap(shot, New Rectangle(Point.Empty, shot.Size))
                        ' Bars, strip, graph and gridlines leave more than the background on a row.
                        Dim row = Enumerable.Range(0, shot.Width).Select(Function(x) shot.GetPixel(x, 60).ToArgb())
                        ' Row 60 of the 80-pixel-high bitmap must hold at least two distinct
                        ' colours in every combination.
                        Assert.That(row.Distinct().Count(), [Is].GreaterThan(1))
                    Next
                Next
            Next
        End Using
    End Sub
End Class
