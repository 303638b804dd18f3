''' <summary>
''' Checks that options chosen in the options dialog take effect on the toolbar, list menu and tray
''' menu at once, and come back after a restart together with the window bounds, column width, the
''' new-tab box and the search window's place. Options wraps a field-filling action into a handler
''' for WithDialogHandlers that then presses OK. A program file that does not exist leaves its
''' button shown but disabled. Quitting with the form's left edge off screen keeps the stored bounds
''' while other settings are still saved. A deleted setting.ini, or one with non-numeric or
''' truncated lines, falls back to the default bounds, widths and browser choice.
''' </summary>
Public Class SettingsTests

    Private ReadOnly IniPath As String = Path.Combine(Application.StartupPath, "setting.ini")

    ' A handler for the options dialog: fill sets its fields, then OK is clicked.
    Private Shared Function Options(ByVal fill As Action(Of frmSettingOption)) As Action(Of Form)
        Return Sub(dlg)
                   fill(CType(dlg, frmSettingOption))
                   CType(dlg, frmSettingOption).btnOK.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub OptionsSetInTheDialogFollowAtOnceAndSurviveARestart()
        Dim p As String = WriteBml("settings", "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
            "1" & vbTab & vbTab & "0" & vbTab & "Example" & vbTab & "http://example.com/" & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0")
        Dim exe As String = Path.Combine(WorkDir, "web.exe")
        File.WriteAllText(exe, "")
        Dim f As Form1 = StartMainForm(p)

        Assert.Equal({"オプション"}, WithDialogHandlers(AddressOf f.MnuSettingOption.PerformClick, Options(
            Sub(d)
                d.chkBoxOpenFirefox.Checked = True
                d.txtPrgFileFirefox.Text = exe
                d.chkBoxOpenChrome.Checked = True
                d.txtPrgFileChrome.Text = Path.Combine(WorkDir, "missing.exe")
                d.combStdBrowser.Text = "IETester - All"
                d.txtBookmarkFile3.Text = p
            End Sub)))
        ' The toolbar, list menu and tray menu follow at once.
        Assert.True(f.ToolBtnOpenFirefox.Available AndAlso f.LVCtxMnuOpenFirefox.Available AndAlso f.NICtxMnuGetFirefox.Available)
        Assert.True(f.ToolBtnOpenFirefox.Enabled AndAlso f.ToolBtnOpenFirefox.Image IsNot Nothing)
        Assert.True(f.ToolBtnOpenChrome.Available AndAlso Not f.ToolBtnOpenChrome.Enabled)
        Assert.Equal("settings", f.ToolBtnOpenRegBmFile3.Text)

        f.SetBounds(50, 40, 800, 600)
        f.ListView1.Columns(1).Width = 150
        f.chkBoxNewTab.Checked = True
        f.MnuSearchSearch.PerformClick()
        SearchForm.SetBounds(70, 60, 500, 280)
        SearchForm.Close()
        Assert.Empty(WithDialogs(AddressOf f.MnuFileFinish.PerformClick))

        f = RestartMainForm()
        Assert.Equal(New Drawing.Rectangle(50, 40, 800, 600), f.Bounds)
        Assert.Equal(150, f.ListView1.Columns(1).Width)
        Assert.True(f.chkBoxNewTab.Checked)
        Assert.Equal({"70", "60", "500", "280"}, {FSWin("left"), FSWin("top"), FSWin("width"), FSWin("height")})
        Assert.Equal("IETester - All", OptCombStdBrowser)
        Assert.True(f.ToolBtnOpenFirefox.Available AndAlso f.ToolBtnOpenFirefox.Enabled AndAlso f.ToolBtnOpenFirefox.Image IsNot Nothing)
        Assert.True(f.ToolBtnOpenChrome.Available AndAlso Not f.ToolBtnOpenChrome.Enabled)
        Assert.Equal("settings", f.ToolBtnOpenRegBmFile3.Text)
        Assert.Contains("Example", ListTitles(f))
        ' The dialog opened from the tray menu shows what was read back.
        Dim shown() As String = Nothing
        Assert.Equal({"オプション"}, WithDialogHandlers(AddressOf f.NICtxMnuSettingOption.PerformClick,
            Options(Sub(d) shown = {d.combStdBrowser.Text, d.txtPrgFileFirefox.Text})))
        Assert.Equal({"IETester - All", exe}, shown)

        ' Quitting with the window partly past the left edge keeps its stored place and still
        ' saves the rest.
        f.Left = -30
        f.chkBoxNewTab.Checked = False
        Assert.Empty(WithDialogs(AddressOf f.MnuFileFinish.PerformClick))
        f = RestartMainForm()
        Assert.Equal(New Drawing.Rectangle(50, 40, 800, 600), f.Bounds)
        Assert.False(f.chkBoxNewTab.Checked)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub MissingOrPartlyWrittenSettingsFallBackToTheDefaults()
        File.Delete(IniPath)
        Dim f As Form1 = RestartMainForm()
        Assert.Equal(New Drawing.Rectangle(20, 10, 750, 650), f.Bounds)
        Assert.Equal("IE", OptCombStdBrowser)
        Assert.Equal(DefPrgFileIE, OptPrgFile("IE"))
        Assert.False(f.ToolBtnOpenIE.Available)

        File.WriteAllText(IniPath, "[LOCATION]" & vbCrLf & "LEFT=120" & vbCrLf & "WIDTH=abc" & vbCrLf & "[OPTION]" & vbCrLf & "COIE=1" & vbCrLf & "CBSB=x" & vbCrLf & "PFI")
        f = RestartMainForm()
        Assert.Equal(New Drawing.Rectangle(120, 10, 750, 650), f.Bounds)
        Assert.Equal(190, f.ListView1.Columns(0).Width)
        Assert.Equal("IE", OptCombStdBrowser)
        Assert.True(f.ToolBtnOpenIE.Available AndAlso Not f.ToolBtnOpenIE.Enabled)
        CloseMainForm()
    End Sub
End Class
