Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs in the copy already open when the program is started again; shows its main window,
        ''' then brings it forward.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' Process.MainWindowHandle is always zero under Mono, so the main form itself is restored
            ' (as ShowWindow SW_SHOWNORMAL did) and brought forward (as SetForegroundWindow did).
            MainForm.WindowState = FormWindowState.Normal
            MainForm.Activate()
        End Sub

    End Class
End Namespace
