Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Editing jobs on the tree and the list: add, properties, delete, cut/copy/paste, drag and drop,
''' clipboard copies and the version box, each checked on the tree, the list and the saved file.
''' </summary>
Public Class EditJobsTests

    ' Favorites(0) > Work(1) > Inner(2); Home(3); Example(4); Second(5). Columns as the program
    ' writes them: number, kind, parent, title, URL, comment, regist, modify, visit, visits.
    Private Shared Function Start() As Form1
        ' The root row is written by hand because, unlike the Rec rows, it ends after the URL
        ' column ("0#0") and has parent -1.
        Dim p As String = WriteBml("edit",
            "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
            Rec(1, "D", 0, "Work", ""), Rec(2, "", 1, "Inner", "http://inner.example/"),
            Rec(3, "D", 0, "Home", ""), Rec(4, "", 0, "Example", "http://example.com/"),
            Rec(5, "", 0, "Second", "http://second.example/"))
        Return StartMainForm(p)
    End Function

    Private Shared Function Rec(ByVal n As Integer, ByVal kind As String, ByVal parent As Integer, ByVal title As String, ByVal url As String) As String
        ' Every record gets comment "c" plus its number, fixed register, modify and visit times
        ' 100 seconds apart, and 7 visits; the properties test expects exactly these values in the
        ' dialog labels.
        Return String.Join(vbTab, n, kind, parent, title, url, "c" & n, 1600000000, 1600000100, 1600000200, 7)
    End Function

    ' Saves with the program's Save and returns the file's records as "number parent title".
    Private Shared Function Saved(ByVal f As Form1) As List(Of String)
        ' Saving goes through the menu item, and the title check confirms the save cleared the "
        ' *" mark that the program adds to the window title after an unsaved change.
        f.MnuFileSave.PerformClick()
        Assert.DoesNotContain(" *", f.Text)
        ' Takes the first four tab-separated columns and drops the one at index 1 (the kind), so a
        ' record beginning "4", "", "0", "Example" becomes "4 0 Example"; any comment and time
        ' columns are ignored.
        Return File.ReadAllLines(BMLFilePath).Select(Function(l) String.Join(" ", l.Split(vbTab).Take(4).Where(Function(c, i) i <> 1))).ToList()
    End Function

    ' A handler: sets the named text boxes (name, text, name, text ...) and clicks the button.
    Private Shared Function Fill(ByVal button As String, ByVal ParamArray texts() As String) As Action(Of Form)
        Return Sub(dlg)
                   ' Reads the arguments in pairs, so an odd count would index past the end of the
                   ' array.
                   For i As Integer = 0 To texts.Length - 1 Step 2
                       ' Searches nested controls too and takes the first match; a name that is
                       ' not found throws instead of being skipped.
                       dlg.Controls.Find(texts(i), True)(0).Text = texts(i + 1)
                   Next
                   ' Matches the button by its exact caption, so the caption must be written as
                   ' the dialog shows it.
                   dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
               End Sub
    End Function

    Private Shared Function Node(ByVal f As Form1, ByVal key As Integer) As TreeNode
        ' Tree nodes are keyed by the entry number as text; the search is recursive, so nodes at
        ' any depth are found.
        Return f.TreeView1.Nodes.Find(key.ToString(), True)(0)
    End Function

    Private Shared Function Item(ByVal f As Form1, ByVal title As String) As ListViewItem
        ' With duplicate titles the first row wins.
        Return f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = title)
    End Function

    Private Shared Sub SelectOnly(ByVal f As Form1, ByVal ParamArray titles() As String)
        ' Clears first so that only the named rows end up selected.
        f.ListView1.SelectedItems.Clear()
        For Each t As String In titles
            Item(f, t).Selected = True
        Next
    End Sub

    ' Raises the control's own drag events with the data the ItemDrag handlers hand to DoDragDrop,
    ' at the screen point of a client point; the drop follows only when DragOver allowed it.
    ' Returns the last effect; over is run between DragOver and the drop.
    Private Shared Function Drag(ByVal target As Control, ByVal data As Object, ByVal clientPoint As Point, Optional ByVal over As Action = Nothing) As DragDropEffects
        Dim pt As Point = target.PointToScreen(clientPoint)
        ' Key state 1 is the left mouse button; the effect starts as None, so only a DragOver
        ' handler that sets Move lets the drop happen.
        Dim e As New DragEventArgs(New DataObject(data), 1, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.None)
        ' Control's OnDragEnter, OnDragOver and so on are protected, so they are called through
        ' reflection; this raises the form's handlers without a real mouse drag or the modal loop
        ' of DoDragDrop.
        Dim raise = Sub(name As String, args As EventArgs) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {args})
        raise("OnDragEnter", e)
        raise("OnDragOver", e)
        ' Runs while the drag is still in progress, so it can see the marks and timers the
        ' handlers show before the drop or leave clears them.
        If over IsNot Nothing Then over()
        ' Drops only when DragOver allowed an effect, otherwise raises DragLeave instead, just as
        ' a real drag ends.
        If e.Effect = DragDropEffects.None Then raise("OnDragLeave", EventArgs.Empty) Else raise("OnDragDrop", e)
        Return e.Effect
    End Function

    ' The colour on the screen at a point of the form, once the form has painted (a box just
    ' shown is mapped only once the events are handled).
    Private Shared Function ScreenColor(ByVal f As Form, ByVal pt As Point) As Integer
        ' Handles pending messages for about a quarter of a second so that newly shown controls
        ' are mapped before the screen is read.
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        ' Refresh paints straight away, so the pixel read below reflects the current state of the
        ' form.
        f.Refresh()
        Using bmp As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(bmp)
                ' Reads the real screen, so the result depends on the form being visible and not
                ' covered by another window.
                g.CopyFromScreen(pt, Point.Empty, New Size(1, 1))
            End Using
            ' Returned as ARGB so it can be compared with Color.LimeGreen.ToArgb().
            Return bmp.GetPixel(0, 0).ToArgb()
        End Using
    End Function

    Private Shared Function Middle(ByVal r As Rectangle) As Point
        ' Integer division; a rectangle at (10, 20) sized 30 by 16 gives (25, 28).
        Return New Point(r.Left + r.Width \ 2, r.Top + r.Height \ 2)
    End Function

    <Fact>
    Public Sub AddFolderAndSiteFromToolbarAndMenusCancelAddsNothing()
        Dim f As Form1 = Start()
        Dim before As List(Of String) = ListTitles(f)
        Dim opened As New List(Of String)
        ' Records each dialog's caption, title, URL and whether the URL box is enabled, then types
        ' a title before pressing Cancel, so a changed but cancelled box is what gets tested.
        Dim look As Action(Of Form) = Sub(dlg)
                                          Dim url As Control = dlg.Controls.Find("txtURL", True)(0)
                                          opened.Add(dlg.Text & "|" & dlg.Controls.Find("txtTitle", True)(0).Text & "|" & url.Text & "|" & url.Enabled)
                                          Fill("Cancel", "txtTitle", "X")(dlg)
                                      End Sub

        ' Two clicks open two dialogs, and the same handler is given once for each.
        WithDialogHandlers(Sub()
                               f.ToolBtnAddFolder.PerformClick()
                               f.ToolBtnAddSite.PerformClick()
                           End Sub, look, look)
        ' The folder dialog comes with a default title and a fixed text in a disabled URL box; the
        ' site dialog comes empty with the URL box enabled.
        Assert.Equal({"新規フォルダ追加|新しいフォルダ|フォルダ|False", "新規サイト追加|||True"}, opened)
        Assert.Equal(before, ListTitles(f))
        Assert.DoesNotContain(" *", f.Text)

        ' A new entry goes after the last selected row, or at the end of the folder.
        SelectOnly(f, "Example")
        ' With Example selected, the new site goes straight after it, ahead of Second.
        WithDialogHandlers(AddressOf f.LVCtxMnuAddSite.PerformClick, Fill("OK", "txtTitle", "Site", "txtURL", "http://site.example/", "txtComment", "note"))
        Assert.EndsWith(" *", f.Text)
        f.ListView1.SelectedItems.Clear()
        ' With nothing selected, the folder goes to the end of the current folder.
        WithDialogHandlers(AddressOf f.ToolBtnAddFolder.PerformClick, Fill("OK", "txtTitle", "Box"))
        Assert.Equal({"Work", "Home", "Example", "Site", "Second", "Box"}, ListTitles(f))
        f.TreeView1.SelectedNode = Node(f, 1)
        WithDialogHandlers(AddressOf f.TVCtxMnuAddFolder.PerformClick, Fill("OK", "txtTitle", "Sub"))
        ' Only OK is pressed, so the new folder keeps the dialog's default title.
        WithDialogHandlers(AddressOf f.LVCtxMnuAddFolder.PerformClick, Fill("OK"))
        Assert.Equal({"Inner", "Sub", "新しいフォルダ"}, ListTitles(f))
        Assert.Equal({"Favorites", "Favorites\Work", "Favorites\Work\Sub", "Favorites\Work\新しいフォルダ", "Favorites\Home", "Favorites\Box"}, TreePaths(f))

        ' New entries take the next free numbers in the order they were created (Site 6, Box 7,
        ' Sub 8, the default folder 9); the file lists each folder's children right after it, and
        ' Site comes after Example.
        Assert.Equal({"0 -1 Favorites", "1 0 Work", "2 1 Inner", "8 1 Sub", "9 1 新しいフォルダ", "3 0 Home", "4 0 Example", "6 0 Site", "5 0 Second", "7 0 Box"}, Saved(f))
        ' The site record keeps an empty kind, parent 0, and its comment in the column after the
        ' URL.
        Assert.Contains(String.Join(vbTab, 6, "", 0, "Site", "http://site.example/", "note"), File.ReadAllText(BMLFilePath))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub PropertiesOfListEntryAndTreeFolderShowDatesAndSaveEdits()
        Dim f As Form1 = Start()
        Dim shown As New List(Of String)
        Dim look = Function(button As String, title As String) As Action(Of Form)
                       Return Sub(dlg)
                                  Dim p As frmLVProperty = CType(dlg, frmLVProperty)
                                  ' Label8 to Label11 show the register, modify and visit times
                                  ' and the visit count, as the expected strings below show.
                                  shown.Add(String.Join("|", p.txtTitle.Text, p.txtURL.Text, p.txtURL.Enabled, p.txtComment.Text, p.Label8.Text, p.Label9.Text, p.Label10.Text, p.Label11.Text))
                                  Fill(button, "txtTitle", title, "txtComment", "new")(dlg)
                              End Sub
                   End Function
        ' Builds the expected times with the program's own conversion, so the test does not depend
        ' on the machine's time zone.
        Dim at = Function(t As Integer) CStr(GetLocalDateTimeFromUnixTimeSecond(t))

        SelectOnly(f, "Example")
        WithDialogHandlers(AddressOf f.LVCtxMnuProperty.PerformClick, look("Cancel", "Ex2"))
        f.TreeView1.SelectedNode = Node(f, 1)
        WithDialogHandlers(AddressOf f.TVCtxMnuProperty.PerformClick, look("Cancel", "Job"))
        ' A folder shows a fixed disabled URL text and an empty visit count, while the site shows
        ' its 7 visits.
        Assert.Equal({"Example|http://example.com/|True|c4|" & at(1600000000) & "|" & at(1600000100) & "|" & at(1600000200) & "|7",
                      "Work|フォルダ|False|c1|" & at(1600000000) & "|" & at(1600000100) & "|" & at(1600000200) & "|"}, shown)
        ' The toolbar button shows the list entry while the list has the focus, else the folder;
        ' closing the box keeps the data as it was.
        SelectOnly(f, "Inner")
        Dim types As New List(Of String)
        ' Closes the box without pressing any button, so neither the OK path nor the Cancel path
        ' runs.
        Dim closeBox As Action(Of Form) = Sub(dlg)
                                              types.Add(dlg.GetType().Name)
                                              dlg.Close()
                                          End Sub
        ' A count of 2 means each click opened exactly one box.
        Assert.Equal(2, WithDialogHandlers(Sub()
                                               f.ListView1.Focus()
                                               f.ToolBtnProperty.PerformClick()
                                               f.TreeView1.Focus()
                                               f.ToolBtnProperty.PerformClick()
                                           End Sub, closeBox, closeBox).Count)
        Assert.Equal({"frmLVProperty", "frmTVProperty"}, types)
        Assert.Equal("Work", Node(f, 1).Text)
        Assert.DoesNotContain(" *", f.Text)

        ' Work is still the selected node, so OK here renames it to Job.
        WithDialogHandlers(AddressOf f.TVCtxMnuProperty.PerformClick, look("OK", "Job"))
        Assert.Equal("Favorites\Job", f.TreeView1.SelectedNode.FullPath)
        ' Selecting the root brings the top-level entries back into the list.
        f.TreeView1.SelectedNode = Node(f, 0)
        SelectOnly(f, "Example")
        WithDialogHandlers(AddressOf f.LVCtxMnuProperty.PerformClick, look("OK", "Ex2"))
        Assert.Equal({"Job", "Home", "Ex2", "Second"}, ListTitles(f))
        ' OK stamps a new modify time, later than the 1600000100 written in the file.
        Assert.True(CType(BMLs(4), BookmarkList).ModifyTime > 1600000100)

        ' Renames keep entry numbers and parents.
        Assert.Equal({"0 -1 Favorites", "1 0 Job", "2 1 Inner", "3 0 Home", "4 0 Ex2", "5 0 Second"}, Saved(f))
        Assert.Contains(String.Join(vbTab, 4, "", 0, "Ex2", "http://example.com/", "new"), File.ReadAllText(BMLFilePath))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub DeleteAsksAndOnlyYesDeletesTheEntriesWithTheirChildren()
        Dim f As Form1 = Start()
        SelectOnly(f, "Work", "Second")

        ' Both the answer "いいえ" and the empty answer leave the list unchanged and the title
        ' unmarked.
        Assert.Equal({"削除の確認|選択した項目を削除しますか？", "削除の確認|選択した項目を削除しますか？"},
                     WithDialogs(Sub()
                                     f.LVCtxMnuDeleteItem.PerformClick()
                                     f.LVCtxMnuDeleteItem.PerformClick()
                                 End Sub, "いいえ", ""))
        Assert.Equal({"Work", "Home", "Example", "Second"}, ListTitles(f))
        Assert.DoesNotContain(" *", f.Text)

        ' Only "はい" deletes: Work goes together with its child Inner (numbers 1 and 2), and Second
        ' (5) goes too.
        WithDialogs(AddressOf f.LVCtxMnuDeleteItem.PerformClick, "はい")
        Assert.Equal({"Home", "Example"}, ListTitles(f))
        Assert.Equal({"Favorites", "Favorites\Home"}, TreePaths(f))
        Assert.EndsWith(" *", f.Text)
        Assert.Equal({"0 -1 Favorites", "3 0 Home", "4 0 Example"}, Saved(f))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteMoveAndCopyEntriesWithTheirChildrenOnce()
        Dim f As Form1 = Start()
        SelectOnly(f, "Work")
        ' Copies Work and pastes it into Home twice; Home ends up with one Work, so the second
        ' paste adds nothing.
        f.LVCtxMnuCopyItem.PerformClick()
        f.TreeView1.SelectedNode = Node(f, 3)
        f.LVCtxMnuPasteItem.PerformClick()
        f.LVCtxMnuPasteItem.PerformClick()
        Assert.Equal({"Work"}, ListTitles(f))
        Assert.EndsWith(" *", f.Text)

        f.TreeView1.SelectedNode = Node(f, 0)
        SelectOnly(f, "Example", "Second")
        ' Cut removes the rows from the list at once, before any paste.
        f.LVCtxMnuCutItem.PerformClick()
        Assert.Equal({"Work", "Home"}, ListTitles(f))
        f.TreeView1.SelectedNode = Node(f, 3)
        ' With no row selected, the pasted entries go to the end of Home.
        f.ListView1.SelectedItems.Clear()
        f.LVCtxMnuPasteItem.PerformClick()
        Assert.Equal({"Work", "Example", "Second"}, ListTitles(f))
        Assert.Equal({"Favorites", "Favorites\Work", "Favorites\Home", "Favorites\Home\Work"}, TreePaths(f))

        ' The pasted copy of Work gets number 6 and its copied child 7, with parent 6; the cut
        ' entries come back with new numbers 8 and 9 under Home instead of keeping 4 and 5.
        Assert.Equal({"0 -1 Favorites", "1 0 Work", "2 1 Inner", "3 0 Home", "6 3 Work", "7 6 Inner", "8 3 Example", "9 3 Second"}, Saved(f))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub DragAndDropMovesInTheTreeInTheListAndFromTheListToTheTree()
        Dim f As Form1 = Start()
        Dim marked As New List(Of String)
        Dim seeMarks = Sub()
                           ' Builds one digit per picture box (1 if visible), then T if Timer1 is
                           ' running and L if Timer2 is running.
                           marked.Add(String.Join("", {f.PictureBox1, f.PictureBox2, f.PictureBox3, f.PictureBox4, f.PictureBox5, f.PictureBox6, f.PictureBox7, f.PictureBox8}.Select(Function(b) If(b.Visible, "1", "0"))) & If(f.Timer1.Enabled, "T", "") & If(f.Timer2.Enabled, "L", ""))
                       End Sub

        ' Tree: a folder into another; into its own child is refused.
        Assert.Equal(DragDropEffects.Move, Drag(f.TreeView1, Node(f, 1), Middle(Node(f, 3).Bounds), seeMarks))
        Assert.Equal({"Favorites", "Favorites\Home", "Favorites\Home\Work"}, TreePaths(f))
        ' Home is now Work's parent, so dropping Home onto Work would put it inside its own child;
        ' DragOver leaves the effect at None and nothing moves.
        Assert.Equal(DragDropEffects.None, Drag(f.TreeView1, Node(f, 3), Middle(Node(f, 1).Bounds)))
        Assert.Equal({"Favorites", "Favorites\Home", "Favorites\Home\Work"}, TreePaths(f))

        ' List: above another entry; then an entry into a tree folder.
        f.TreeView1.SelectedNode = Node(f, 0)
        SelectOnly(f, "Second")
        ' The bounds are taken before the drag because the drop reorders the rows.
        Dim r As Rectangle = Item(f, "Example").Bounds
        ' The line above Example is drawn on its top edge.
        Dim shown As Integer
        ' The point is 2 pixels below Example's top edge, in the upper part of the row, which
        ' makes this an insert above Example.
        Assert.Equal(DragDropEffects.Move, Drag(f.ListView1, Item(f, "Second"), New Point(r.Left + 5, r.Top + 2),
                                                Sub()
                                                    seeMarks()
                                                    ' Reads the pixel on Example's top edge, 20 pixels
                                                    ' in, where the insertion line is drawn.
                                                    shown = ScreenColor(f, f.ListView1.PointToScreen(New Point(r.Left + 20, r.Top)))
                                                End Sub))
        Assert.Equal(Color.LimeGreen.ToArgb(), shown)
        Assert.Equal({"Home", "Second", "Example"}, ListTitles(f))
        SelectOnly(f, "Example")
        Assert.Equal(DragDropEffects.Move, Drag(f.TreeView1, Item(f, "Example"), Middle(Node(f, 1).Bounds), seeMarks))
        Assert.Equal({"Inner", "Example"}, ListTitles(f))
        ' Tree drags show boxes 1 to 4 and run Timer1, while the list drag shows box 5 and runs
        ' Timer2; the refused drag passed no callback, so there are only three entries.
        Assert.Equal({"11110000T", "00001000L", "11110000T"}, marked)
        ' After a drop the marks are hidden and both timers are stopped.
        Assert.True({f.PictureBox1, f.PictureBox5}.All(Function(b) Not b.Visible) AndAlso Not f.Timer1.Enabled AndAlso Not f.Timer2.Enabled)
        Assert.EndsWith(" *", f.Text)

        ' Unlike paste, a move keeps entry numbers and only changes the parent: Work (1) is now
        ' under Home, and Example (4) is under Work.
        Assert.Equal({"0 -1 Favorites", "3 0 Home", "1 3 Work", "2 1 Inner", "4 1 Example", "5 0 Second"}, Saved(f))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub MovingTheTreesTopNodeWithNoNodeBelowItKeepsTheNodeAboveOnTop()
        Dim f As Form1 = Start()
        ' Home is the last node in the tree, so no node lies below the top node.
        f.TreeView1.TopNode = Node(f, 3)
        SelectOnly(f, "Home")
        Dim r As Rectangle = Item(f, "Second").Bounds
        ' Dropping near the bottom of Second puts Home after it; Home's node moves, and the node
        ' above it, Work (1), becomes the top node.
        Assert.Equal(DragDropEffects.Move, Drag(f.ListView1, Item(f, "Home"), New Point(r.Left + 5, r.Bottom - 2)))
        Assert.Equal({"Work", "Example", "Second", "Home"}, ListTitles(f))
        Assert.Equal(1, TopNodeNum)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub DraggingNearAnEdgeScrollsTheTreeAndTheList()
        ' Sixty folders under the root make both the tree and the list longer than their controls,
        ' so both can scroll.
        Dim rows As New List(Of String) From {"0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab}
        rows.AddRange(Enumerable.Range(1, 60).Select(Function(n) Rec(n, "D", 0, "F" & n, "")))
        Dim f As Form1 = StartMainForm(WriteBml("many", rows.ToArray()))
        Dim tick = Sub(t As Timer, c As Control, y As Integer)
                       ' The tick handlers act on the cursor position, so it is placed inside the
                       ' control at the given height.
                       Cursor.Position = c.PointToScreen(New Point(30, y))
                       ' Raises one Tick directly through the protected OnTick, without waiting
                       ' for the interval.
                       GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, New Object() {EventArgs.Empty})
                   End Sub
        Dim top As String = f.TreeView1.TopNode.Text
        tick(f.Timer1, f.TreeView1, f.TreeView1.Height - 20)
        Assert.NotEqual(top, f.TreeView1.TopNode.Text)
        ' Ten pixels from the top scrolls back up to the first top node.
        tick(f.Timer1, f.TreeView1, 10)
        Assert.Equal(top, f.TreeView1.TopNode.Text)
        Dim first As Integer = f.ListView1.TopItem.Index
        tick(f.Timer2, f.ListView1, f.ListView1.Height - 20)
        Assert.True(f.ListView1.TopItem.Index > first)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub TitleAndURLCopiesFromTheListAndTheTreeReachTheClipboard()
        Dim f As Form1 = Start()
        SelectOnly(f, "Example")
        f.LVCtxMnuCopyURLtoCB.PerformClick()
        Assert.Equal("http://example.com/", My.Computer.Clipboard.GetText())
        f.LVCtxMnuCopyTitletoCB.PerformClick()
        Assert.Equal("Example", My.Computer.Clipboard.GetText())
        SelectOnly(f, "Work")
        f.LVCtxMnuCopyURLtoCB.PerformClick()
        ' Work is a folder, so copying its URL leaves the clipboard holding "Example" from the
        ' previous copy.
        Assert.Equal("Example", My.Computer.Clipboard.GetText())
        f.TreeView1.SelectedNode = Node(f, 3)
        f.TVCtxMnuCopyTitletoCB.PerformClick()
        Assert.Equal("Home", My.Computer.Clipboard.GetText())
        ' Clipboard copies do not mark the data as changed.
        Assert.DoesNotContain(" *", f.Text)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub HelpVersionShowsTheProductNameAndVersion()
        Dim f As Form1 = Start()
        Dim texts As String = ""
        Assert.Single(WithDialogHandlers(AddressOf f.MnuHelpVersion.PerformClick,
                                         Sub(dlg)
                                             Dim v As frmVersion = CType(dlg, frmVersion)
                                             ' Collects the type, caption, both labels and whether
                                             ' an image is set, then closes the box with OK.
                                             texts = String.Join("|", v.GetType().Name, v.Text, v.Label1.Text, v.Label2.Text, v.PictureBox1.Image IsNot Nothing)
                                             Fill("OK")(v)
                                         End Sub))
        Assert.Equal("frmVersion|バージョン情報|solleVo|Version 1.0.0|True", texts)
        CloseMainForm()
    End Sub
End Class
