''' <summary>
''' File > Import (HTML, IE favourites, a bookmark file) and File > Export (HTML), through the menu
''' items, their dialogs and the program's file dialogs.
''' </summary>
Public Class ImportExportTests

    ''' <summary>
    ''' The root row ends after the URL column and has parent -1, unlike the Rec rows.
    ''' </summary>
    Private Shared ReadOnly Root As String = "0" & vbTab & "D" & vbTab & "-1" & vbTab & "Favorites" & vbTab & "0#0" & vbTab

    Private Shared Function Rec(ByVal num As Integer, ByVal kind As String, ByVal parent As Integer, ByVal title As String, ByVal url As String, ByVal regist As Integer) As String
        ' Comments are empty, visits are 0, and the modify and visit times are register + 1 and +
        ' 2; register 120 gives 120, 121 and 122, as the export test expects.
        Return String.Join(vbTab, num, kind, parent, title, url, "", regist, regist + 1, regist + 2, 0)
    End Function

    ' A handler that types the path into the dialog's first text box (a file dialog's file name
    ' box) and clicks the button of that text.
    Private Shared Function TypePath(ByVal path As String, ByVal button As String) As Action(Of Form)
        Return Sub(dlg)
                   ' Looks only at the dialog's direct controls and takes the first text box or
                   ' editable combo box.
                   dlg.Controls.Cast(Of Control)().First(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = path
                   dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
               End Sub
    End Function

    Private Shared Function Entry(ByVal title As String) As BookmarkList
        ' Single throws on zero or several matches, so it is only used where the title is unique;
        ' the export test has two "Site" entries and filters them itself.
        Return ModCom.BMLs.Values.Cast(Of BookmarkList)().Single(Function(b) b.Title = title)
    End Function

    Private Shared Function ParentTitle(ByVal b As BookmarkList) As String
        ' Entries are looked up by number, and Parent holds the parent's number.
        Return DirectCast(ModCom.BMLs(b.Parent), BookmarkList).Title
    End Function

    Private Shared Function StartEmpty() As Form1
        Return StartMainForm(WriteBml("import-base", Root))
    End Function

    <Fact>
    Public Sub HtmlImportWithCrLfOrLfLineEndsAddsFoldersLinksAndDates()
        Dim html As String() = {
            "<!DOCTYPE NETSCAPE-Bookmark-file-1>",
            "<META HTTP-EQUIV=""Content-Type"" CONTENT=""text/html; charset=UTF-8"">",
            "<TITLE>Bookmarks</TITLE>",
            "<H1>Bookmarks</H1>",
            "<DL><p>",
            "    <DT><H3 ADD_DATE=""1500000000"" LAST_MODIFIED=""1500000001"">仕事</H3>",
            "    <DL><p>",
            "        <DT><A HREF=""http://a.example/"" ADD_DATE=""1500000010"" LAST_VISIT=""1500000012"" LAST_MODIFIED=""1500000011"">A site</A>",
            "    </DL><p>",
            "    <DT><A HREF=""http://b.example/"" ADD_DATE=""1500000020"">B site</A>",
            "</DL><p>"}
        ' The same bookmarks are written once with CRLF and once with LF line ends, each loaded
        ' into a new form with only the root.
        For Each eol As String In {vbCrLf, vbLf}
            Dim p As String = Path.Combine(WorkDir, If(eol = vbLf, "lf", "crlf") & ".html")
            File.WriteAllText(p, String.Join(eol, html) & eol)
            Dim f As Form1 = StartEmpty()

            ' Single confirms that the menu item opened exactly one dialog.
            Assert.Single(WithDialogHandlers(AddressOf f.MnuFileImportHtml.PerformClick, TypePath(p, "Open")))

            ' The imported tree is placed in a folder under the root; only folders appear in the
            ' tree.
            Assert.Equal(New String() {"Favorites", "Favorites\インポート", "Favorites\インポート\仕事"}, TreePaths(f))
            Dim a As BookmarkList = Entry("A site")
            Assert.Equal({"http://a.example/", "仕事"}, {a.URL, ParentTitle(a)})
            ' ADD_DATE, LAST_MODIFIED and LAST_VISIT go to the register, modify and visit times,
            ' whatever order the attributes come in within the tag.
            Assert.Equal({1500000010, 1500000011, 1500000012}, {a.RegistTime, a.ModifyTime, a.VisitTime})
            Assert.Equal(1500000000, Entry("仕事").RegistTime)
            ' A link outside any H3 folder lands directly in the import folder.
            Assert.Equal("インポート", ParentTitle(Entry("B site")))
        Next
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub IEFavouritesImportAddsTheFolderTreeOfUrlFiles()
        Dim dir As String = Path.Combine(WorkDir, "Fav")
        ' Removes a folder left by an earlier run so that only the two shortcuts are imported.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(Path.Combine(dir, "Sub"))
        File.WriteAllText(Path.Combine(dir, "Top.url"), "[InternetShortcut]" & vbCrLf & "URL=http://top.example/" & vbCrLf)
        File.WriteAllText(Path.Combine(dir, "Sub", "Inner.url"), "[InternetShortcut]" & vbCrLf & "URL=http://inner.example/" & vbCrLf)
        Dim f As Form1 = StartEmpty()

        Assert.Single(WithDialogHandlers(AddressOf f.MnuFileImportIE.PerformClick, TypePath(dir, "インポート")))

        ' The top folder is named after the chosen directory and subfolders keep their names; each
        ' .url file becomes an entry titled by its file name without the extension.
        Assert.Equal(New String() {"Favorites", "Favorites\Fav", "Favorites\Fav\Sub"}, TreePaths(f))
        Assert.Equal({"http://top.example/", "Fav"}, {Entry("Top").URL, ParentTitle(Entry("Top"))})
        Assert.Equal({"http://inner.example/", "Sub"}, {Entry("Inner").URL, ParentTitle(Entry("Inner"))})
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub BookmarkFileImportAddsItsTreeUnderTheRootRenumbered()
        Dim other As String = WriteBml("import-other", Root, Rec(1, "D", 0, "Other", "", 100), Rec(2, "", 1, "Deep", "http://deep.example/", 200))
        Dim f As Form1 = StartMainForm(WriteBml("import-own", Root, Rec(1, "D", 0, "Mine", "", 10), Rec(2, "", 0, "Own", "http://own.example/", 20)))

        Assert.Single(WithDialogHandlers(AddressOf f.MnuFileImportmLa.PerformClick, TypePath(other, "インポート")))

        ' The other file's own root comes in as a folder named "Favorites" under this file's root.
        Assert.Equal(New String() {"Favorites", "Favorites\Mine", "Favorites\Favorites", "Favorites\Favorites\Other"}, TreePaths(f))
        Dim deep As BookmarkList = Entry("Deep")
        Assert.Equal({"http://deep.example/", "Other"}, {deep.URL, ParentTitle(deep)})
        ' Imported entries keep their times.
        Assert.Equal(200, deep.RegistTime)
        ' The three existing entries plus the three imported ones (the other root, Other and
        ' Deep); the imported entries get new numbers, so Own keeps number 2.
        Assert.Equal(6, ModCom.BMLs.Count)
        Assert.Equal("Own", ModCom.BMLs(2).Title)
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub HtmlExportImportsBackToTheSameTree()
        Dim f As Form1 = StartMainForm(WriteBml("export", Root, Rec(1, "D", 0, "Work", "", 100), Rec(2, "D", 1, "Deep", "", 110),
                                                Rec(3, "", 2, "Site", "http://site.example/", 120), Rec(4, "", 0, "Top", "http://top.example/", 130)))
        Dim before As List(Of String) = TreePaths(f)
        Dim p As String = Path.Combine(WorkDir, "export.html")
        ' Removes any file from an earlier run so the export writes a new one.
        File.Delete(p)

        Assert.Single(WithDialogHandlers(AddressOf f.MnuFileExport.PerformClick, TypePath(p, "Save")))
        Assert.Single(WithDialogHandlers(AddressOf f.MnuFileImportHtml.PerformClick, TypePath(p, "Open")))

        ' Paths under the import folder, with its prefix removed, should equal the original paths,
        ' root included, since the exported root comes back as a folder named "Favorites".
        Dim back As List(Of String) = TreePaths(f).Where(Function(s) s.StartsWith("Favorites\インポート\")).Select(Function(s) s.Substring("Favorites\インポート\".Length)).ToList()
        Assert.Equal(before, back)
        Dim sites = ModCom.BMLs.Values.Cast(Of BookmarkList)().Where(Function(b) b.Title = "Site").ToList()
        Assert.Equal(2, sites.Count)
        Assert.Equal({"Deep", "Deep"}, sites.Select(Function(b) ParentTitle(b)).ToArray())
        ' The original Site and its imported copy both sit under a folder named Deep with the same
        ' URL and times, so export and import carry all three times.
        Assert.All(sites, Sub(b) Assert.Equal({"http://site.example/", "120", "121", "122"}, {b.URL, CStr(b.RegistTime), CStr(b.ModifyTime), CStr(b.VisitTime)}))
        CloseMainForm()
    End Sub
End Class
