Imports Microsoft.Win32

<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>
''' Opens frmMain as the program does (created, shown, Load and Shown run) on fresh settings, and
''' runs the window's worker as its timer does.
''' </summary>
Module Window
    ' Written as the program writes it, so that Mono's registry gives the same key.
    Public Const RunKey As String = "SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run"

    Function Open(Optional nic As String = "") As frmMain
        Reset()
        ISMon.My.Settings.NIC = nic
        Return Start()
    End Function

    ''' <summary>
    ''' Default settings, and the Run key that Windows always has and Mono's registry lacks, without
    ''' an ISMon value that "Run at startup" left there on this machine.
    ''' </summary>
    Sub Reset()
        ' Mono's Settings.Reset reloads the values saved before, so each one gets its default here.
        For Each p As Configuration.SettingsProperty In ISMon.My.Settings.Properties
            ISMon.My.Settings(p.Name) = Convert.ChangeType(p.DefaultValue, p.PropertyType, Globalization.CultureInfo.InvariantCulture)
        Next
        Using key = Registry.CurrentUser.CreateSubKey(RunKey)
            key.DeleteValue("ISMon", False)
        End Using
    End Sub

    ''' <summary>Closes the window (its settings are saved) and starts it again on the saved settings.</summary>
    Function Restart(f As frmMain) As frmMain
        ' Lets Mono recreate a handle that a property change has dropped, as its message loop would.
        Pump()
        f.Close()
        Pump()
        ISMon.My.Settings.Reload()
        Return Start()
    End Function

    ''' <summary>Disposes the windows that a test left open.</summary>
    Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Pump()
    End Sub

    ''' <summary>Starts the window on the settings as they are now, saved first as the program finds them.</summary>
    Function Start() As frmMain
        ' The first start upgrades the settings, which reloads them from the saved file.
        ISMon.My.Settings.Save()
        Dim f As New frmMain()
        f.Show()
        Pump()
        ' The tests run the worker themselves, one sample at a time.
        f.timMain.Enabled = False
        Return f
    End Function

    Sub Pump()
        For i = 1 To 10
            Try
                Application.DoEvents()
            Catch ex As ObjectDisposedException
                ' Mono's X11 driver looks up the form of a queued window manager focus event even
                ' when a test has disposed that form already.
            End Try
        Next
    End Sub

    ''' <summary>Pumps until the window manager has done what was asked, for at most two seconds.</summary>
    Sub PumpUntil(done As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(2)
        Do Until done() OrElse Date.Now > until
            Pump()
        Loop
    End Sub

    ''' <summary>What timMain_Tick does, waited for until the worker has reported.</summary>
    Sub Sample(f As frmMain, Optional times As Integer = 1)
        For i = 1 To times
            f.bgwNIC.RunWorkerAsync()
            Do While f.bgwNIC.IsBusy
                Application.DoEvents()
            Loop
            Pump()
        Next
    End Sub

    Function Graphs(f As frmMain) As IMonProgressBar()
        Return {f.progressDL1, f.progressUL1, f.progressPing, f.progressCPU, f.progressRAM}
    End Function
End Module

''' <summary>Every fixture that opens the window closes what its test left open.</summary>
Public MustInherit Class WindowFixture
    <TearDown>
    Sub CloseWindows()
        Window.CloseAll()
    End Sub
End Class
