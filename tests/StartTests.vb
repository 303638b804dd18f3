''' <summary>
''' Checks that the main form, started on a written bookmark file, shows its folders in the tree and
''' its site in the list. It also checks that a second process of the program ends at once with exit
''' code 0 while the first keeps running. The test polls for up to about 30 seconds for a pipe file
''' whose name starts with CoreFxPipe_ before it starts the second process. It gives that process 10
''' seconds to exit, then allows one more second before confirming the first is still alive. The
''' Finally block kills the first process whenever it is still running, whatever the assertions did.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainFormShowsTheLastFilesFoldersAndEntries()
        Dim p As String = WriteBml("start",
            "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
            "1" & vbTab & "D" & vbTab & "0" & vbTab & "Work" & vbTab & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0",
            "2" & vbTab & vbTab & "0" & vbTab & "Example" & vbTab & "http://example.com/" & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0")

        Dim f As Form1 = StartMainForm(p)

        Assert.Equal(New String() {"Favorites", "Favorites\Work"}, TreePaths(f))
        Assert.Contains("Example", ListTitles(f))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub SecondStartEndsAtOnceAndLeavesTheFirstRunning()
        ' Both starts get a new temporary folder of their own, where the first leaves the pipe
        ' that the second finds it by.
        Dim tmp As String = Path.Combine(WorkDir, "single")
        If Directory.Exists(tmp) Then Directory.Delete(tmp, True)
        Directory.CreateDirectory(tmp)
        Dim info As New ProcessStartInfo(Path.Combine(Application.StartupPath, "solleVo.exe")) With {.UseShellExecute = False}
        info.EnvironmentVariables("TMPDIR") = tmp

        Using first As Process = Process.Start(info)
            Try
                For t As Integer = 1 To 300
                    If Directory.GetFiles(tmp, "CoreFxPipe_*").Length > 0 Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Using second As Process = Process.Start(info)
                    Assert.True(second.WaitForExit(10000))
                    Assert.Equal(0, second.ExitCode)
                End Using
                Threading.Thread.Sleep(1000)
                Assert.False(first.HasExited)
            Finally
                If Not first.HasExited Then first.Kill()
            End Try
        End Using
    End Sub
End Class
