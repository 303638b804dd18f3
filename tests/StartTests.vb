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
End Class
