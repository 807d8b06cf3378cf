''' <summary>
''' Checks ConvertBytesTo on "1048576", which is 2^20 bytes: it gives 1.0 megabytes, and 1048576 × 8
''' / 1,000,000 = 8.388608 megabits, rounded to 8.39.
''' </summary>
<TestFixture>
Public Class NICMonitorTests
    <Test>
    Sub ConvertBytesGivesMegabytesOfTwoToTheTwentiethAndMegabitsOfAMillion()
        Assert.That(modNICMonitor.ConvertBytesTo("1048576", modNICMonitor.bytesConversion.convertToMBytes), [Is].EqualTo(1.0))
        Assert.That(modNICMonitor.ConvertBytesTo("1048576", modNICMonitor.bytesConversion.convertToMBits), [Is].EqualTo(8.39))
    End Sub
End Class
