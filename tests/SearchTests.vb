Imports System.Reflection

''' <summary>
''' The search window: searching, a click or double-click on a hit, its list menu, and its place
''' kept through the settings.
''' </summary>
Public Class SearchTests

    ''' <summary>
    ''' Left as a relative path; the DoubleClick and ListMenu tests combine it with a file name and
    ''' put it into OptPrgFile directly, without going through the options dialog.
    ''' </summary>
    Private Shared ReadOnly Browsers As String = Path.Combine(Application.StartupPath, "..", "browsers")

    ' Favorites > Work > Tools; Example in Favorites, Wiki Search in Work, ALPHA Page and other in Tools.
    Private Shared Function StartOnSet() As Form1
        ' Builds one record line: the six given columns, then four "0" columns, all joined by
        ' tabs. The root record is written out by hand because its shape differs, with "0#0" in
        ' the fifth column and fewer columns.
        Dim r = Function(n, kind, parent, title, url, comment) String.Join(vbTab, {n, kind, parent, title, url, comment, "0", "0", "0", "0"})
        Return StartMainForm(WriteBml("search",
            "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
            r("1", "D", "0", "Work", "", ""),
            r("2", "D", "1", "Tools", "", "Search engines"),
            r("3", "", "0", "Example", "http://example.com/", "plain"),
            r("4", "", "1", "Wiki Search", "http://wiki.example.org/search", "find"),
            r("5", "", "2", "ALPHA Page", "http://alpha.example.net/", "Search here"),
            r("6", "", "2", "other", "http://search.example.com/", "")))
    End Function

    ' Opens the search window as the menu does and searches; returns the hits as "title|URL column".
    Private Shared Function Search(ByVal word As String, ByVal field As String, ByVal withCase As Boolean) As List(Of String)
        ' The window is reopened through the main menu only when it was never opened, has been
        ' disposed or is hidden. Otherwise the same window is reused, so several searches in one
        ' test keep its state. The menu click must bring up no dialog.
        If SearchForm.IsDisposed OrElse Not SearchForm.Visible Then
            Assert.Empty(WithDialogs(AddressOf solleVo.My.MyProject.Forms.Form1.MnuSearchSearch.PerformClick))
        End If
        SearchForm.txtSchWord.Text = word
        SearchForm.combSchItem.Text = field
        SearchForm.chkBoxUpperLower.Checked = withCase
        SearchForm.btnSearch.PerformClick()
        ' Each hit reads as "text|second column". For a folder hit the second column holds the
        ' folder label instead of an address, as the expected "Tools|フォルダ" shows.
        Return SearchForm.lvSearchResult.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToList()
    End Function

    ' Selects the hit and raises the list's Click or DoubleClick as the mouse does.
    Private Shared Sub Hit(ByVal title As String, ByVal evt As String)
        Dim lv As ListView = SearchForm.lvSearchResult
        For Each i As ListViewItem In lv.Items
            ' Every other item is deselected, so only hits with this exact title end up selected.
            ' If no title matches, nothing is selected.
            i.Selected = (i.Text = title)
        Next
        ' Calls the ListView's protected OnClick or OnDoubleClick through reflection on its
        ' runtime type, so the window's handlers run as they would for a real mouse action.
        lv.GetType().GetMethod(evt, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, {EventArgs.Empty})
    End Sub

    ' Waits for the n-th line of the desktop's launch.log and returns it.
    Private Shared Function Launch(ByVal desktop As String, ByVal n As Integer) As String
        Dim lines() As String = WaitLines(desktop, "launch.log", n)
        ' When WaitLines times out with fewer than n lines, a readable placeholder is returned
        ' instead of indexing past the end. The assertion then fails with a message rather than an
        ' exception.
        Return If(lines.Length >= n, lines(n - 1), "(nothing started)")
    End Function

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XGetWindowAttributes Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal attrs() As Byte) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal d As IntPtr) As Integer

    ' True when the X server draws the form: map_state (offset 92 of XWindowAttributes) is IsViewable.
    Private Shared Function Drawn(ByVal f As Form) As Boolean
        ' A null name opens the display that Xlib takes from the DISPLAY variable. The 256-byte
        ' buffer is large enough to hold the attributes structure. The call's result is ignored:
        ' if it fails, the buffer stays zeroed and Drawn returns False.
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim a(255) As Byte
        XGetWindowAttributes(d, f.Handle, a)
        XCloseDisplay(d)
        Return BitConverter.ToInt32(a, 92) = 2
    End Function

    Private Shared Sub Finish()
        ' The search window is disposed first, so the next test's Search sees IsDisposed and opens
        ' a new window through the menu.
        SearchForm.Dispose()
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub SearchFindsHitsInEachFieldWithAndWithoutCase()
        StartOnSet()

        ' "search" across all fields, ignoring case: Tools matches through its comment, Wiki
        ' Search through its title and address, ALPHA Page through its comment, and other through
        ' its address. Example has none of these, so it is not a hit.
        Assert.Equal({"Tools|フォルダ", "Wiki Search|http://wiki.example.org/search", "ALPHA Page|http://alpha.example.net/", "other|http://search.example.com/"},
                     Search("search", "全項目", False))
        ' Visible alone only reflects the form's own flag; Drawn asks the X server whether the
        ' window is actually viewable.
        Assert.True(SearchForm.Visible AndAlso Drawn(SearchForm))
        Assert.Equal({"Wiki Search|http://wiki.example.org/search"}, Search("search", "タイトル", False))
        Assert.Equal({"Wiki Search|http://wiki.example.org/search", "other|http://search.example.com/"}, Search("SEARCH", "URL", False))
        Assert.Equal({"Tools|フォルダ", "ALPHA Page|http://alpha.example.net/"}, Search("search", "コメント", False))
        ' With case on, "Search" drops other, whose address has only lowercase "search". The three
        ' hits whose title or comment has a capital S remain.
        Assert.Equal({"Tools|フォルダ", "Wiki Search|http://wiki.example.org/search", "ALPHA Page|http://alpha.example.net/"}, Search("Search", "全項目", True))
        Finish()
    End Sub

    <Fact>
    Public Sub ClickShowsTheHitInTheMainWindowAndDoubleClickOpensAFolder()
        Dim f As Form1 = StartOnSet()
        Search("search", "全項目", False)

        ' A click on a site hit selects its folder in the tree and the site itself in the list.
        Hit("ALPHA Page", "OnClick")
        Assert.Equal("Favorites\Work\Tools", f.TreeView1.SelectedNode.FullPath)
        Assert.Equal({"ALPHA Page"}, f.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))

        Hit("Wiki Search", "OnClick")
        Assert.Equal("Favorites\Work", f.TreeView1.SelectedNode.FullPath)
        ' A double-click on a folder hit moves the tree into that folder.
        Hit("Tools", "OnDoubleClick")
        Assert.Equal("Favorites\Work\Tools", f.TreeView1.SelectedNode.FullPath)
        Finish()
    End Sub

    <Fact>
    Public Sub DoubleClickOpensASiteInTheDefaultBrowser()
        ' NewDesktop sets WIN32_DESKTOP before anything starts, so the programs started here write
        ' their launch.log into this test's own folder.
        Dim desktop As String = NewDesktop()
        StartOnSet()
        OptPrgFile("Hide") = Path.Combine(Browsers, "Hidemaru.exe")
        OptPrgFile("IETest") = Path.Combine(Browsers, "IETester.exe")
        OptPrgFile("Any1") = Path.Combine(Browsers, "firefox.exe")
        OptPrgFile("Any2") = Path.Combine(Browsers, "chrome.exe")
        Search("wiki", "タイトル", False)
        Const U As String = "http://wiki.example.org/search"
        ' Each row holds the default-browser label, the program file name expected in the log, and
        ' the expected arguments. The n-th double-click must produce log line n.
        Dim cases(,) As String = {
            {"Hidemaru", "Hidemaru.exe", "/wb " & U},
            {"IETester - Default", "IETester.exe", "-ie " & U},
            {"IETester - All", "IETester.exe", "-all " & U},
            {"IETester - IE8 IE7 IE6", "IETester.exe", "-ie8 " & U & " -ie7 " & U & " -ie6 " & U},
            {"IETester - IE8 IE7", "IETester.exe", "-ie8 " & U & " -ie7 " & U},
            {"IETester - IE8", "IETester.exe", "-ie8 " & U},
            {"IETester - IE7", "IETester.exe", "-ie7 " & U},
            {"IETester - IE6", "IETester.exe", "-ie6 " & U},
            {"IETester - IE55", "IETester.exe", "-ie55 " & U},
            {"任意のブラウザ1", "firefox.exe", U},
            {"任意のブラウザ2", "chrome.exe", U}}

        For n As Integer = 0 To cases.GetLength(0) - 1
            ' Switching the default-browser option between double-clicks changes which program
            ' starts, with no restart in between.
            OptCombStdBrowser = cases(n, 0)
            Hit("Wiki Search", "OnDoubleClick")
            ' The case label is put on both sides, so a failing case names itself in the assertion
            ' message.
            Assert.Equal(cases(n, 0) & ": " & cases(n, 1) & vbTab & cases(n, 2), cases(n, 0) & ": " & Launch(desktop, n + 1))
        Next
        Finish()
    End Sub

    <Fact>
    Public Sub ListMenuOpensTheHitInTheChosenBrowserUnderItsName()
        Dim desktop As String = NewDesktop()
        StartOnSet()
        OptPrgFile("Any1") = Path.Combine(Browsers, "opera.exe")
        OptPrgFile("IETest") = Path.Combine(Browsers, "IETester.exe")
        ' "1" turns on the list menu item for that program.
        OptChkBoxOpen("Any1") = "1"
        OptChkBoxOpen("IETest876") = "1"

        ' Each opening is a new window: the Any label must reach it every time.
        Search("wiki", "全項目", False)
        ' The item's label is the program file name without its extension, followed by the fixed
        ' suffix.
        Assert.Equal("opera で開く", SearchForm.LVCtxMnuOpenAny1.Text)
        ' Cancel closes the window, so the next Search goes through the menu again and the label
        ' is set on a fresh window.
        SearchForm.btnCancel.PerformClick()
        Search("wiki", "全項目", False)
        Assert.Equal("opera で開く", SearchForm.LVCtxMnuOpenAny1.Text)

        ' The menu opens the hit that the click (right or left) selected in the main window.
        Hit("Wiki Search", "OnClick")
        ' The menu items are clicked directly, without showing the context menu; they act on the
        ' hit the left click selected.
        SearchForm.LVCtxMnuOpenAny1.PerformClick()
        Assert.Equal("opera.exe" & vbTab & "http://wiki.example.org/search", Launch(desktop, 1))
        SearchForm.LVCtxMnuOpenIETest876.PerformClick()
        ' The combined item repeats the address once for each of its three switches.
        Assert.Equal("IETester.exe" & vbTab & "-ie8 http://wiki.example.org/search -ie7 http://wiki.example.org/search -ie6 http://wiki.example.org/search", Launch(desktop, 2))
        Finish()
    End Sub

    <Fact>
    Public Sub WindowKeepsItsPlaceAndColumnWidthsThroughTheSettings()
        StartOnSet()
        Search("wiki", "全項目", False)
        SearchForm.SetBounds(40, 500, 640, 320)
        SearchForm.lvSearchResult.Columns(0).Width = 250
        ' Column 1 is left alone, so after the restart it is expected at its width of 190.
        SearchForm.lvSearchResult.Columns(2).Width = 120
        ' Quit with the window still open (not saving the bookmarks, should an earlier test have
        ' changed them), then start again on the written settings.
        WithDialogs(AddressOf solleVo.My.MyProject.Forms.Form1.Close, "いいえ")

        ' RestartMainForm reads the setting.ini that was written when the form was closed above.
        RestartMainForm()
        Search("wiki", "全項目", False)
        Assert.Equal(New System.Drawing.Rectangle(40, 500, 640, 320), SearchForm.Bounds)
        Assert.Equal({250, 190, 120}, SearchForm.lvSearchResult.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Width))
        Finish()
    End Sub
End Class
