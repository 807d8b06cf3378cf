Imports Microsoft.Win32

<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>
''' Opens frmMain as the program does (created, shown, Load and Shown run) on fresh settings, and
''' runs the window's worker as its timer does.
''' </summary>
Module Window
    Public Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Function Open(Optional nic As String = "") As frmMain
        ISMon.My.Settings.Reset()
        ISMon.My.Settings.NIC = nic
        ' Windows always has this key; Mono's registry starts without it.
        Registry.CurrentUser.CreateSubKey(RunKey).Dispose()
        Return Start()
    End Function

    ''' <summary>Closes the window (its settings are saved) and starts it again on the saved settings.</summary>
    Function Restart(f As frmMain) As frmMain
        ' Lets Mono recreate a handle that a property change has dropped, as its message loop would.
        Pump()
        f.Close()
        Pump()
        ISMon.My.Settings.Reload()
        Return Start()
    End Function

    Private Function Start() As frmMain
        Dim f As New frmMain()
        f.Show()
        Pump()
        ' The tests run the worker themselves, one sample at a time.
        f.timMain.Enabled = False
        Return f
    End Function

    Sub Pump()
        For i = 1 To 10
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>What timMain_Tick does, waited for until the worker has reported.</summary>
    Sub Sample(f As frmMain)
        f.bgwNIC.RunWorkerAsync()
        Do While f.bgwNIC.IsBusy
            Application.DoEvents()
        Loop
        Pump()
    End Sub
End Module
