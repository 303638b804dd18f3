''' <summary>
''' The bookmark file jobs: new, open, save, save as, the registered files, start-up and exit.
''' </summary>
Public Class BookmarkFileTests

    ' Root "Favorites" (column 4 as given), folder Work with folder Sub and site Example, site Top.
    Private Shared Function WriteSet(ByVal name As String, Optional ByVal rootState As String = "0#0") As String
        ' Each row is tab-separated in the field order Snapshot reads: number, kind (D for a
        ' folder, empty for a site), parent, title, URL, comment, then four numbers. The root has
        ' parent -1 and carries rootState in its URL column, the column
        ' ExpandedListReadsBackWhenEmptyOrHeadedByAGoneFolder checks.
        Return WriteBml("bf-" & name,
            "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & rootState & vbTab,
            "1" & vbTab & "D" & vbTab & "0" & vbTab & "Work" & vbTab & vbTab & "w" & vbTab & "1" & vbTab & "2" & vbTab & "0" & vbTab & "0",
            "2" & vbTab & "D" & vbTab & "1" & vbTab & "Sub" & vbTab & vbTab & vbTab & "1" & vbTab & "2" & vbTab & "0" & vbTab & "0",
            "3" & vbTab & vbTab & "1" & vbTab & "Example" & vbTab & "http://example.com/" & vbTab & vbTab & "5" & vbTab & "6" & vbTab & "7" & vbTab & "8",
            "4" & vbTab & vbTab & "0" & vbTab & "Top" & vbTab & "http://top.example/" & vbTab & "t" & vbTab & "1" & vbTab & "2" & vbTab & "0" & vbTab & "0")
    End Function

    ' Changes an entry's title or comment in memory as an edit does, and counts the edit.
    Private Shared Sub Edit(ByVal number As Integer, Optional ByVal title As String = Nothing, Optional ByVal comment As String = Nothing)
        ' The entry is stored back into BMLs after the changes, so the set holds them whether or
        ' not reading BookmarkList out of BMLs gives a copy.
        Dim b As BookmarkList = CType(BMLs(number), BookmarkList)
        If title IsNot Nothing Then b.Title = title
        If comment IsNot Nothing Then b.Comment = comment
        BMLs(number) = b
        ' Counting the edit is what makes the title bar end in " *" and makes New, Exit and
        ' opening another file ask to save.
        ProcAddEditBMLsCount()
    End Sub

    ' Every entry in order as one line each, so two sets can be compared.
    Private Shared Function Snapshot() As List(Of String)
        Dim result As New List(Of String)
        ' Following BMLOrder means a reordering fails the comparison as well as a changed field.
        For Each n As Integer In BMLOrder
            Dim b As BookmarkList = CType(BMLs(n), BookmarkList)
            result.Add(String.Join("|", b.Number, b.Kind, b.Parent, b.Title, b.URL, b.Comment, b.RegistTime, b.ModifyTime, b.VisitTime, b.VisitCount))
        Next
        Return result
    End Function

    ' Answers Mono's Open or Save dialog with a full path, as typed into its file name box.
    Private Shared Function PickFile(ByVal filePath As String) As Action(Of Form)
        Return Sub(dlg)
                   ' Of the editable combo boxes, only one whose type is exactly ComboBox is
                   ' taken; the path goes in whole, so no folder browsing is needed.
                   dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = filePath
                   ' Matching either caption lets one handler answer both the Open and the Save
                   ' dialog.
                   dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub SavedSetWithALineBreakAndExpandedFoldersOpensAgainUnchanged()
        Dim p As String = WriteSet("roundtrip")
        Dim f As Form1 = StartMainForm(p)
        ' A multiline TextBox under Mono gives LF for Enter.
        Edit(3, comment:="line one" & vbLf & "line two")
        ' Work is expanded and then its parent collapsed, so the saved state must keep Work open
        ' even though it is hidden.
        f.TreeView1.Nodes(0).Nodes(0).Expand()
        f.TreeView1.Nodes(0).Collapse()
        Assert.EndsWith(" *", f.Text)
        Dim before As List(Of String) = Snapshot()

        ' The set already has a file, so Save writes without showing any dialog.
        Assert.Empty(WithDialogs(AddressOf f.MnuFileSave.PerformClick))

        Assert.False(f.Text.EndsWith(" *"))
        ' Five lines for five entries: the line break in the comment must not split its entry's
        ' line.
        Assert.Equal(5, File.ReadAllLines(p).Length)
        f = StartMainForm(p)
        ' The reader gives a stored line break back as CR+LF.
        Assert.Equal(before, Snapshot().Select(Function(s) s.Replace(vbCrLf, vbLf)).ToList())
        Assert.Equal(New String() {"Favorites", "Favorites\Work", "Favorites\Work\Sub"}, TreePaths(f))
        ' Work comes back expanded from the state saved with the root.
        Assert.True(f.TreeView1.Nodes(0).Nodes(0).IsExpanded)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub ExpandedListReadsBackWhenEmptyOrHeadedByAGoneFolder()
        ' Files written before the mend: "n#" with nothing open, and a list with a leading comma.
        For Each state As String In {"2#", "2#,1"}
            StartMainForm(WriteSet("expand", state))
            Assert.Equal(5, BMLOrder.Count)
        Next
        ' A list headed by a folder no longer in the set, then an empty one: each save reads back.
        For Each open As Integer() In {New Integer() {9, 1}, New Integer() {}}
            ' Reopens the current file, the one the previous run of the loop saved, so each save
            ' overwrites the same set.
            Dim f As Form1 = StartMainForm(BMLFilePath)
            ExpandNums.Clear()
            ' The expanded list is set directly before Save, as if these folders were open.
            ExpandNums.AddRange(open)
            Assert.Empty(WithDialogs(AddressOf f.MnuFileSave.PerformClick))
            ' Entry 9 does not exist, so {9, 1} saves as "2#1" with no leading comma, and the
            ' empty list saves as "2#".
            Assert.Equal("2#" & If(open.Length > 0, "1", ""), File.ReadAllLines(BMLFilePath)(0).Split(vbTab)(4))
        Next
        StartMainForm(BMLFilePath)
        Assert.Equal(5, BMLOrder.Count)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub NewAsksToSaveEditsThenLeavesOnlyTheRoot()
        Dim p As String = WriteSet("new")
        Dim f As Form1 = StartMainForm(p)
        Edit(1, title:="Renamed")

        ' Cancel on the save prompt leaves the set as it was: Favorites, Work and Sub.
        Assert.Single(WithDialogs(AddressOf f.MnuFileNew.PerformClick, "キャンセル"), Function(s) s.Contains("保存しますか"))
        Assert.Equal(3, TreePaths(f).Count)

        ' Yes writes the edit to the file before the set is cleared.
        WithDialogs(AddressOf f.MnuFileNew.PerformClick, "はい")
        Assert.Contains("Renamed", File.ReadAllText(p))
        Assert.Equal(New String() {"Favorites"}, TreePaths(f))
        Assert.Empty(ListTitles(f))
        ' The new set has no file, so the title shows [無題] instead of a file name.
        Assert.Equal("", BMLFilePath)
        Assert.EndsWith("[無題]", f.Text)

        ' A new set has no edits, so New asks nothing.
        Assert.Empty(WithDialogs(AddressOf f.MnuFileNew.PerformClick))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub ExitAndTheCloseBoxAskToSaveEdits()
        Dim p As String = WriteSet("exit")
        Dim f As Form1 = StartMainForm(p)
        Dim saved As String = File.ReadAllText(p)
        Edit(1, title:="Renamed")

        WithDialogs(AddressOf f.MnuFileFinish.PerformClick, "キャンセル")
        Assert.False(f.IsDisposed)
        ' The close box asks the same; No closes without writing, so the file keeps its saved
        ' text.
        WithDialogs(AddressOf f.Close, "いいえ")
        Assert.True(f.IsDisposed)
        Assert.Equal(saved, File.ReadAllText(p))

        f = StartMainForm(p)
        Edit(1, title:="Renamed")
        ' Yes gives exactly one prompt, then saves and closes.
        Assert.Single(WithDialogs(AddressOf f.MnuFileFinish.PerformClick, "はい"))
        Assert.True(f.IsDisposed)
        Assert.Contains("Renamed", File.ReadAllText(p))
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub RegisteredFilesSetInOptionsOpenFromTheDropDown()
        Dim a As String = WriteBml("bf-reg-a", "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab,
                                   "1" & vbTab & "D" & vbTab & "0" & vbTab & "A" & vbTab & vbTab & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab & "0")
        ' Same content under a .txt name, so its refusal comes from the name alone.
        Dim wrong As String = Path.ChangeExtension(a, ".txt")
        File.Copy(a, wrong, True)
        Dim f As Form1 = StartMainForm(WriteSet("reg"))

        ' Slot 1 gets a real set, slot 2 a missing file and slot 10 the .txt copy; the other slots
        ' stay empty.
        WithDialogHandlers(AddressOf f.MnuSettingOption.PerformClick,
                           Sub(dlg)
                               Dim o As frmSettingOption = CType(dlg, frmSettingOption)
                               o.txtBookmarkFile1.Text = a
                               o.txtBookmarkFile2.Text = Path.Combine(WorkDir, "bf-none.bml")
                               o.txtBookmarkFile10.Text = wrong
                               o.btnOK.PerformClick()
                           End Sub)
        Assert.Equal("bf-reg-a", f.ToolBtnOpenRegBmFile1.Text)
        Assert.True(f.ToolBtnOpenRegBmFile10.Available)
        Assert.False(f.ToolBtnOpenRegBmFile3.Available)

        ' Each bad slot gives a single message naming the problem.
        Assert.Contains("ファイルが存在しません ", WithDialogs(AddressOf f.ToolBtnOpenRegBmFile2.PerformClick).Single())
        Assert.Contains("ファイル形式が違います ", WithDialogs(AddressOf f.ToolBtnOpenRegBmFile10.PerformClick).Single())
        Edit(1, title:="Renamed")
        ' Cancel on the save prompt keeps the edited set and its file path.
        WithDialogs(AddressOf f.ToolBtnOpenRegBmFile1.PerformClick, "キャンセル")
        Assert.Equal("Renamed", CType(BMLs(1), BookmarkList).Title)
        Assert.NotEqual(a, BMLFilePath)

        ' No opens bf-reg-a after one prompt, dropping the edit.
        Assert.Single(WithDialogs(AddressOf f.ToolBtnOpenRegBmFile1.PerformClick, "いいえ"))
        Assert.Equal(New String() {"Favorites", "Favorites\A"}, TreePaths(f))
        Assert.Equal(a, BMLFilePath)
        Assert.EndsWith("[bf-reg-a]", f.Text)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub OpenAndSaveAsGoThroughTheFileDialog()
        Dim f As Form1 = StartMainForm(WriteSet("dialog"))
        Dim copy As String = Path.Combine(WorkDir, "bf-dialog-copy")
        File.Delete(copy & ".bml")

        ' PickFile gives the name without extension; the saved path has .bml added.
        WithDialogHandlers(AddressOf f.MnuFileSaveAs.PerformClick, PickFile(copy))
        Assert.Equal(copy & ".bml", BMLFilePath)
        Assert.EndsWith("[bf-dialog-copy]", f.Text)

        ' New is called directly, as Save As left no edits to ask about.
        f.MnuFileNew.PerformClick()
        WithDialogHandlers(AddressOf f.ToolBtnOpen.PerformClick, PickFile(copy & ".bml"))
        Assert.Equal(3, TreePaths(f).Count)
        Assert.Equal(copy & ".bml", BMLFilePath)

        Dim wrong As String = copy & ".txt"
        File.Copy(copy & ".bml", wrong, True)
        ' The file dialog comes first, so the error is the last dialog seen.
        Dim seen As List(Of String) = WithDialogHandlers(AddressOf f.MnuFileOpen.PerformClick, PickFile(wrong))
        Assert.Contains("ファイル形式が違います ", seen.Last())

        ' An empty file is no bookmark set: the read fails and the open set stays.
        Dim empty As String = Path.Combine(WorkDir, "bf-empty.bml")
        File.WriteAllText(empty, "")
        seen = WithDialogHandlers(AddressOf f.MnuFileOpen.PerformClick, PickFile(empty))
        Assert.Contains("読込みエラーが発生しました", seen.Last())
        ' The failed read leaves the copy open, tree and path alike.
        Assert.Equal(3, TreePaths(f).Count)
        Assert.Equal(copy & ".bml", BMLFilePath)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub FileOnTheCommandLineWinsOverTheLastFile()
        Dim cmdFile As String = WriteBml("bf-cmdline", "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Given" & vbTab & "0#0" & vbTab)
        ' InternalCommandLine is a non-public instance property of ConsoleApplicationBase; setting
        ' it by reflection makes the program see cmdFile as its only argument.
        Dim internal = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Kept to be put back in Finally, so later tests start with the real arguments.
        Dim args = solleVo.My.MyProject.Application.CommandLineArgs
        internal.SetValue(solleVo.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)({cmdFile}))
        Try
            ' StartMainForm is given the bf-last set, yet the tree shows only Given, the root of
            ' cmdFile.
            Assert.Equal(New String() {"Given"}, TreePaths(StartMainForm(WriteSet("last"))))
        Finally
            internal.SetValue(solleVo.My.MyProject.Application, args)
            CloseMainForm()
        End Try
    End Sub
End Class
