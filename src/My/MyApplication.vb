Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs in the copy already open when the program is started again; shows its main window,
        ''' then brings it forward.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Dim proc As Process = Process.GetCurrentProcess()
            Global.solleVo.ClsAPI.ShowWindow(proc.MainWindowHandle, 1)
            Global.solleVo.ClsAPI.SetForegroundWindow(proc.MainWindowHandle)
        End Sub

    End Class
End Namespace
