Imports System.Reflection
Imports System.Threading

''' <summary>
''' Open and Get for Lunascape, SeaMonkey, Netscape 9/7/4, Hidemaru, IETester and the two "any
''' program" slots, run on the user32 and browser stand-ins in a desktop folder of each test's
''' own.
''' </summary>
Public Class OtherBrowserOpenGetTests
    Implements IDisposable

    Private ReadOnly Desk As String = NewDesktop()
    Private Const A As String = "http://a.example/", B As String = "http://b.example/"

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
        Directory.Delete(Desk, True)
    End Sub

    ' Starts Form1 as StartMainForm does, with the [OPTION] lines given ("PFLU=Luna.exe": program
    ' files name a stand-in in build/browsers) in setting.ini, on a file with the root "Favorites"
    ' (0), the folder "Work" (1) and the sites A (2) and B (3).
    Private Function Start(ByVal ParamArray options() As String) As Form1
        Dim bml As String = WriteBml("browserB",
            "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
            "1" & vbTab & "D" & vbTab & "0" & vbTab & "Work" & vbTab & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0",
            "2" & vbTab & vbTab & "0" & vbTab & "A" & vbTab & A & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0",
            "3" & vbTab & vbTab & "0" & vbTab & "B" & vbTab & B & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0")
        Dim browsers As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "browsers")) & "/"
        Return StartMainForm(bml, options.Select(Function(o) If(o.StartsWith("PF"), o.Replace("=", "=" & browsers), o)).ToArray())
    End Function

    ' Selects entry num in the list, then runs Form1's menu item or button; a list menu item is
    ' reached by a right-click on the entry. Returns the dialogs seen, answered in turn.
    Private Shared Function Click(ByVal f As Form1, ByVal num As Integer, ByVal item As String, ByVal ParamArray answers() As String) As List(Of String)
        Dim menu As ToolStripItem = CType(GetType(Form1).GetProperty(item, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ToolStripItem)
        For Each i As ListViewItem In f.ListView1.Items
            i.Selected = (i.SubItems(3).Text = CStr(num))
        Next
        If menu.Owner Is f.LVContextMenu Then
            Dim r As Drawing.Rectangle = f.ListView1.SelectedItems(0).Bounds
            Raise(f.ListView1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, r.X + 2, r.Y + 2, 0))
            f.LVContextMenu.Show(f.ListView1, r.Location)
        End If
        Return WithDialogs(AddressOf menu.PerformClick, answers)
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal handler As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ' Double-clicks entry num in the list (the default browser opens it).
    Private Shared Sub DoubleClick(ByVal f As Form1, ByVal num As Integer)
        For Each i As ListViewItem In f.ListView1.Items
            i.Selected = (i.SubItems(3).Text = CStr(num))
        Next
        Assert.Empty(WithDialogs(Sub() Raise(f.ListView1, "OnDoubleClick", EventArgs.Empty)))
    End Sub

    Private Function Log(ByVal name As String, ByVal count As Integer) As String()
        Return WaitLines(Desk, name, count)
    End Function

    ' Waits for a started browser stand-in's window.
    Private Sub WaitWindow()
        For t As Integer = 1 To 300
            If Directory.GetFiles(Desk).Any(Function(p) Path.GetFileName(p).All(AddressOf Char.IsDigit)) Then Return
            Thread.Sleep(50)
        Next
        Assert.Fail("no browser window")
    End Sub

    ' The visit count of entry num, checking that a counted visit has its time.
    Private Shared Function Visits(ByVal num As Integer) As Integer
        Dim bml As BookmarkList = CType(BMLs(num), BookmarkList)
        Assert.Equal(bml.VisitCount > 0, bml.VisitTime > 0)
        Return bml.VisitCount
    End Function

    ' The browsers with a window: Open with no window starts the browser with the address, with
    ' one hands the address over by DDE, with new tab sends Ctrl+T before it (keys) or starts the
    ' browser again; Get adds the window's page to the selected folder.
    <Theory>
    <InlineData("Luna", "LU", "7", "Luna.exe", "Lunascape", False)>
    <InlineData("SM", "SM", "8", "seamonkey.exe", "SeaMonkey", True)>
    <InlineData("NS9", "N9", "9", "navigator.exe", "Navigator", True)>
    <InlineData("NS7", "N7", "10", "netscp.exe", "Netscape6", True)>
    <InlineData("NS4", "N4", "11", "netscape.exe", "NETSCAPE", False)>
    Public Sub OpenAndGetWithWindow(ByVal key As String, ByVal ini As String, ByVal std As String, ByVal exe As String, ByVal dde As String, ByVal newTabKeys As Boolean)
        Dim f As Form1 = Start("CO" & ini & "=1", "PF" & ini & "=" & exe, "CBSB=" & std)
        Dim openURL As String = dde & vbTab & "WWW_OpenURL" & vbTab & """" & B & """,,0xFFFFFFFF,0x0,,,"
        Dim activate As String = dde & vbTab & "WWW_Activate" & vbTab & "0xFFFFFFFF"

        Assert.Empty(Click(f, 2, "ToolBtnOpen" & key))
        Assert.Equal({exe & vbTab & A}, Log("launch.log", 1))
        Assert.Equal(1, Visits(2))
        WaitWindow()

        Assert.Empty(Click(f, 3, "LVCtxMnuOpen" & key))
        Dim byDDE() As String = If(key = "NS4", {activate, openURL}, {openURL})
        Assert.Equal(byDDE, Log("dde.log", byDDE.Length))
        Assert.Equal(1, Visits(3))

        f.chkBoxNewTab.Checked = True
        DoubleClick(f, 3)
        If newTabKeys Then
            Assert.Equal({"17" & vbTab & "0", "84" & vbTab & "0", "84" & vbTab & "2", "17" & vbTab & "2"}, Log("keys.log", 4))
            Assert.Equal({openURL, openURL}, Log("dde.log", 2))
        Else
            Assert.Equal({exe & vbTab & A, exe & vbTab & B}, Log("launch.log", 2))
        End If
        Assert.Equal(2, Visits(3))

        Dim dialogs As List(Of String) = Click(f, 2, If(key = "SM" OrElse key = "NS4", "NICtxMnuGet", "ToolBtnGet") & key, "OK")
        Assert.Equal({"サイト取得"}, dialogs.Select(Function(d) d.Split("|"c)(0)))
        Assert.Equal(dde & vbTab & "WWW_GetWindowInfo" & vbTab & "0xFFFFFFFF", Log("dde.log", 0).Last())
        Dim added As BookmarkList = CType(BMLs(4), BookmarkList)
        Assert.Equal({B, B, "0"}, {added.Title, added.URL, CStr(added.Parent)})
        Assert.Contains(B, ListTitles(f))
    End Sub

    ' The command-line browsers and the two "any program" slots: a menu item opens A, a
    ' double-click with that default browser opens B, each with its switches.
    <Theory>
    <InlineData("ToolBtnOpenHide", "12", "Hidemaru.exe" & vbTab & "/wb {0}")>
    <InlineData("ToolBtnOpenIETestDef", "13", "IETester.exe" & vbTab & "-ie {0}")>
    <InlineData("LVCtxMnuOpenIETestAll", "14", "IETester.exe" & vbTab & "-all {0}")>
    <InlineData("ToolBtnOpenIETest876", "15", "IETester.exe" & vbTab & "-ie8 {0} -ie7 {0} -ie6 {0}")>
    <InlineData("LVCtxMnuOpenIETest87", "16", "IETester.exe" & vbTab & "-ie8 {0} -ie7 {0}")>
    <InlineData("ToolBtnOpenIETest8", "17", "IETester.exe" & vbTab & "-ie8 {0}")>
    <InlineData("LVCtxMnuOpenIETest7", "18", "IETester.exe" & vbTab & "-ie7 {0}")>
    <InlineData("ToolBtnOpenIETest6", "19", "IETester.exe" & vbTab & "-ie6 {0}")>
    <InlineData("LVCtxMnuOpenIETest55", "20", "IETester.exe" & vbTab & "-ie55 {0}")>
    <InlineData("ToolBtnOpenAny1", "21", "navigator.exe" & vbTab & "{0}")>
    <InlineData("LVCtxMnuOpenAny2", "22", "netscp.exe" & vbTab & "{0}")>
    Public Sub OpenByCommandLine(ByVal item As String, ByVal std As String, ByVal line As String)
        Dim f As Form1 = Start("COHI=1", "COIETD=1", "COIETA=1", "COIET876=1", "COIET87=1", "COIET8=1", "COIET7=1", "COIET6=1", "COIET55=1", "COAN1=1", "COAN2=1",
                               "PFHI=Hidemaru.exe", "PFIET=IETester.exe", "PFAN1=navigator.exe", "PFAN2=netscp.exe", "CBSB=" & std)
        Assert.Empty(Click(f, 2, item))
        Assert.Equal({String.Format(line, A)}, Log("launch.log", 1))
        DoubleClick(f, 3)
        Assert.Equal({String.Format(line, A), String.Format(line, B)}, Log("launch.log", 2))
        Assert.Equal({1, 1}, {Visits(2), Visits(3)})
    End Sub

    ' A folder only starts the browser, with no address and no visit; Get with no browser window
    ' says so and adds nothing.
    <Fact>
    Public Sub OpenFolderAndGetWithoutWindow()
        Dim f As Form1 = Start("COSM=1", "PFSM=seamonkey.exe")
        Assert.Equal({"メッセージ|取得できませんでした "}, Click(f, 2, "ToolBtnGetSM", "OK"))
        Assert.Equal(4, BMLs.Count)
        Assert.Empty(Click(f, 1, "ToolBtnOpenSM"))
        Assert.Equal({"seamonkey.exe" & vbTab}, Log("launch.log", 1))
        Assert.Equal(0, Visits(1))
    End Sub

    ' A Lunascape window without DDE: Get takes the address from the window's Edit child.
    <Fact>
    Public Sub GetFromLunascapeWithoutDDE()
        Dim f As Form1 = Start("COLU=1", "PFLU=Luna.exe")
        File.WriteAllText(Path.Combine(Desk, "16"), "parent=0" & vbLf & "class=Lunascape5MainWnd" & vbLf & "title=Lunascape5 - [Page C]" & vbLf)
        File.WriteAllText(Path.Combine(Desk, "17"), "parent=16" & vbLf & "class=Edit" & vbLf & "text=http://c.example/" & vbLf)
        Assert.Single(Click(f, 2, "NICtxMnuGetLuna", "OK"))
        Dim added As BookmarkList = CType(BMLs(4), BookmarkList)
        Assert.Equal({"Page C", "http://c.example/"}, {added.Title, added.URL})
    End Sub
End Class
