' Samples system load for a monitor: network throughput on a chosen interface, total CPU time,
' used and total RAM, 3D GPU engine utilization and ping latency. Each result goes into a
' module-level field that callers read after calling the matching Get or Perform routine.
' GetNICTraffic converts raw per-second byte rates through ConvertBytesTo according to the
' NICScale setting and keeps the previous readings. GetGPU builds fresh counters, samples them
' twice one second apart, then disposes them.
Imports System.Net.NetworkInformation

Module modNICMonitor
    Public instance As String = ""
    Public pc As New PerformanceCounterCategory("Network Interface")
    ''' <summary>
    ''' bs and br start with an empty instance name; GetNICTraffic sets it from the NIC setting
    ''' before each read.
    ''' </summary>
    Public bs As New PerformanceCounter("Network Interface", "Bytes Sent/sec", instance)
    Public br As New PerformanceCounter("Network Interface", "Bytes Received/sec", instance)
    Public bytesUL As Double = 0
    Public bytesDL As Double = 0
    ''' <summary>
    ''' The Prev fields hold the readings from the previous GetNICTraffic call, copied just before
    ''' the new ones are computed.
    ''' </summary>
    Public bytesULPrev As Double = 0
    Public bytesDLPrev As Double = 0
    Public strFormat As String = "N2"
    Public cpuCounter As New PerformanceCounter()
    Public cpuValue As Decimal = 0, gpuValue As Decimal = 0
    Dim gpuInstances As New List(Of PerformanceCounter)
    Public ramValue As Decimal = 0, ramMax As Decimal = 0
    Enum bytesConversion
        convertToMBytes
        convertToMBits
    End Enum

    Public pingTimeout As Integer = 1000
    ''' <summary>
    ''' Starts at the timeout, the same value every failure path writes, so an unanswered ping reads
    ''' as the maximum latency.
    ''' </summary>
    Public pingLatency As Integer = pingTimeout

    Public Sub PerformPing()
        Dim remoteUri As String = My.Settings.PingAddress
        Dim pings As New Ping()
        Try
            ' Any status other than Success, and any exception such as an unresolvable address,
            ' leaves pingLatency at pingTimeout.
            Dim reply As PingReply = pings.Send(remoteUri, pingTimeout)
            If reply.Status = IPStatus.Success Then
                pingLatency = reply.RoundtripTime
            ElseIf reply.Status = IPStatus.TimedOut Then
                pingLatency = pingTimeout
            Else
                pingLatency = pingTimeout
            End If
        Catch ex As Exception
            pingLatency = pingTimeout
        End Try
        pings.Dispose()
    End Sub

    Public Sub GetCPU()
        With cpuCounter
            .CategoryName = "Processor"
            .CounterName = "% Processor Time"
            .InstanceName = "_Total"
        End With
        ' "% Processor Time" is a rate counter, so NextValue compares against the previous sample
        ' taken by this same counter object, and the first call returns 0.
        cpuValue = cpuCounter.NextValue
    End Sub

    Public Sub GetRAM()
        ' Dividing by 1073741824 (2^30) gives GiB to two places; for example, 8589934592 bytes
        ' gives 8.
        ramValue = Math.Round((My.Computer.Info.TotalPhysicalMemory - My.Computer.Info.AvailablePhysicalMemory) / 1073741824, 2)
        ramMax = Math.Round(My.Computer.Info.TotalPhysicalMemory / 1073741824, 2)
    End Sub

    Public Sub GetGPU()
        ' Errors are skipped, so if the counters cannot be built, gpuValue is not left throwing to
        ' the caller.
        On Error Resume Next
        Dim gpuCounters As List(Of PerformanceCounter) = GetGPUCounters()
        gpuValue = GetGPUUsage(gpuCounters)
        gpuCounters.ForEach(Sub(counter) counter.Dispose())
    End Sub

    Public Function GetGPUCounters() As List(Of PerformanceCounter)
        Try
            Dim gpuCategory As New PerformanceCounterCategory("GPU Engine")
            Dim gpuCounters As List(Of PerformanceCounter) = gpuCategory.
                    GetInstanceNames().
                    Where(Function(counterName) counterName.EndsWith("engtype_3D")).
                    SelectMany(Function(counterName) gpuCategory.GetCounters(counterName)).
                    Where(Function(counter) counter.CounterName.Equals("Utilization Percentage")).
                    ToList()
            Return gpuCounters
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetGPUUsage(ByVal gpuCounters As List(Of PerformanceCounter)) As Decimal
        On Error Resume Next
        GetGPUUsage = 0

        For Each counter As PerformanceCounter In gpuCounters
            counter.NextValue()
        Next

        ' Each counter is primed by the first read, so the second read reports usage over this
        ' one-second wait, which blocks the calling thread.
        System.Threading.Thread.Sleep(1000)

        For Each counter As PerformanceCounter In gpuCounters
            ' Readings are summed, not averaged; for example, two instances at 20 and 15 give 35.
            GetGPUUsage += counter.NextValue()
        Next
    End Function

    Public Sub PopulateComboboxWithNICs(ByRef cboComboBox As ComboBox)
        Try
            cboComboBox.Items.Clear()
            Dim nicInstances() As String
            Dim tempPC As New PerformanceCounterCategory("Network Interface")
            ' These are the instance names GetNICTraffic expects in the NIC setting.
            nicInstances = tempPC.GetInstanceNames()
            For Each sCurPC As String In nicInstances
                cboComboBox.Items.Add(sCurPC)
            Next
        Catch ex As Exception
            MsgBox("Error retrieving NIC card list: " & ex.ToString, vbExclamation)
        End Try

    End Sub

    Public Function ConvertBytesTo(ByVal theBytes As String, ByVal conversionType As bytesConversion) As Double
        Dim returnValue As Double

        Try
            Select Case conversionType
                Case bytesConversion.convertToMBytes
                    ' Megabytes use binary 1048576 and megabits use decimal 1000000 after
                    ' multiplying by 8; for example, 1250000 bytes/s gives 1.19 MB or 10 Mbit.
                    returnValue = Math.Round(theBytes / 1048576, 2)
                Case bytesConversion.convertToMBits
                    returnValue = Math.Round((theBytes * 8) / 1000000, 2)
                Case Else
                    returnValue = theBytes
            End Select
        Catch ex As Exception
            returnValue = theBytes
        End Try

        Return returnValue

    End Function

    Public Sub GetNICTraffic()

        Try
            br.InstanceName = My.Settings.NIC
            bs.InstanceName = My.Settings.NIC

            bytesDLPrev = bytesDL
            bytesULPrev = bytesUL
            ' Any NICScale other than 0 or 1 leaves bytesUL and bytesDL unchanged.
            Select Case My.Settings.NICScale
                Case 0
                    bytesUL = ConvertBytesTo(bs.NextValue, modNICMonitor.bytesConversion.convertToMBits)
                    bytesDL = ConvertBytesTo(br.NextValue, modNICMonitor.bytesConversion.convertToMBits)
                Case 1
                    bytesUL = ConvertBytesTo(bs.NextValue, modNICMonitor.bytesConversion.convertToMBytes)
                    bytesDL = ConvertBytesTo(br.NextValue, modNICMonitor.bytesConversion.convertToMBytes)
            End Select

        Catch ex As Exception
            bytesUL = 0
            bytesDL = 0
            ' A failed read, such as a NIC name that is no longer an instance, zeroes both rates
            ' and clears the saved NIC so it must be chosen again.
            My.Settings.NIC = ""
        End Try

    End Sub

End Module
