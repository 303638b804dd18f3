' Builds the folder tree and the item list from shared bookmark state, and reads and writes that
' state as a tab-separated UTF-8 file. BMLs maps each bookmark number to its entry, BMLOrder keeps
' file order, and ExpandNums lists the folders to show expanded. Opening runs ProcOpenFile or
' ProcOpenRegBmFile, then ProcSaveBeforeOpen to offer saving pending edits, then
' ProcNewReadBMLFile, which parses through ReadBMLFile into temporary collections and swaps them
' in only on success, then ShowTreeViewSelNode. Tree nodes are keyed by the bookmark number as
' text, so a deep Find by number locates a node anywhere in the tree.
Imports System.IO
Imports System.IO.Path
Imports System.Text
Imports System.Text.RegularExpressions

Partial Module ModCom

    ''' <summary>
    ''' Records in TopNodeNum which node should be scrolled to the top of TreeView1 at the next
    ''' rebuild. When srcItemNum is the current top node, its next visible neighbour is preferred,
    ''' then the previous one, otherwise 0. Nothing assigned to an Integer is 0, so a missing
    ''' neighbour and the root (number 0) both read as 0; either way TopNodeNum ends as 0.
    ''' </summary>
    Public Sub SetTopNodeNum(ByVal srcItemNum As Integer)
        ' TreeView1 must have a top node here, and node names hold bookmark numbers as text.
        Dim curTopNodeNum As Integer = CInt(Form1.TreeView1.TopNode.Name)

        If curTopNodeNum = srcItemNum Then
            Dim nextNodeNum As Integer = If(Form1.TreeView1.TopNode.NextVisibleNode Is Nothing, Nothing, CInt(Form1.TreeView1.TopNode.NextVisibleNode.Name))
            Dim prevNodeNum As Integer = If(Form1.TreeView1.TopNode.PrevVisibleNode Is Nothing, Nothing, CInt(Form1.TreeView1.TopNode.PrevVisibleNode.Name))

            If nextNodeNum <> Nothing Then
                TopNodeNum = nextNodeNum
            ElseIf prevNodeNum <> Nothing Then
                TopNodeNum = prevNodeNum
            Else
                TopNodeNum = Nothing
            End If
        Else
            TopNodeNum = curTopNodeNum
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView1 from BMLOrder with folder entries only, reapplies expansion from
    ''' ExpandNums, restores the scroll position and selects selNodeNum, or the root if that number
    ''' has no folder node.
    ''' </summary>
    Public Sub ShowTreeViewSelNode(ByVal selNodeNum As Integer)
        Dim bml As BookmarkList
        Dim elCount As Integer
        Dim tn As TreeNode
        Dim tnc As TreeNodeCollection
        Dim i As Integer
        Dim tns() As TreeNode
        Dim topNodeFlag As Integer = 0

        ' Only a tree that already held nodes has a meaningful TopNodeNum; on the first build
        ' after loading, the scroll position is left as it is.
        elCount = GetAllSubNodes(Form1.TreeView1.Nodes).Count

        If elCount > 0 Then
            topNodeFlag = 1
        End If

        ' BeginUpdate stops the control from repainting for every node added while the tree is
        ' cleared and refilled.
        Form1.TreeView1.BeginUpdate()

        Form1.TreeView1.Nodes.Clear()

        ' ReadBMLFile requires the first entry to be number 0, so the root folder always becomes
        ' the single top-level node.
        bml = CType(BMLs.Item(BMLOrder.Item(0)), BookmarkList)
        tn = Form1.TreeView1.Nodes.Add(bml.Number.ToString, bml.Title, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
        tn.Tag = NodeItemType.Folder

        ' The parent is located by a deep key search, so a parent must come earlier in BMLOrder
        ' than its children; a folder whose parent is not found is added at the top level instead.
        For i = 1 To BMLOrder.Count - 1
            bml = CType(BMLs.Item(BMLOrder.Item(i)), BookmarkList)

            If bml.Kind = "D" Then
                tnc = Form1.TreeView1.Nodes
                tns = tnc.Find(bml.Parent.ToString, True) '''走査中

                If tns.Length > 0 Then
                    tnc = tns(0).Nodes
                End If

                tn = tnc.Add(bml.Number.ToString, bml.Title, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
                tn.Tag = NodeItemType.Folder
            End If
        Next

        ' Expansion runs after every folder exists, because a node can only be expanded once it is
        ' in the tree.
        For i = 0 To ExpandNums.Count - 1
            bml = CType(BMLs.Item(ExpandNums.Item(i)), BookmarkList)
            If bml.Kind = "D" Then
                tns = Form1.TreeView1.Nodes.Find(bml.Number.ToString, True)

                If tns.Length > 0 Then
                    tns(0).Expand()
                End If
            End If
        Next

        ' The root is always expanded and recorded in ExpandNums, so later rebuilds expand it
        ' through the loop above.
        If ExpandNums.Contains(0) = False Then
            ExpandNums.Add(0)
            Form1.TreeView1.Nodes(0).Expand()
        End If

        Form1.TreeView1.ShowRootLines = False

        Dim tns1() As TreeNode

        tns = Form1.TreeView1.Nodes.Find(selNodeNum.ToString, True)

        Form1.TreeView1.EndUpdate()

        ' TopNode is set after EndUpdate so the control has laid out the rebuilt nodes; TopNodeNum
        ' is converted to the string key that Find takes.
        If topNodeFlag = 1 Then
            tns1 = Form1.TreeView1.Nodes.Find(TopNodeNum, True)
            If tns1.Length > 0 Then
                Form1.TreeView1.TopNode = tns1(0)
            End If
        End If

        If tns.Length > 0 Then
            Form1.TreeView1.SelectedNode = tns(0)
        Else
            ' A site number, or a number no longer present, falls back to selecting the root.
            Form1.TreeView1.SelectedNode = Form1.TreeView1.Nodes.Item(0)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds two trees in one pass: TreeView1 gets folders only, while TreeView2 gets folders
    ''' and sites. An entry with Parent -1 goes to the top level; any other entry is attached under
    ''' its parent, found by key, or at the top level if none is found.
    ''' </summary>
    Public Sub OLD_ShowTreeViewSelNode(ByVal selNodeNum As Integer)
        Dim bml As BookmarkList
        Dim elCount As Integer
        Dim tns1() As TreeNode
        Dim tns2() As TreeNode
        Dim tn1 As Double
        Dim tn2 As Double
        Dim tns1a As TreeNodeCollection
        Dim tns2a As TreeNodeCollection
        Dim tn1b As TreeNode
        Dim tn2b As TreeNode
        Dim tns1c() As TreeNode
        Dim tns2c() As TreeNode
        Dim tns1d() As TreeNode
        Dim tns2d() As TreeNode

        tn1 = DateTime.Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds

        Form1.TreeView1.BeginUpdate()
        Form1.TreeView1.Nodes.Clear()
        Form1.TreeView2.BeginUpdate()
        Form1.TreeView2.Nodes.Clear()

        For elCount = 0 To BMLOrder.Count - 1
            bml = CType(BMLs.Item(BMLOrder.Item(elCount)), BookmarkList)

            tns1a = Form1.TreeView1.Nodes
            tns2a = Form1.TreeView2.Nodes

            If bml.Parent <> -1 Then
                tns1c = tns1a.Find(bml.Parent.ToString, True)

                If tns1c.Length > 0 Then
                    tns1a = tns1c(0).Nodes
                End If

                tns2c = tns2a.Find(bml.Parent.ToString, True)

                If tns2c.Length > 0 Then
                    tns2a = tns2c(0).Nodes
                End If
            End If

            If bml.Kind = "D" Then
                tn1b = tns1a.Add(bml.Number.ToString, bml.Title, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
                tn1b.Tag = NodeItemType.Folder

                tn2b = tns2a.Add(bml.Number.ToString, bml.Title, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
                tn2b.Tag = NodeItemType.Folder

            Else
                tn2b = tns2a.Add(bml.Number.ToString, bml.Title, ItemImage.Site, ItemImage.Site)
                tn2b.Tag = NodeItemType.File
            End If
        Next

        ' Walks the whole BMLOrder and expands each folder listed in ExpandNums, in both trees.
        For elCount = 0 To BMLOrder.Count - 1
            bml = CType(BMLs.Item(BMLOrder.Item(elCount)), BookmarkList)

            If ExpandNums.Contains(bml.Number) = True Then
                If bml.Kind = "D" Then
                    tns1d = Form1.TreeView1.Nodes.Find(bml.Number.ToString, True)
                    tns2d = Form1.TreeView2.Nodes.Find(bml.Number.ToString, True)

                    If tns1d.Length > 0 Then
                        tns1d(0).Expand()
                    End If

                    If tns2d.Length > 0 Then
                        tns2d(0).Expand()
                    End If
                End If
            End If
        Next

        If ExpandNums.Contains(0) = False Then
            ExpandNums.Add(0)
            Form1.TreeView1.Nodes(0).Expand()
        End If

        Form1.TreeView1.ShowRootLines = False

        Dim tns1e() As TreeNode
        Dim tns2e() As TreeNode

        tns1e = Form1.TreeView1.Nodes.Find(selNodeNum.ToString, True)
        tns2e = Form1.TreeView2.Nodes.Find(selNodeNum.ToString, True)

        ' TreeView2 is focused and its selection is expanded first; then TreeView1 takes focus
        ' last and scrolls its selection into view.
        Form1.TreeView2.Focus()

        If tns2e.Length > 0 Then

            Form1.TreeView2.SelectedNode = tns2e(0)
            Form1.TreeView2.SelectedNode.Expand()

        End If

        Form1.TreeView1.Focus()

        If tns1e.Length > 0 Then

            Form1.TreeView1.SelectedNode = tns1e(0)
            Form1.TreeView1.SelectedNode.EnsureVisible()
        End If

        Form1.TreeView1.EndUpdate()
        Form1.TreeView2.EndUpdate()

        tn2 = DateTime.Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds
    End Sub

    ''' <summary>
    ''' Same two-tree rebuild as above, except that placement depends on position rather than on
    ''' Parent -1: every entry after the first is attached by a search for its parent.
    ''' </summary>
    Public Sub ORG_ShowTreeViewSelNode(ByVal selNodeNum As Integer)
        Dim bml As BookmarkList
        Dim elCount As Integer
        Dim tns1() As TreeNode
        Dim tns2() As TreeNode
        Dim tn1 As Double
        Dim tn2 As Double
        Dim tns1a As TreeNodeCollection
        Dim tns2a As TreeNodeCollection
        Dim tn1b As TreeNode
        Dim tn2b As TreeNode
        Dim tns1c() As TreeNode
        Dim tns2c() As TreeNode
        Dim tns1d() As TreeNode
        Dim tns2d() As TreeNode

        tn1 = DateTime.Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds

        Form1.TreeView1.BeginUpdate()
        Form1.TreeView1.Nodes.Clear()
        Form1.TreeView2.BeginUpdate()
        Form1.TreeView2.Nodes.Clear()

        For elCount = 0 To BMLOrder.Count - 1
            bml = CType(BMLs.Item(BMLOrder.Item(elCount)), BookmarkList)

            tns1a = Form1.TreeView1.Nodes
            tns2a = Form1.TreeView2.Nodes

            ' The first entry is always added at the top level; later entries fall back to the top
            ' level only when no parent node is found.
            If elCount > 0 Then
                tns1c = tns1a.Find(bml.Parent.ToString, True)

                If tns1c.Length > 0 Then
                    tns1a = tns1c(0).Nodes
                End If

                tns2c = tns2a.Find(bml.Parent.ToString, True)

                If tns2c.Length > 0 Then
                    tns2a = tns2c(0).Nodes
                End If
            End If

            If bml.Kind = "D" Then
                tn1b = tns1a.Add(bml.Number.ToString, bml.Title, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
                tn1b.Tag = NodeItemType.Folder

                tn2b = tns2a.Add(bml.Number.ToString, bml.Title, ItemImage.ClosedFolder, ItemImage.OpenedFolder)
                tn2b.Tag = NodeItemType.Folder

            Else
                tn2b = tns2a.Add(bml.Number.ToString, bml.Title, ItemImage.Site, ItemImage.Site)
                tn2b.Tag = NodeItemType.File
            End If
        Next

        For elCount = 0 To BMLOrder.Count - 1
            bml = CType(BMLs.Item(BMLOrder.Item(elCount)), BookmarkList)

            If ExpandNums.Contains(bml.Number) = True Then
                If bml.Kind = "D" Then
                    tns1d = Form1.TreeView1.Nodes.Find(bml.Number.ToString, True)
                    tns2d = Form1.TreeView2.Nodes.Find(bml.Number.ToString, True)

                    If tns1d.Length > 0 Then
                        tns1d(0).Expand()
                    End If

                    If tns2d.Length > 0 Then
                        tns2d(0).Expand()
                    End If
                End If
            End If
        Next

        If ExpandNums.Contains(0) = False Then
            ExpandNums.Add(0)
            Form1.TreeView1.Nodes(0).Expand()
        End If

        Form1.TreeView1.ShowRootLines = False

        Dim tns1e() As TreeNode
        Dim tns2e() As TreeNode

        tns1e = Form1.TreeView1.Nodes.Find(selNodeNum.ToString, True)
        tns2e = Form1.TreeView2.Nodes.Find(selNodeNum.ToString, True)

        Form1.TreeView2.Focus()

        If tns2e.Length > 0 Then

            Form1.TreeView2.SelectedNode = tns2e(0)
            Form1.TreeView2.SelectedNode.Expand()

        End If

        Form1.TreeView1.Focus()

        If tns1e.Length > 0 Then

            Form1.TreeView1.SelectedNode = tns1e(0)
            Form1.TreeView1.SelectedNode.EnsureVisible()
        End If

        Form1.TreeView1.EndUpdate()
        Form1.TreeView2.EndUpdate()

        tn2 = DateTime.Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds
    End Sub

    ''' <summary>
    ''' Fills ListView1 with the direct children of folder selNumber in file order, one row each
    ''' with title, then "フォルダ" or the URL, then comment and number. It also recomputes
    ''' BMLsMaxNumber over every entry, not only the rows shown.
    ''' </summary>
    Public Sub ShowListView(ByVal selNumber As Integer)
        Dim bml As BookmarkList
        Dim elCount As Integer
        Dim lvi1 As ListViewItem
        Dim lvi2 As ListViewItem
        Dim selNum As Integer = -1

        Form1.ListView1.BeginUpdate()
        Form1.ListView1.Items.Clear()
        ' BMLsMaxNumber restarts at 0 because the loop scans all entries; for numbers 0, 4 and 9
        ' it ends as 9.
        BMLsMaxNumber = 0

        For elCount = 0 To BMLOrder.Count - 1
            bml = CType(BMLs.Item(BMLOrder.Item(elCount)), BookmarkList)

            If bml.Parent = selNumber Then
                If bml.Kind = "D" Then
                    lvi2 = New ListViewItem(bml.Title, ItemImage.ClosedFolder)
                    lvi2.SubItems.Add("フォルダ")
                Else
                    lvi2 = New ListViewItem(bml.Title, ItemImage.Site)
                    lvi2.SubItems.Add(bml.URL)
                End If

                lvi2.SubItems.Add(bml.Comment)
                lvi2.SubItems.Add(bml.Number)

                lvi1 = Form1.ListView1.Items.Add(lvi2)
                ' DispLVItemSelNum names the bookmark to reselect; its row index is only known
                ' once the row has been added.
                If bml.Number = DispLVItemSelNum Then
                    selNum = lvi1.Index
                End If

                If bml.Kind = "D" Then
                    lvi1.Tag = NodeItemType.Folder
                Else
                    lvi1.Tag = NodeItemType.File
                End If
            End If

            If bml.Number > BMLsMaxNumber Then
                BMLsMaxNumber = bml.Number
            End If
        Next

        Form1.ListView1.EndUpdate()

        ' Selection happens after EndUpdate; if the wanted bookmark is not a child of this folder,
        ' DispLVItemSelNum is cleared to -1 so it does not linger.
        If selNum >= 0 Then
            Form1.ListView1.Items.Item(selNum).Selected = True
            Form1.ListView1.Items.Item(selNum).EnsureVisible()
        Else
            DispLVItemSelNum = -1
        End If

        ' OpenNodeNum is the folder that ReadBMLFile loads from the root line and the open
        ' routines pass to ShowTreeViewSelNode.
        OpenNodeNum = selNumber
    End Sub

    ''' <summary>
    ''' Reads into fresh collections so a failed read leaves the current BMLs, BMLOrder and
    ''' ExpandNums unchanged. Clone makes shallow copies of the temporary collections. The Boolean
    ''' result comes back untyped, as Object.
    ''' </summary>
    Public Function ProcNewReadBMLFile(ByVal filePath As String)
        Dim tmpBMLOrder As New ArrayList
        Dim tmpBMLs As New Hashtable
        Dim tmpExpandNums As New ArrayList
        Dim retVal As Boolean

        retVal = ReadBMLFile(filePath, "new", tmpBMLOrder, tmpBMLs, tmpExpandNums)

        If retVal = True Then
            BMLOrder = CType(tmpBMLOrder.Clone, ArrayList)
            BMLs = CType(tmpBMLs.Clone, Hashtable)
            ExpandNums = CType(tmpExpandNums.Clone, ArrayList)
        Else
            ShowMessage("読込みエラーが発生しました")
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Each line holds up to ten tab-separated columns: number, kind ("D" for folder), parent,
    ''' title, URL, comment, register time, modify time, visit time and visit count. Any failure
    ''' (unreadable file, bad number, duplicate number, non-root first line) gives False, and the
    ''' caller discards the partly filled collections.
    ''' </summary>
    Public Function ReadBMLFile(ByVal filePath As String, ByVal mode As String, ByRef tmpBMLOrder As ArrayList, ByRef tmpBMLs As Hashtable, ByRef tmpExpandNums As ArrayList)
        Dim sr As IO.StreamReader = Nothing
        Dim bml As BookmarkList
        Dim elCount As Integer = 0
        Dim colNum As Integer
        Dim line As String
        Dim fields As String()
        Dim cols As String()
        Dim comment As String
        Dim retVal As Boolean = True
        Dim i As Integer
        Dim trialEndFlag As Integer = 0

        Try
            sr = New StreamReader(filePath, Encoding.GetEncoding("UTF-8"))

            Try
                Do Until sr.EndOfStream
                    If TrialFlag = 1 AndAlso elCount > TrialLimitNum - 1 Then
                        trialEndFlag = 1
                        Exit Do
                    End If

                    line = sr.ReadLine()
                    ' The array is re-created for each line so no value carries over from the
                    ' previous line.
                    ReDim fields(9)
                    cols = line.Split(vbTab)

                    ' Missing trailing columns get defaults: "0" for the numeric columns 0, 2 and
                    ' 6 to 9, and "" for the others. So the line "7, D, 0, News" gets an empty URL
                    ' and comment and zero times.
                    For colNum = 0 To UBound(fields)
                        If colNum > cols.Length - 1 Then
                            Select Case colNum
                                Case 0, 2, 6 To 9
                                    fields(colNum) = 0
                                Case Else
                                    fields(colNum) = ""
                            End Select
                        Else
                            fields(colNum) = cols(colNum)
                        End If
                    Next

                    ' The first line is the root; its time and count fields are not read from the
                    ' file.
                    If elCount = 0 Then
                        bml.Number = CInt(fields(0))
                        bml.Kind = fields(1)
                        bml.Parent = CInt(fields(2))
                        bml.Title = fields(3)

                        ' Raising InvalidCastException routes a file whose first line is not
                        ' number 0 into the catch below, so the read fails.
                        If bml.Number <> 0 Then
                            Throw (New InvalidCastException)
                        End If

                        ' Column 4 of the root has the form "open#n,n,...". For example,
                        ' "12#0,3,7" sets OpenNodeNum to 12 and lists 0, 3 and 7 as expanded;
                        ' "12#" lists none.
                        ' OpenNodeNum is written to the module field at once, even if a later line
                        ' makes the read fail.
                        If Not String.IsNullOrEmpty(fields(4)) Then
                            Dim noString() As String = fields(4).Split(CChar(","))
                            If Not String.IsNullOrEmpty(noString(0)) Then
                                ' The first item must contain "#"; otherwise reading hantei(1)
                                ' throws, and the read returns False.
                                Dim hantei() As String = noString(0).Split(CChar("#"))
                                If Not String.IsNullOrEmpty(hantei(0)) Then
                                    OpenNodeNum = CInt(hantei(0))
                                    noString(0) = hantei(1)
                                End If
                            End If

                            ' The expanded-folder list is collected only in "new" mode; other
                            ' modes skip it.
                            If mode = "new" Then

                                For i = 0 To noString.Length - 1
                                    If noString(i) <> "" Then tmpExpandNums.Add(CInt(noString(i)))
                                Next
                            End If
                        End If

                        bml.URL = ""

                        comment = fields(5)
                        ' Comments are saved with NUL in place of line breaks so each entry stays
                        ' on one line; here each NUL becomes CR LF again.
                        comment = Regex.Replace(comment, vbNullChar, vbCrLf)
                        bml.Comment = comment
                    Else
                        bml.Number = CInt(fields(0))
                        bml.Kind = fields(1)
                        bml.Parent = CInt(fields(2))
                        bml.Title = fields(3)
                        bml.URL = fields(4)

                        comment = fields(5)
                        comment = Regex.Replace(comment, vbNullChar, vbCrLf)
                        bml.Comment = comment

                        ' CInt on text that is not a number throws InvalidCastException, which
                        ' fails the whole read.
                        bml.RegistTime = CInt(fields(6))
                        bml.ModifyTime = CInt(fields(7))
                        bml.VisitTime = CInt(fields(8))
                        bml.VisitCount = CInt(fields(9))
                    End If

                    tmpBMLOrder.Add(bml.Number)
                    ' Hashtable.Add throws ArgumentException on a duplicate number, so a file that
                    ' repeats a number is rejected.
                    tmpBMLs.Add(bml.Number, bml)

                    elCount += 1
                Loop
                ' A file without even the root line holds no bookmark set.
                If elCount = 0 Then
                    retVal = False
                End If
            Catch ex1 As InvalidCastException
                retVal = False
            Catch ex2 As ArgumentException
                retVal = False
            Catch ex3 As Exception
                retVal = False
            Finally
                ' The reader is closed in the inner block and disposed in the outer one; disposing
                ' a StreamReader after Close does no further work.
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        Catch ex As Exception
            ' This outer handler catches failures in opening the reader itself, such as a missing
            ' file or denied access.
            retVal = False
        Finally
            If Not sr Is Nothing Then
                sr.Dispose()
            End If
        End Try

        If trialEndFlag = 1 Then
            ShowMessage(TrialMessage1)
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Opens a given bookmark file path. An empty path is ignored silently, while a missing file or
    ''' a wrong extension shows a message; only then does it offer to save pending edits before
    ''' reading.
    ''' </summary>
    Public Sub ProcOpenRegBmFile(ByVal path As String)
        If String.IsNullOrEmpty(path) Then
            Exit Sub
        End If

        If IO.File.Exists(path) = False Then
            ShowMessage("ファイルが存在しません")
            Exit Sub
        End If

        If IO.Path.GetExtension(path) <> PathExt Then
            ShowMessage("ファイル形式が違います")
            Exit Sub
        End If

        Dim openFlag As Boolean

        Dim saveBfrOpen As Boolean
        saveBfrOpen = ProcSaveBeforeOpen()

        If saveBfrOpen = False Then
            Exit Sub
        End If

        ' The file is checked again because the save prompt can take time, and the file may be
        ' gone when the read starts.
        If System.IO.File.Exists(path) Then
            openFlag = ProcNewReadBMLFile(path)

            If openFlag = True Then
                ' Any open search window is disposed before the newly loaded set is shown.
                If Not (SearchForm Is Nothing) Then
                    If SearchForm.IsDisposed = False Then
                        SearchForm.Dispose()
                    End If
                End If

                ' BMLFilePath changes only after a successful read, so later saves go to the newly
                ' opened file and never to a file that failed to load.
                BMLFilePath = path
                ProcInitEditBMLsCount()
                ShowTreeViewSelNode(OpenNodeNum)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a file to open. The save prompt comes before the file dialog, so edits
    ''' may be saved even if the user then cancels the dialog.
    ''' </summary>
    Public Sub ProcOpenFile()
        Dim openFlag As Boolean
        Dim fd As New OpenFileDialog()
        Dim retStr As String

        Dim saveBfrOpen As Boolean
        saveBfrOpen = ProcSaveBeforeOpen()

        If saveBfrOpen = False Then
            Exit Sub
        End If

        fd.Filter = DialogFilter
        fd.DefaultExt = DialogDefaultExt

        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            retStr = fd.FileName

            ' Only the name chosen in the dialog is checked against PathExt; a wrong extension
            ' stops the open after the save prompt has already run.
            If IO.Path.GetExtension(retStr) <> PathExt Then
                ShowMessage("ファイル形式が違います")
                Exit Sub
            End If

            If System.IO.File.Exists(retStr) Then
                openFlag = ProcNewReadBMLFile(retStr)

                If openFlag = True Then
                    If Not (SearchForm Is Nothing) Then
                        If SearchForm.IsDisposed = False Then
                            SearchForm.Dispose()
                        End If
                    End If

                    BMLFilePath = retStr
                    ProcInitEditBMLsCount()
                    ShowTreeViewSelNode(OpenNodeNum)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when opening may go ahead. The save prompt appears only when EditBMLsCount is
    ''' positive and a set is loaded. Yes continues only if saving succeeds, No continues without
    ''' saving, and any other result, such as cancel, returns False.
    ''' </summary>
    Public Function ProcSaveBeforeOpen()
        Dim saveBfrOpenFlag As Boolean = False
        Dim saveOpenFlag = False
        Dim path = BMLFilePath

        If EditBMLsCount > 0 AndAlso BMLs.Count > 0 Then
            Dim f As New frmFinConfSave

            Select Case f.ShowDialog(Form1)
                Case System.Windows.Forms.DialogResult.Yes

                    saveOpenFlag = ProcSaveAndSaveAs(path)
                    If saveOpenFlag = True Then 'saveAndSaveAsで保存に成功した場合
                        saveBfrOpenFlag = True
                    End If

                Case System.Windows.Forms.DialogResult.No

                    saveBfrOpenFlag = True

            End Select
        Else
            saveBfrOpenFlag = True
        End If

        Return saveBfrOpenFlag
    End Function

    ''' <summary>
    ''' Saves to the current path through ProcSaveAndSaveAs, which asks for a file name when that
    ''' path is empty, missing or has another extension. Nothing is written when no bookmarks are
    ''' loaded.
    ''' </summary>
    Public Sub ProcSaveFile()
        Dim path = BMLFilePath
        Dim saveSaveAndSaveAs As Boolean

        If BMLs.Count > 0 Then
            saveSaveAndSaveAs = ProcSaveAndSaveAs(path)

            If saveSaveAndSaveAs = False Then
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always asks for a file name, starting from the current file. BMLFilePath changes to the new
    ''' name only if WriteBMLFile succeeds.
    ''' </summary>
    Public Sub ProcSaveAsFile()
        Dim sf As New SaveFileDialog
        Dim path = ""
        Dim saveBmlFile As Boolean = False

        If BMLs.Count > 0 Then
            sf.InitialDirectory = BMLFilePath
            sf.FileName = BMLFilePath
            sf.Filter = DialogFilter
            sf.DefaultExt = DialogDefaultExt

            If sf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                path = sf.FileName
                saveBmlFile = WriteBMLFile(path)

                If saveBmlFile = True Then
                    BMLFilePath = path
                    ProcInitEditBMLsCount()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves silently to an existing file when AutoSaveFlag is 1. A path that does not exist does
    ''' nothing and opens no dialog, while an existing file with another extension shows a message.
    ''' </summary>
    Public Sub PreProcWriteBMLFile(ByVal path As String)
        Dim saveBmlFile As Boolean = False

        If File.Exists(path) = True Then
            If IO.Path.GetExtension(path) <> PathExt Then
                ShowMessage("拡張子が違います")
                Exit Sub
            End If

            If AutoSaveFlag = 1 Then
                saveBmlFile = WriteBMLFile(path)

                If saveBmlFile = True Then
                    ProcInitEditBMLsCount()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes straight to path when it is non-empty, exists and has the PathExt extension;
    ''' otherwise it shows a save dialog. For a new set, BMLFilePath is empty, so the dialog is
    ''' shown. It returns False when the dialog is cancelled or the write fails.
    ''' </summary>
    Public Function ProcSaveAndSaveAs(ByVal path As String)
        Dim saveBmlFile As Boolean = False
        Dim sf As New SaveFileDialog

        If String.IsNullOrEmpty(path) = False AndAlso File.Exists(path) _
                                        AndAlso IO.Path.GetExtension(path) = PathExt Then
            saveBmlFile = WriteBMLFile(path)

            If saveBmlFile = True Then
                ProcInitEditBMLsCount()
            End If
        Else
            sf.Filter = DialogFilter
            sf.DefaultExt = DialogDefaultExt

            If sf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                path = sf.FileName
                saveBmlFile = WriteBMLFile(path)

                If saveBmlFile = True Then
                    ' Only the dialog branch updates BMLFilePath; the direct branch keeps writing
                    ' to the same path.
                    BMLFilePath = path
                    ProcInitEditBMLsCount()
                End If
            End If
        End If

        Return saveBmlFile
    End Function

End Module
