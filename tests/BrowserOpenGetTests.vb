Imports System.Reflection
Imports System.Threading

''' <summary>
''' Open and Get for IE, Firefox, Chrome, Safari, Opera and Sleipnir, on the browser stand-ins
''' (build/browsers) and the user32 stand-in's desktop folder.
''' </summary>
Public Class BrowserOpenGetTests

    Private Const Url As String = "http://example.com/"
    ''' <summary>
    ''' The item string expected in dde.log for a WWW_OpenURL of Url: the quoted address followed by
    ''' the remaining fields as the program sends them.
    ''' </summary>
    Private Const OpenUrlItem As String = """" & Url & """,,0xFFFFFFFF,0x0,,,"
    Private desktop As String

    ' A fresh desktop, the main form on a file with the root, a folder "Work" and the site
    ' "Example" (number 2, selected in the list), and the browser's program file set as in Options.
    Private Function Start(ByVal key As String, ByVal exe As String) As Form1
        desktop = NewDesktop()
        Dim f As Form1 = StartMainForm(WriteBml("browserOpenGet",
            "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
            "1" & vbTab & "D" & vbTab & "0" & vbTab & "Work" & vbTab & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0",
            "2" & vbTab & vbTab & "0" & vbTab & "Example" & vbTab & Url & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0"))
        ' Points the browser setting at the exe of the same name in the browsers folder beside the
        ' application's own folder.
        OptPrgFile(key) = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "browsers", exe))
        SetToolBtnIcon()
        ' New tab starts off, so the first Open starts the browser; each test turns it on later.
        f.chkBoxNewTab.Checked = False
        ' Open and double-click act on the entry selected in the list, here Example.
        f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Example").Selected = True
        Return f
    End Function

    ' The lines of a log in the desktop folder, once it has at least n (the stand-ins run apart).
    Private Function Log(ByVal name As String, Optional ByVal n As Integer = 0) As String()
        Return WaitLines(desktop, name, n)
    End Function

    ' The top-level windows on the desktop, oldest (lowest handle) first.
    Private Function Windows() As String()
        ' Window files are named by their decimal handle; the line parent=0 marks a top-level
        ' window, so child controls holding an address are left out.
        Return Directory.GetFiles(desktop).Where(Function(p) Path.GetFileName(p).All(AddressOf Char.IsDigit) AndAlso
            File.ReadAllText(p).Contains("parent=0" & vbLf)).OrderBy(Function(p) CLng(Path.GetFileName(p))).ToArray()
    End Function

    ' Waits until the launched stand-ins have left n windows.
    Private Sub WaitWindows(ByVal n As Integer)
        ' Up to 300 tries 100 ms apart, about 30 seconds; on timeout it returns quietly and the
        ' assertions after it fail.
        For i As Integer = 1 To 300
            If Windows().Length >= n Then Exit Sub
            Thread.Sleep(100)
        Next
    End Sub

    ' Gives the first browser window a page title, so that Get's title and address differ, and
    ' if given, another address.
    Private Sub Retitle(ByVal title As String, Optional ByVal address As String = Nothing)
        Dim p As String = Windows()(0)
        ' Only the title line and, with an address, the text line change; the other lines are kept
        ' as read.
        File.WriteAllLines(p, File.ReadAllLines(p).Select(Function(l) If(l.StartsWith("title="), "title=" & title,
            If(address IsNot Nothing AndAlso l.StartsWith("text="), "text=" & address, l))))
    End Sub

    ' The visit count of "Example"; its visit time is set too.
    Private Function Visits() As Integer
        Dim bml As BookmarkList = CType(BMLs(2), BookmarkList)
        Assert.NotEqual(0, bml.VisitTime)
        Return bml.VisitCount
    End Function

    ' Runs Get, answering frmGetSite with OK (after choosing the folder, if given), and returns
    ' the site it added.
    Private Function GetSite(ByVal item As ToolStripItem, Optional ByVal folder As String = Nothing) As BookmarkList
        ' Get must add exactly one entry, under the next number, which the last lines check and
        ' return.
        Dim before As Integer = BMLsMaxNumber
        Assert.StartsWith("サイト取得|", Assert.Single(WithDialogHandlers(AddressOf item.PerformClick,
            Sub(dlg)
                Dim getSiteForm As frmGetSite = TryCast(dlg, frmGetSite)
                ' Any other dialog is closed at once rather than left waiting for an answer.
                If getSiteForm Is Nothing Then dlg.Close() : Return
                ' The folder is picked by title; frmGetSite hands the chosen folder back when it
                ' closes with OK.
                If folder IsNot Nothing Then getSiteForm.cmbFolder.SelectedItem = folder
                getSiteForm.btnOK.PerformClick()
            End Sub)))
        Assert.Equal(before + 1, BMLsMaxNumber)
        Return CType(BMLs(BMLsMaxNumber), BookmarkList)
    End Function

    Private Shared Sub DoubleClick(ByVal lv As ListView)
        ' OnDoubleClick is protected, so reflection raises DoubleClick as a user's double-click
        ' would; it opens the selected entry with the browser in OptCombStdBrowser.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lv, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub IEStartsWithTheAddressThenSendsItByDdeAfterCtrlTForANewTabAndGetsThePage()
        Dim f As Form1 = Start("IE", "iexplore.exe")

        ' No window yet, so Open starts iexplore.exe with the address as its argument.
        f.ToolBtnOpenIE.PerformClick()
        Assert.Equal(New String() {"iexplore.exe" & vbTab & Url}, Log("launch.log", 1))
        WaitWindows(1)
        ' With a window present, the context-menu Open sends the address over DDE instead of
        ' starting another process.
        f.LVCtxMnuOpenIE.PerformClick()
        f.chkBoxNewTab.Checked = True
        ' With New tab on, Open sends Ctrl+T and then the DDE request.
        f.ToolBtnOpenIE.PerformClick()
        Assert.Equal(Enumerable.Repeat("IEXPLORE" & vbTab & "WWW_OpenURL" & vbTab & OpenUrlItem, 2), Log("dde.log"))
        ' 17 and 84 are VK_CONTROL (&H11) and VK_T (&H54) in decimal, 0 a press and 2
        ' KEYEVENTF_KEYUP, so this is Ctrl+T pressed and released in reverse.
        Assert.Equal(New String() {"17" & vbTab & "0", "84" & vbTab & "0", "84" & vbTab & "2", "17" & vbTab & "2"}, Log("keys.log"))
        Assert.Single(Log("launch.log"))
        Assert.Equal(3, Visits())

        ' The address comes over DDE in Shift_JIS; its Japanese part is escaped as UTF-8.
        Retitle("Example Domain - Windows Internet Explorer", "http://ie.example/日本")
        Dim site As BookmarkList = GetSite(f.ToolBtnGetIE)
        Assert.Equal(New String() {"Example Domain", "http://ie.example/%E6%97%A5%E6%9C%AC", "0"}, {site.Title, site.URL, site.Parent.ToString()})
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub FirefoxStartsWithTheAddressThenSendsItByDdeOrAsANewTabAndGetsThePage()
        Dim f As Form1 = Start("Firefox", "firefox.exe")
        ' Double-click opens with the standard browser, so it is set to this one.
        OptCombStdBrowser = "Firefox"

        DoubleClick(f.ListView1)
        Assert.Equal(New String() {"firefox.exe" & vbTab & Url}, Log("launch.log", 1))
        WaitWindows(1)
        f.LVCtxMnuOpenFirefox.PerformClick()
        Assert.Equal(New String() {"Firefox" & vbTab & "WWW_OpenURL" & vbTab & OpenUrlItem}, Log("dde.log"))
        f.chkBoxNewTab.Checked = True
        f.ToolBtnOpenFirefox.PerformClick()
        ' New tab is a second start of the program with -new-tab before the address, not DDE.
        Assert.Equal("firefox.exe" & vbTab & "-new-tab " & Url, Log("launch.log", 2)(1))
        Assert.Equal(3, Visits())

        ' Each start leaves its own window, so two are awaited before Get.
        WaitWindows(2)
        ' Only the lowest-handle window gets the page title; Get drops its " - Mozilla Firefox"
        ' ending.
        Retitle("Example Domain - Mozilla Firefox")
        Dim site As BookmarkList = GetSite(f.NICtxMnuGetFirefox)
        Assert.Equal(New String() {"Example Domain", Url}, {site.Title, site.URL})
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub ChromeAlwaysStartsWithTheAddressAndGetsTheAddressBar()
        Dim f As Form1 = Start("Chrome", "chrome.exe")

        f.ToolBtnOpenChrome.PerformClick()
        Log("launch.log", 1)
        WaitWindows(1)
        f.LVCtxMnuOpenChrome.PerformClick()
        f.chkBoxNewTab.Checked = True
        f.ToolBtnOpenChrome.PerformClick()
        ' All three opens, context menu and New tab included, start chrome.exe with just the
        ' address.
        Assert.Equal(Enumerable.Repeat("chrome.exe" & vbTab & Url, 3), Log("launch.log", 3))
        Assert.Equal(3, Visits())

        WaitWindows(3)
        ' Retitle does not touch the child control's text, which is where the address Get returns
        ' comes from; the title loses " - Google Chrome".
        Retitle("Example Domain - Google Chrome")
        Dim site As BookmarkList = GetSite(f.ToolBtnGetChrome)
        Assert.Equal(New String() {"Example Domain", Url}, {site.Title, site.URL})
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub SafariAlwaysStartsWithTheAddressAndGetsTheTitleWithoutAddress()
        ' The launch log records the exe name with this capital S.
        Dim f As Form1 = Start("Safari", "Safari.exe")
        OptCombStdBrowser = "Safari"

        f.ToolBtnOpenSafari.PerformClick()
        Log("launch.log", 1)
        WaitWindows(1)
        f.LVCtxMnuOpenSafari.PerformClick()
        f.chkBoxNewTab.Checked = True
        ' Double-click with New tab on still starts the program once more.
        DoubleClick(f.ListView1)
        Assert.Equal(Enumerable.Repeat("Safari.exe" & vbTab & Url, 3), Log("launch.log", 3))
        Assert.Equal(3, Visits())

        WaitWindows(3)
        Retitle("Example Domain")
        Dim site As BookmarkList = GetSite(f.NICtxMnuGetSafari)
        ' Get sends Ctrl+L: 76 is VK_L (&H4C) in decimal, pressed after Ctrl and released before
        ' it.
        Assert.Equal(New String() {"17" & vbTab & "0", "76" & vbTab & "0", "76" & vbTab & "2", "17" & vbTab & "2"}, Log("keys.log"))
        ' The title is taken whole, as the window title has no ending to drop, and no address is
        ' returned.
        Assert.Equal(New String() {"Example Domain", ""}, {site.Title, site.URL})
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub OperaStartsWithTheAddressThenSendsItByDdeAndGetsThePageIntoTheChosenFolder()
        Dim f As Form1 = Start("Opera", "opera.exe")

        f.ToolBtnOpenOpera.PerformClick()
        Log("launch.log", 1)
        WaitWindows(1)
        f.LVCtxMnuOpenOpera.PerformClick()
        Assert.Equal(New String() {"Opera" & vbTab & "WWW_OpenURL" & vbTab & OpenUrlItem}, Log("dde.log"))
        f.chkBoxNewTab.Checked = True
        f.ToolBtnOpenOpera.PerformClick()
        ' New tab here starts opera.exe again with only the address, without -new-tab.
        Assert.Equal(Enumerable.Repeat("opera.exe" & vbTab & Url, 2), Log("launch.log", 2))
        Assert.Equal(3, Visits())

        WaitWindows(2)
        Retitle("Example Domain - Opera")
        ' Work is chosen in frmGetSite, so the site's parent becomes 1.
        Dim site As BookmarkList = GetSite(f.ToolBtnGetOpera, "Work")
        Assert.Equal(New String() {"Example Domain", Url, "1"}, {site.Title, site.URL, site.Parent.ToString()})
        ' It goes after the chosen folder, not after the entry selected in the list.
        Assert.Equal(2, BMLOrder.IndexOf(site.Number))
        ' Only the new site is listed, as Work held nothing before it.
        Assert.Equal(New String() {site.Title}, ListTitles(f))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub Sleipnir3AlwaysStartsWithTheAddressAndGetsTheAddressBar()
        Dim f As Form1 = Start("Sleipnir", "Sleipnir.exe")

        f.ToolBtnOpenSleipnir.PerformClick()
        Log("launch.log", 1)
        WaitWindows(1)
        f.LVCtxMnuOpenSleipnir.PerformClick()
        f.chkBoxNewTab.Checked = True
        f.ToolBtnOpenSleipnir.PerformClick()
        Assert.Equal(Enumerable.Repeat("Sleipnir.exe" & vbTab & Url, 3), Log("launch.log", 3))
        Assert.Equal(3, Visits())

        WaitWindows(3)
        ' The title has the form "Sleipnir - [page]"; Get keeps the part inside the brackets and
        ' takes the address from the Edit child.
        Retitle("Sleipnir - [Example Domain]")
        Dim site As BookmarkList = GetSite(f.NICtxMnuGetSleipnir)
        Assert.Equal(New String() {"Example Domain", Url}, {site.Title, site.URL})
        CloseMainForm()
    End Sub

    ' With no browser window, Get says so and adds nothing.
    <Theory>
    <InlineData("IE", "iexplore.exe", "ToolBtnGetIE")>
    <InlineData("Firefox", "firefox.exe", "ToolBtnGetFirefox")>
    <InlineData("Chrome", "chrome.exe", "ToolBtnGetChrome")>
    <InlineData("Safari", "Safari.exe", "ToolBtnGetSafari")>
    <InlineData("Opera", "opera.exe", "ToolBtnGetOpera")>
    <InlineData("Sleipnir", "Sleipnir.exe", "ToolBtnGetSleipnir")>
    Public Sub GetWithNoBrowserWindowReportsItAndAddsNothing(ByVal key As String, ByVal exe As String, ByVal button As String)
        ' Start's fresh desktop has no window files, so Get finds no browser window.
        Dim f As Form1 = Start(key, exe)
        Dim before As Integer = BMLs.Count
        Dim item As ToolStripItem = f.ToolStrip2.Items(button)

        ' The one message is answered OK, and the number of entries stays the same.
        Assert.Equal(New String() {"メッセージ|取得できませんでした "}, WithDialogs(AddressOf item.PerformClick, "OK"))
        Assert.Equal(before, BMLs.Count)
        CloseMainForm()
    End Sub

End Class
