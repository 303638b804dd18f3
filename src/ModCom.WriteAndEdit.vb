' Keeps bookmarks in two shared structures: BMLs maps a bookmark number to its BookmarkList entry,
' and BMLOrder lists the numbers in file and display order, with each folder's descendants in the
' entries just after it. WriteBMLFile writes BMLOrder to a tab-separated UTF-8 file. The move,
' cut, copy and delete routines first collect the selected items plus their descendants from that
' contiguous run, then remove them from BMLOrder and, for a move, reinsert them at an index worked
' out from the drop target. A move ends by reselecting a tree node, calling ProcAddEditBMLsCount
' and writing the file through PreProcWriteBMLFile.
Option Explicit On
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text

Partial Module ModCom
#Region "BML構造体,グローバル変数"

    'ListViewで選択した項目＝TreeViewで選択中のノード＝対象フォルダの位置を保持する変数

    'LV上でカット＆コピーした時に保持する変数
#End Region


    'データ書込み
    Public Function WriteBMLFile(ByVal filePath As String)
        ' Writes one line per BMLOrder entry in that order, so a number present in BMLs but
        ' missing from BMLOrder is not saved. Returns True only when the loop finishes without an
        ' exception, including when the trial limit cuts the output short.
        Dim addBML As BookmarkList

        Dim wRet As Boolean = False
        ' Set to 1 when the trial limit stops the loop, so the warning is shown after the file is
        ' closed.
        Dim trialF As Integer = 0

        Dim sw As StreamWriter = Nothing

        ' The outer Try catches failures while opening the file in the StreamWriter constructor,
        ' and the inner Try catches failures while writing. Both show the same message and leave
        ' wRet False.
        Try
            '書き込みファイルを開く(UTF-8で書き込む)
            sw = New StreamWriter(filePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
            Try
                For i = 0 To BMLOrder.Count - 1
                    '登録件数がトライアル制限を超えたらフラグ立ててループを抜ける
                    If TrialFlag = 1 AndAlso i > TrialLimitNum - 1 Then
                        trialF = 1
                        Exit For
                    End If

                    ' The order comes from BMLOrder and the data from BMLs, so every number in
                    ' BMLOrder must have an entry in BMLs.
                    addBML = CType(BMLs(BMLOrder(i)), BookmarkList)

                    Dim lineData As String

                    ' The first record has a different layout. In the column that other records
                    ' use for the URL, it stores OpenNodeNum, then "#", then the expanded node
                    ' numbers joined with commas. It has no time or count fields.
                    If i = 0 Then
                        Dim expandNumsStr As String = ""

                        '現在展開中のノード番号を取得
                        If ExpandNums.Count > 0 Then
                            For j = 0 To ExpandNums.Count - 1
                                ' Expanded numbers no longer in BMLOrder are skipped. With
                                ' OpenNodeNum 5 and ExpandNums {3,7,9}, where 9 has been deleted,
                                ' the field is "5#3,7".
                                If BMLOrder.Contains(ExpandNums(j)) Then
                                    If expandNumsStr <> "" Then
                                        expandNumsStr += ","
                                    End If
                                    expandNumsStr += ExpandNums(j).ToString()
                                End If
                            Next
                        End If

                        Dim comment1 As String = addBML.Comment
                        ' A line break in a comment (CR+LF, or LF as a multiline TextBox gives
                        ' under Mono) is replaced by a null character so each record stays on
                        ' one line.
                        comment1 = Regex.Replace(comment1, "\r?\n", vbNullChar)
                        ' Six tab-separated fields: number, kind, parent, title, open/expanded
                        ' state and comment.
                        lineData = CType(addBML.Number, String) + vbTab + addBML.Kind + vbTab + _
                                                                     CType(addBML.Parent, String) + vbTab + _
                                                                     addBML.Title + vbTab + _
                                                                     CType(OpenNodeNum, String) + "#" + _
                                                                     expandNumsStr + vbTab + comment1
                    Else
                        Dim comment1 As String = addBML.Comment
                        comment1 = Regex.Replace(comment1, "\r?\n", vbNullChar)
                        ' Ten tab-separated fields: number, kind, parent, title, URL, comment,
                        ' registration time, modification time, visit time and visit count.
                        lineData = CType(addBML.Number, String) + vbTab + addBML.Kind + vbTab + _
                                                                     CType(addBML.Parent, String) + vbTab + _
                                                                     addBML.Title + vbTab + _
                                                                     addBML.URL + vbTab + comment1 + vbTab + _
                                                                     CType(addBML.RegistTime, String) + vbTab + _
                                                                     CType(addBML.ModifyTime, String) + vbTab + _
                                                                     CType(addBML.VisitTime, String) + vbTab + _
                                                                     CType(addBML.VisitCount, String)
                    End If

                    'ファイル書込み
                    sw.WriteLine(lineData)
                Next

                '正常終了
                wRet = True
            Catch ex As Exception
                ShowMessage("書込みエラーが発生しました")
            Finally
                'ファイル閉じる
                If sw IsNot Nothing Then
                    sw.Close()
                End If
            End Try
        Catch ex As Exception
            ShowMessage("書込みエラーが発生しました")
        Finally
            If sw IsNot Nothing Then
                sw.Dispose()
            End If
        End Try

        'トライアル期間警告メッセージ表示
        If trialF = 1 Then
            ' TrialMessage1 is shown even when the write succeeded.
            ShowMessage(TrialMessage1)
        End If

        Return wRet
    End Function

    'TreeView上のすべてのサブノードを取得
    Public Function GetAllSubNodes(ByVal Nodes As TreeNodeCollection) As ArrayList
        ' Pre-order depth-first listing: each node comes right before its descendants. For A with
        ' children B (which holds C) and D, the result is A, B, C, D. The node that owns Nodes is
        ' not included.
        Dim aNodes As New ArrayList
        For Each oSubNode As TreeNode In Nodes
            aNodes.Add(oSubNode)
            If oSubNode.GetNodeCount(False) > 0 Then
                aNodes.AddRange(GetAllSubNodes(oSubNode.Nodes))
            End If
        Next
        Return aNodes
    End Function

    'ドロップ対象（dstNode）のTreeNodeの上下を判定する
    Public Function GetTreeNodeMarkerPosition(ByVal dstNode As TreeNode, ByVal clientPoint As Point)
        ' Bounds is in TreeView client coordinates, so clientPoint must be client-relative too.
        ' The second argument is the pointer's offset inside the node row.
        Dim rectDstNode As Rectangle = dstNode.Bounds

        Return GetTreeNodeMarkerPosition2(rectDstNode.Height, clientPoint.Y - rectDstNode.Top, CType(IsFolderNode(dstNode), Boolean))
    End Function
    ''' <summary>
    ''' A folder row has three zones, because dropping onto a folder can mean "into it". With height
    ''' 16: lim1 = 4 and lim2 = 12, so y 0–3 gives Upper, 4–11 gives Self and 12 or more gives
    ''' Lower. A bookmark row splits at 8 into Upper and Lower only.
    ''' </summary>
    Private Function GetTreeNodeMarkerPosition2(ByVal height As Integer, ByVal y As Integer, ByVal isFolder As Boolean)
        Dim lim1 As Double 'ドロップ領域の上下の区切りを示すための値
        Dim lim2 As Double 'ドロップ領域の上下の区切りを示すための値

        If isFolder = True Then
            'フォルダの時
            lim1 = height / 4
            lim2 = height * 3 / 4
            If y < lim1 Then
                Return TreeNodeMarkerPosition.Upper
            ElseIf y < lim2 Then
                Return TreeNodeMarkerPosition.Self
            Else
                Return TreeNodeMarkerPosition.Lower
            End If
        Else
            'ブックマークの時
            lim1 = height / 2
            If y < lim1 Then
                Return TreeNodeMarkerPosition.Upper
            Else
                Return TreeNodeMarkerPosition.Lower
            End If
        End If
    End Function

    'ListViewItemの上下を判定する（フォルダならLVItemMarkerPosition.Selfも返す）
    Public Function GetLVItemMarkerPosition(ByVal dstItem As ListViewItem, ByVal clientPoint As Point)
        ' Uses the same client-coordinate offset as the tree version, applied to the ListViewItem
        ' bounds.
        Dim rectDstItem As Rectangle = dstItem.Bounds

        Return GetLVItemMarkerPosition2(rectDstItem.Height, clientPoint.Y - rectDstItem.Top, CType(IsFolderItemForLV(dstItem), Boolean))
    End Function
    ''' <summary>
    ''' Same zone split as GetTreeNodeMarkerPosition2, returning LVItemMarkerPosition values. With
    ''' height 20, a folder gives Upper below 5, Self below 15 and Lower from 15 up.
    ''' </summary>
    Public Function GetLVItemMarkerPosition2(ByVal height As Integer, ByVal y As Integer, ByVal isFolder As Boolean)
        Dim lim1 As Double 'ドロップ領域の上下の区切りを示すための値
        Dim lim2 As Double 'ドロップ領域の上下の区切りを示すための値

        If isFolder Then
            'フォルダの時
            lim1 = height / 4
            lim2 = height * 3 / 4
            If y < lim1 Then
                Return LVItemMarkerPosition.Upper
            ElseIf y < lim2 Then
                Return LVItemMarkerPosition.Self
            Else
                Return LVItemMarkerPosition.Lower
            End If
        Else
            'ブックマークの時
            lim1 = height / 2
            If y < lim1 Then
                Return LVItemMarkerPosition.Upper
            Else
                Return LVItemMarkerPosition.Lower
            End If
        End If
    End Function

    'ListViewのアイテムが表すモノがフォルダかどうかを返す
    Public Function IsFolderItemForLV(ByVal lvi As ListViewItem)
        ' Tag must hold a value convertible to NodeItemType. The Boolean comes back untyped, which
        ' is why callers wrap it in CType.
        Dim nodeItem As New MyNodeItem(CType(lvi.Tag, NodeItemType))
        If nodeItem.ItemType = NodeItemType.Folder Then
            Return True
        End If
        Return False
    End Function
    'TreeNodeが扱うモノがフォルダかどうかを返す
    Private Function IsFolderNode(ByVal tn As TreeNode)
        ' Same check as IsFolderItemForLV, applied to a TreeNode's Tag.
        Dim nodeItem As New MyNodeItem(CType(tn.Tag, NodeItemType))
        If nodeItem.ItemType = NodeItemType.Folder Then
            Return True
        End If
        Return False
    End Function

    '第2引数subNodeが第1引数parentNodeの配下に含まれているかどうかを返す
    Public Function IsSubNode(ByVal parentNode As TreeNode, ByVal subNode As TreeNode)
        Dim tn As TreeNode

        ' Starts from the parent, so a node is not counted as its own sub-node. A top-level
        ' subNode gives False at once.
        tn = subNode.Parent
        While Not tn Is Nothing
            If tn Is parentNode Then
                Return True
            End If
            tn = tn.Parent
        End While

        Return False
    End Function

    'オープン時のTreeViewの展開処理用
    'TreeViewの指定された位置のtreenodeのサブノードを取得
    Public Function GetAllSubNodeNumFromTV2(ByVal Node As TreeNode) As ArrayList
        Dim aNodes As New ArrayList

        ' Node.Name must be a numeric string holding the bookmark number, or the conversion
        ' throws. The node itself comes first, followed by its descendants in pre-order.
        aNodes.Add(CType(Node.Name, Integer))

        aNodes.AddRange(GetAllSubNodeNumFromTV2_2(Node.Nodes))

        Return aNodes
    End Function
    Private Function GetAllSubNodeNumFromTV2_2(ByVal Nodes As TreeNodeCollection) As ArrayList
        Dim aNodes As New ArrayList
        For Each oSubNode As TreeNode In Nodes
            aNodes.Add(CType(oSubNode.Name, Integer))
            If oSubNode.GetNodeCount(False) > 0 Then
                aNodes.AddRange(GetAllSubNodeNumFromTV2_2(oSubNode.Nodes))
            End If
        Next
        Return aNodes
    End Function

    'データの追加時、BMLOrderのどの位置に挿入すればよいかを取得
    Public Function GetIndexOfBMLOrderForAddData(ByVal node As TreeNode)
        ' The insertion point is the BMLOrder position of the first tree node after node's whole
        ' subtree. If no such node exists, the position is BMLOrder.Count, so the new data is
        ' appended.
        Dim ret As Integer
        Dim nextNode As TreeNode
        nextNode = CType(GetNextNode(node), TreeNode)
        If nextNode Is Nothing Then
            ret = BMLOrder.Count
        Else
            ret = BMLOrder.IndexOf(CType(nextNode.Name, Integer))
        End If
        Return ret
    End Function

    'データの追加時、BMLOrderのどの位置に挿入すればよいかを取得
    Public Function GetNextIndexOfBMLOrderForAddData(ByVal num As Integer)
        ' Bookmark number num: a plain bookmark gives the index right after it. A folder gives the
        ' first later index whose Parent is one of the folder's ancestors, which is the index just
        ' past the folder's subtree. An unknown num, or no such later entry, gives BMLOrder.Count.
        Dim Bml1 As BookmarkList
        Dim ret As Integer
        Dim idx As Integer
        Dim kindStr As String

        'ブックマーク場所を取得
        idx = BMLOrder.IndexOf(num)

        ret = -1

        If idx < 0 Then
            ret = BMLOrder.Count
        Else
            Bml1 = CType(BMLs(num), BookmarkList)
            kindStr = Bml1.Kind
            ' Example order 0,1,2,3,4,5, with 1 and 3 as folders, 1 in 0, 2 and 3 in 1, 4 in 3 and
            ' 5 in 0. For folder 3, the ancestors are {1,0}. Entry 4 has parent 3 and does not
            ' match. Entry 5 has parent 0 and matches, so the result is index 5.
            If kindStr = "D" Then
                'フォルダ内にいるか判定
                Dim parentNums As New ArrayList
                GetAllParentNums(parentNums, num)
                Dim parentNum As Integer
                For i = idx + 1 To BMLOrder.Count - 1
                    Bml1 = CType(BMLs(BMLOrder(i)), BookmarkList)
                    parentNum = Bml1.Parent
                    If parentNums.IndexOf(parentNum) >= 0 Then
                        ret = i
                        Exit For
                    End If
                Next
            Else
                ret = idx + 1
            End If
            If ret = -1 Then ret = BMLOrder.Count
        End If

        Return ret
    End Function

    'データの追加時、BMLOrderのどの位置に挿入すればよいかを取得用
    Public Sub GetAllParentNums(ByRef parentNums As ArrayList, ByVal num As Integer)
        ' Scans BMLOrder upward from num. Each time it meets the number it is looking for as a
        ' parent, it records that number and starts looking for that entry's own parent. This
        ' relies on every ancestor appearing before its descendants. In the example order above,
        ' folder 3 yields 1, then 0.
        Dim Bml1 As BookmarkList

        Dim stNum As Integer
        Dim idx As Integer
        Dim parentNum As Integer

        Dim beforeNum As Integer
        Dim beforePNum As Integer

        Dim i As Integer
        Bml1 = CType(BMLs(num), BookmarkList)
        stNum = Bml1.Parent

        idx = BMLOrder.IndexOf(num)

        beforeNum = num
        beforePNum = stNum

        '自身より上から調べていく
        For i = idx - 1 To 0 Step -1
            Bml1 = CType(BMLs(BMLOrder(i)), BookmarkList)
            parentNum = Bml1.Number

            If parentNum = beforePNum Then
                parentNums.Add(parentNum)
                beforeNum = parentNum
                Bml1 = CType(BMLs(beforeNum), BookmarkList)
                beforePNum = Bml1.Parent
            End If
        Next
    End Sub

    'ListViewの選択項目のサブアイテムを取得
    Public Sub GetSubItem(ByRef moveBMLs As Hashtable, ByRef moveBMLOrder As ArrayList, ByRef numbers As Integer(), ByVal newParent As Integer)
        ' Each selected item gets newParent as its Parent. The changed bml1 is what goes into
        ' moveBMLs, and ProcMoveAndRebuildBMLData later writes those entries back into BMLs.
        ' numbers must not hold an item that also lies under another selected folder, because
        ' Hashtable.Add throws on a repeated key.
        Dim bml1 As BookmarkList
        For i = 0 To numbers.Count - 1
            bml1 = CType(BMLs(numbers(i)), BookmarkList)

            bml1.Parent = newParent

            moveBMLOrder.Add(bml1.Number)
            moveBMLs.Add(bml1.Number, bml1)

            If bml1.Kind = "D" Then
                '子要素の数を調査する
                Dim idx As Integer
                idx = BMLOrder.IndexOf(numbers(i))
                ' Descendants are only the entries just after the folder whose Parent chain leads
                ' back to it.
                GetSubItemSub(moveBMLs, moveBMLOrder, numbers(i), idx + 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Collects consecutive entries from index cnt whose Parent is parent, stopping at the first
    ''' that differs. Because cnt is ByRef, the recursive call advances it past a nested folder's
    ''' subtree. Then cnt - 1 and i = cnt make the loop resume right after that subtree.
    ''' </summary>
    Public Sub GetSubItemSub(ByRef moveBMLs As Hashtable, ByRef moveBMLOrder As ArrayList, ByVal parent As Integer, ByRef cnt As Integer)
        Dim bml1 As BookmarkList
        For i = cnt To BMLOrder.Count - 1
            bml1 = CType(BMLs(BMLOrder(i)), BookmarkList)

            If bml1.Parent <> parent Then
                Exit For
            End If

            moveBMLOrder.Add(bml1.Number)
            moveBMLs.Add(bml1.Number, bml1)

            If bml1.Kind = "D" Then
                '子ブックマークを取得
                cnt = cnt + 1
                ' Trace on the example order for folder 1 with cnt 2: it adds 2, then adds 3. The
                ' recursion adds 4 and stops at 5, leaving cnt at 5. cnt becomes 4, i becomes 4
                ' and cnt becomes 5, so the next pass checks entry 5, whose parent is 0, and ends
                ' the loop. The result is 2, 3, 4.
                GetSubItemSub(moveBMLs, moveBMLOrder, bml1.Number, cnt)
                cnt = cnt - 1
                i = cnt
            End If

            cnt = cnt + 1
        Next
    End Sub

    'データの移動＆BMLsとBMLOrderの再構築
    Public Sub ProcMoveAndRebuildBMLData(ByVal numbers As Integer(), ByVal dstNumInt As Integer, ByVal dstFlag As Integer, ByVal dstParent As Integer, ByVal ctrlFlag As String)
        ' dstFlag 1 makes dstNumInt the new parent and inserts after its subtree. dstFlag 2
        ' inserts just before dstNumInt. Any other value inserts after dstNumInt's subtree. For
        ' both of the other values, the parent is dstParent, and a TreeView dstParent of -1
        ' becomes 0.
        Dim moveBMLOrder As ArrayList
        Dim moveBMLs As Hashtable
        Dim idx1, newParentNum, selNodeNum As Integer

        Dim bml1 As BookmarkList

        'ドロップ先（Dst）とドロップするノードのチェック
        moveBMLOrder = New ArrayList
        moveBMLs = New Hashtable

        'ブックマークリストの効率化改善
        If dstFlag = 1 Then
            newParentNum = dstNumInt
        ElseIf dstFlag = 2 Then
            If ctrlFlag = "TV" AndAlso dstParent = -1 Then
                newParentNum = 0
            Else
                newParentNum = dstParent
            End If
        Else
            If ctrlFlag = "TV" AndAlso dstParent = -1 Then
                newParentNum = 0
            Else
                newParentNum = dstParent
            End If
        End If

        'moveBMLOrderにすべて移動するノードの情報を集める
        GetSubItem(moveBMLs, moveBMLOrder, numbers, newParentNum)

        ' BMLOrderから移動元ノード削除
        For i = 0 To moveBMLOrder.Count - 1
            ' Removal comes before the insert index is computed, so that index already accounts
            ' for the shorter list.
            BMLOrder.Remove(moveBMLOrder(i))
        Next


        ' BMLOrder上かつ、ドロップ後の位置にインサートする
        If dstFlag = 1 Then 'ドロップ対象がフォルダまたはブックマーク（子に直接ドロップではない）
            idx1 = CType(GetNextIndexOfBMLOrderForAddData(dstNumInt), Integer)
        ElseIf dstFlag = 2 Then  'ドロップ対象が階層上にあるフォルダ、または一番外側の場所にあるフォルダ（子に直接ドロップ）
            idx1 = BMLOrder.IndexOf(dstNumInt)
        Else
            idx1 = CType(GetNextIndexOfBMLOrderForAddData(dstNumInt), Integer)
        End If

        ' Inserting at idx1 + i keeps the moved block in its collected order. For example, idx1 =
        ' 2 with three items places them at 2, 3 and 4. An idx1 at or past the end appends them
        ' instead.
        For i = 0 To moveBMLOrder.Count - 1
            If idx1 >= BMLOrder.Count Then
                BMLOrder.Add(moveBMLOrder(i))
            Else
                BMLOrder.Insert(idx1 + i, moveBMLOrder(i))
            End If
        Next

        'Hashtableの更新
        ' Writes the collected entries back into BMLs, so the changed Parent values are what BMLs
        ' holds for the moved items.
        For i = 0 To moveBMLOrder.Count - 1
            ' Remove followed by Add replaces each moved number's entry, which avoids the
            ' exception Add throws for an existing key.
            If BMLOrder.IndexOf(moveBMLOrder(i)) >= 0 Then
                BMLs.Remove(moveBMLOrder(i))
                BMLs.Add(moveBMLOrder(i), moveBMLs(moveBMLOrder(i)))
            End If
        Next


        DispLVItemSelNum = numbers(0)
        bml1 = CType(BMLs(numbers(0)), BookmarkList)

        ' From the tree, a moved folder becomes the selected node itself. In every other case, the
        ' folder that received the items is shown.
        If ctrlFlag = "TV" Then
            If bml1.Kind = "D" Then
                selNodeNum = numbers(0)
            Else
                selNodeNum = newParentNum
            End If
        Else
            selNodeNum = newParentNum
        End If

        'ノード選択表示とBMLファイル書込み
        ShowTreeViewSelNode(selNodeNum)

        ProcAddEditBMLsCount()

        ' The file is written only after BMLOrder and BMLs both reflect the move.
        PreProcWriteBMLFile(ModCom.BMLFilePath)

    End Sub
    ''' <summary>
    ''' Same move steps, but BMLs is rebuilt from scratch in BMLOrder order instead of being updated
    ''' entry by entry.
    ''' </summary>
    Public Sub OLD_ProcMoveAndRebuildBMLData(ByVal numbers As Integer(), ByVal dstNumInt As Integer, ByVal dstFlag As Integer, ByVal dstParent As Integer, ByVal ctrlFlag As String)
        Dim moveBMLOrder As ArrayList
        Dim moveBMLs, newBMLs As Hashtable
        Dim idx1, newPIdx, selPIdx As Integer

        Dim bml1 As BookmarkList

        Dim s1, e1 As Double
        Dim s2, e2 As Double
        Dim s3, e3 As Double
        Dim s4, e4 As Double
        Dim s5, e5 As Double
        Dim s6, e6 As Double
        Dim s7, e7 As Double
        Dim s8, e8 As Double

        s1 = 0
        e1 = 0
        s2 = 0
        e2 = 0
        s3 = 0
        e3 = 0
        s4 = 0
        e4 = 0
        s5 = 0
        e5 = 0
        s6 = 0
        e6 = 0
        s7 = 0
        e7 = 0
        s8 = 0
        e8 = 0


        'ドロップ先（Dst）とドロップするノードのチェック
        s1 = Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds
        newBMLs = New Hashtable
        moveBMLOrder = New ArrayList
        moveBMLs = New Hashtable

        'ブックマークリストの効率化改善
        If dstFlag = 1 Then
            newPIdx = dstNumInt
        ElseIf dstFlag = 2 Then
            If ctrlFlag = "TV" AndAlso dstParent = -1 Then
                newPIdx = 0
            Else
                newPIdx = dstParent
            End If
        Else
            If ctrlFlag = "TV" AndAlso dstParent = -1 Then
                newPIdx = 0
            Else
                newPIdx = dstParent
            End If
        End If

        'moveBMLOrderにすべて移動するノードの情報を集める
        GetSubItem(moveBMLs, moveBMLOrder, numbers, newPIdx)

        ' BMLOrderから移動元ノード削除
        For i = 0 To moveBMLOrder.Count - 1
            BMLOrder.Remove(moveBMLOrder(i))
        Next

        ' BMLOrder上かつ、ドロップ後の位置にインサートする
        If dstFlag = 1 Then 'ドロップ対象がフォルダまたはブックマーク（子に直接ドロップではない）
            idx1 = CType(GetNextIndexOfBMLOrderForAddData(dstNumInt), Integer)
        ElseIf dstFlag = 2 Then  'ドロップ対象が階層上にあるフォルダ、または一番外側の場所にあるフォルダ（子に直接ドロップ）
            idx1 = BMLOrder.IndexOf(dstNumInt)
        Else
            idx1 = CType(GetNextIndexOfBMLOrderForAddData(dstNumInt), Integer)
        End If

        For i = 0 To moveBMLOrder.Count - 1
            If idx1 >= BMLOrder.Count Then
                BMLOrder.Add(moveBMLOrder(i))
            Else
                BMLOrder.Insert(idx1 + i, moveBMLOrder(i))
            End If
        Next

        'Hashtableの更新
        Dim js As Integer
        Dim delFlag As Integer
        ' For each number in the new order, the moved entry is used if the number was moved, and
        ' the existing BMLs entry is used otherwise.
        For i = 0 To BMLOrder.Count - 1
            delFlag = 0
            For js = 0 To moveBMLOrder.Count - 1
                If BMLOrder(i) = moveBMLOrder(js) Then '移動対象に含まれているかチェック
                    newBMLs.Add(BMLOrder(i), moveBMLs(moveBMLOrder(js)))
                    delFlag = 1
                    Exit For
                End If
            Next
            ' 移動対象でない場合はそのままデーターを入れる
            If delFlag = 0 Then
                newBMLs.Add(BMLOrder(i), BMLs(BMLOrder(i)))
            End If
        Next


        BMLs.Clear()

        ' Because the new table is built only from BMLOrder, any BMLs entry whose number is absent
        ' from BMLOrder is gone after this step.
        BMLs = CType(newBMLs.Clone, Hashtable)

        DispLVItemSelNum = numbers(0)
        bml1 = CType(BMLs(numbers(0)), BookmarkList)

        If ctrlFlag = "TV" Then
            If bml1.Kind = "D" Then
                selPIdx = numbers(0)
            Else
                selPIdx = newPIdx
            End If
        Else
            selPIdx = newPIdx
        End If

        e4 = Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds

        'ノード選択表示とBMLファイル書込み
        ShowTreeViewSelNode(selPIdx)

        ProcAddEditBMLsCount()

        PreProcWriteBMLFile(ModCom.BMLFilePath)

    End Sub

    ' メイン処理：切り取り
    Public Sub ProcCutItem(ByVal numbers As Integer())
        ' Cut takes the selection plus its descendants out of BMLOrder but leaves their BMLs
        ' entries and Parent values untouched. The clipboard fields get shallow clones of the
        ' collected table and list.
        Dim moveBMLOrder As New ArrayList
        Dim moveBMLs As New Hashtable

        GetSubItemForCutAndCopyItem(moveBMLs, moveBMLOrder, numbers)

        ' BMLOrderから移動元ノード削除
        For i = 0 To moveBMLOrder.Count - 1
            BMLOrder.Remove(moveBMLOrder(i))
        Next

        LVCopyBMLs = CType(moveBMLs.Clone, Hashtable)
        LVCopyBMLOrder = CType(moveBMLOrder.Clone, ArrayList)
    End Sub
    ''' <summary>
    ''' Same collection as GetSubItem, without changing Parent. The duplicate-key rule for numbers
    ''' applies here too.
    ''' </summary>
    Public Sub GetSubItemForCutAndCopyItem(ByRef moveBMLs As Hashtable, ByRef moveBMLOrder As ArrayList, ByRef numbers As Integer())
        Dim bml1 As BookmarkList
        For i = 0 To numbers.Count - 1
            bml1 = CType(BMLs(numbers(i)), BookmarkList)

            moveBMLOrder.Add(bml1.Number)
            moveBMLs.Add(bml1.Number, bml1)

            If bml1.Kind = "D" Then
                '子要素の数を調査する
                Dim idx As Integer
                idx = BMLOrder.IndexOf(numbers(i))
                GetSubItemSub(moveBMLs, moveBMLOrder, numbers(i), idx + 1)
            End If
        Next
    End Sub

    ' メイン処理：コピー
    Public Sub ProcCopyItem(ByVal numbers As Integer())
        ' Copy collects items the same way as cut but leaves BMLOrder unchanged.
        Dim moveBMLOrder As New ArrayList
        Dim moveBMLs As New Hashtable
        GetSubItemForCutAndCopyItem(moveBMLs, moveBMLOrder, numbers)
        LVCopyBMLs = CType(moveBMLs.Clone, Hashtable)
        LVCopyBMLOrder = CType(moveBMLOrder.Clone, ArrayList)
    End Sub

    ' メイン処理：削除
    Public Sub ProcDeleteItem(ByVal numbers As Integer())
        ' Deletion only removes the numbers from BMLOrder; their BMLs entries remain. Because
        ' WriteBMLFile writes only what BMLOrder lists, the deleted items drop out of the next
        ' saved file.
        Dim delBMLOrder As New ArrayList

        GetSubItemForDeleteItem(delBMLOrder, numbers)

        ' BMLOrderから移動元ノード削除
        For i = 0 To delBMLOrder.Count - 1
            BMLOrder.Remove(delBMLOrder(i))
        Next
    End Sub
    ''' <summary>
    ''' Collects the same items as GetSubItemForCutAndCopyItem, keeping only their numbers.
    ''' </summary>
    Public Sub GetSubItemForDeleteItem(ByRef delBMLOrder As ArrayList, ByRef numbers As Integer())
        Dim bml1 As BookmarkList
        For i = 0 To numbers.Count - 1
            bml1 = CType(BMLs(numbers(i)), BookmarkList)
            delBMLOrder.Add(bml1.Number)

            If bml1.Kind = "D" Then
                '子要素の数を調査する
                Dim idx As Integer
                idx = BMLOrder.IndexOf(numbers(i))
                GetSubItemSubForDeleteItem(delBMLOrder, numbers(i), idx + 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same ByRef cnt traversal as GetSubItemSub, collecting numbers only.
    ''' </summary>
    Public Sub GetSubItemSubForDeleteItem(ByRef delBMLOrder As ArrayList, ByVal parent As Integer, ByRef cnt As Integer)
        Dim bml1 As BookmarkList
        For i = cnt To BMLOrder.Count - 1
            bml1 = CType(BMLs(BMLOrder(i)), BookmarkList)

            If bml1.Parent <> parent Then
                Exit For
            End If

            delBMLOrder.Add(bml1.Number)

            If bml1.Kind = "D" Then
                '子ブックマークを取得
                cnt = cnt + 1
                GetSubItemSubForDeleteItem(delBMLOrder, bml1.Number, cnt)
                cnt = cnt - 1
                i = cnt
            End If

            cnt = cnt + 1
        Next
    End Sub

    'TreeViewの指定されたNodeの次のノードを取得
    Public Function GetNextNode(ByVal node As TreeNode)
        ' Returns the next sibling, or else the next sibling of the nearest ancestor that has one.
        ' For the last node of a subtree that ends the tree, it returns Nothing. So for A,
        ' containing B and C, followed by D, the node after C is D.
        Dim ret As TreeNode = Nothing
        If node.NextNode IsNot Nothing Then
            ret = node.NextNode
        ElseIf node.Parent IsNot Nothing Then
            ret = CType(GetNextNode(node.Parent), TreeNode)
        End If

        Return ret
    End Function

End Module
