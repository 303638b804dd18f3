' Maintains the bookmark store and drives the TreeView and ListView actions that change it. BMLs
' maps each record number to its BookmarkList, and BMLOrder lists those numbers in display order.
' The add, rebuild and property routines shown here first change BMLOrder or a record, then
' rebuild or update BMLs, then reselect a tree node, refresh the totals with ProcAddEditBMLsCount
' and write the file with PreProcWriteBMLFile, in that order. The drag-over handlers share
' tmpDstNode, tmpTreeNodeMarkerPosition, folderTime and tmpTreeNodeMarker between events, so they
' can clear stale markers and expand a folder after a hover. The drop handlers turn the drop point
' into a position code and hand the chosen numbers to ProcMoveAndRebuildBMLData. ListView rows
' carry the record number in sub-item 3 and tree nodes carry it in Name, and every lookup converts
' that text to the BMLs key.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Diagnostics
Imports System.IO

Partial Module ModCom

#Region "宣言部"

    'BookmarL.exe起動時のコマンドライン引数
    '****Beginning of adding 2008.04.02 Ver.1.8.40
    '****End of adding 2008.04.02 Ver.1.8.40


#End Region

#Region "ブックマーク追加関連処理"

    '############################################################
    '#  [관 수치 : 
    '#    index     - index
    '#    number    - number
    '#    kind      - Type値
    '#    parent    - 親番号
    '#    title     - title
    '#    url       - URL
    '#    comment   - 備考
    '#  [기 능:]指定されたデータをブックマーク情報に追加する関数
    '############################################################
    Public Sub ProcAddBMLData(ByVal index As Integer, ByVal number As Integer, ByVal kind As String, _
                 ByVal parent As Integer, ByVal title As String, ByVal url As String, ByVal comment As String)

        ' The same tmpValue holds the new record on the pass that matches number and a copy of
        ' each existing record on every other pass; every field of the new record is set on its
        ' pass.
        Dim tmpValue As BookmarkList
        Dim orderCount As Integer

        '順番を追加
        orderCount = BMLOrder.Count()
        ' An index at or past the end appends. For example, with BMLOrder = [1, 4, 7], index 1 and
        ' number 9 give [1, 9, 4, 7], while index 3 or more gives [1, 4, 7, 9].
        If index >= orderCount Then
            'インデックスが要素の数以上の場合
            BMLOrder.Add(number)
        Else
            '要素を挿入する必要があるので挿入
            BMLOrder.Insert(index, number)
        End If
        ' The table is rebuilt from BMLOrder, so BMLs ends up with one entry per listed number and
        ' any key not in BMLOrder is dropped. A number listed twice in BMLOrder makes
        ' Hashtable.Add throw, so number must not already be in use.
        Dim tmpBL As New Hashtable
        Dim i As Integer
        Dim regTime As Integer
        For i = 0 To BMLOrder.Count - 1
            ' Only the slot whose number equals the new one gets the fresh record. AddFolder and
            ' AddSite supply BMLsMaxNumber + 1 as that number.
            If BMLOrder(i) = number Then
                '追加データならそのデータのインスタンスを入れる
                tmpValue.Number = number
                tmpValue.Kind = kind
                tmpValue.Parent = parent
                tmpValue.Title = title
                tmpValue.URL = url
                tmpValue.Comment = comment
                ' Registration and modification times come from one clock read, so they start
                ' equal; visit time and visit count start at zero.
                regTime = CInt(GetNowUnixTimeSecond())
                tmpValue.RegistTime = regTime
                tmpValue.ModifyTime = regTime
                tmpValue.VisitTime = 0
                tmpValue.VisitCount = 0
                tmpBL.Add(BMLOrder(i), tmpValue)
            Else
                ' Existing records are copied from the current BMLs, so every other number in
                ' BMLOrder must already be a key there.
                tmpValue = CType(BMLs(BMLOrder(i)), BookmarkList)
                tmpBL.Add(BMLOrder(i), tmpValue)
            End If
        Next i

        'ブックマーク情報をクローン
        BMLs = DirectCast(tmpBL.Clone(), Hashtable)

        '追加したデータの親ノードを選択状態にする
        ShowTreeViewSelNode(parent)

        '総数をいれる
        ProcAddEditBMLsCount()

        'XMLへ書き込み
        PreProcWriteBMLFile(BMLFilePath)

    End Sub

#End Region

#Region "ブックマーク移動関連処理"
    '************************** BEGIN OF ADDING *************************
    '############################################################
    '#  [관 수치 : 
    '#    index         - index
    '#    tmpNodeNum    - tmpNodeNum
    '#    tmpbmls       - tmpbmls
    '#    count         - count
    '#    newSelNodeNum - 選択状態にするノード番号
    '#  [기 능:]移動して削除したブックマークデータを追加する関数
    '############################################################
    Public Sub ProcAddAndReBuildBMLData(ByVal index As Integer, ByVal tmpNodeNum() As Integer, _
                                        ByVal tmpbmls() As BookmarkList, ByVal count As Integer, ByVal newSelNodeNum As Integer)
        ' tmpNodeNum and tmpbmls are parallel: tmpbmls(k) is the record, possibly carrying a new
        ' parent, for number tmpNodeNum(k). The moved numbers must be absent from BMLOrder on
        ' entry, because they are inserted again here and a duplicate would make the later
        ' Hashtable.Add throw.
        Dim val As BookmarkList
        Dim i As Integer
        Dim k As Integer
        Dim movedFlag As Integer

        '順番を追加
        For i = 0 To tmpNodeNum.Length - 1
            ' The append test uses the caller's count rather than BMLOrder.Count. Otherwise items
            ' go to consecutive slots index + i, keeping their order: index 2 with numbers [5, 6]
            ' on [1, 2, 3] gives [1, 2, 5, 6, 3].
            If index >= count Then
                BMLOrder.Add(tmpNodeNum(i))
            Else
                BMLOrder.Insert(index + i, tmpNodeNum(i))
            End If
        Next i

        ' BMLs is rebuilt in BMLOrder order. For each listed number the inner loop checks whether
        ' it is one of the moved ones, whose record must come from tmpbmls rather than from the
        ' old table.
        Dim newBL As New Hashtable
        For i = 0 To BMLOrder.Count - 1
            movedFlag = 0
            For k = 0 To tmpNodeNum.Length - 1
                If BMLOrder(i) = tmpNodeNum(k) Then
                    '移動してきたデータならそのデータのBookmarkListのインスタンスを入れる
                    newBL.Add(tmpNodeNum(k), tmpbmls(k))
                    ' movedFlag marks a moved entry, whose data comes from tmpbmls, which may carry
                    ' a new parent, instead of from BMLs.
                    movedFlag = 1
                    Exit For
                End If
            Next k
            If movedFlag = 0 Then
                ' Unmoved entries are re-keyed by val.Number, which relies on each record's Number
                ' equalling the key it was stored under.
                val = CType(BMLs(BMLOrder(i)), BookmarkList)
                newBL.Add(val.Number, val)
            End If
        Next i

        'ブックマーク情報をクローン
        BMLs = DirectCast(newBL.Clone(), Hashtable)

        '移動したデータを選択状態にする
        ShowTreeViewSelNode(newSelNodeNum)

        '総数をいれる
        ProcAddEditBMLsCount()

        'XMLへ書き込み
        PreProcWriteBMLFile(BMLFilePath)

    End Sub
    '************************** END OF ADDING *************************

    '############################################################
    '#  [관 수치 : 
    '#    newSelNodeNum - 選択状態にするノード番号
    '#  [기 능:]ブックマーク情報を順番通りに再構築する関数
    '############################################################
    Public Sub ProcReBuildBMLData(ByVal newSelNodeNum As Integer)

        Dim el As BookmarkList
        Dim i As Integer
        ' Any record whose number is no longer in BMLOrder is left out of the new table. Removing
        ' a number from BMLOrder and then calling this therefore removes the record from the store
        ' and from the written file.
        Dim newBL As New Hashtable
        For i = 0 To BMLOrder.Count - 1
            el = CType(BMLs(BMLOrder(i)), BookmarkList)
            newBL.Add(el.Number, el)
        Next i

        'ブックマーク情報をクローン
        BMLs = DirectCast(newBL.Clone(), Hashtable)

        '選択中にしておく
        ShowTreeViewSelNode(newSelNodeNum)

        '総数をいれる
        ProcAddEditBMLsCount()

        'XMLへ書き込み
        PreProcWriteBMLFile(BMLFilePath)

    End Sub

    '############################################################
    '#  [관 수치 : 
    '#    srcItemNum - 移動元データの番号
    '#    dstNodeNum - 移動先ノードの番号
    '#  [기 능:]移動先が移動元データのサブデータかを判定する関数
    '############################################################
    Public Function IsSubItem(ByVal srcItemNum As Integer, ByVal dstNodeNum As Integer) As Boolean

        Dim el As BookmarkList
        Dim parentEl As BookmarkList
        ' The walk starts at the destination's parent and climbs one ancestor at a time, returning
        ' True if srcItemNum is met. Example: dst 12 has parent 8, 8 has parent 3 and 3 has parent
        ' 0, so src 8 gives True and src 5 gives False. dstNodeNum itself is never compared with
        ' srcItemNum, so callers test a drop onto the item itself separately.
        el = CType(BMLs(dstNodeNum), BookmarkList)

        '親を順番に取得
        Dim i As Integer
        i = el.Parent
        ' A parent number of 0 or below ends the walk, so the record keyed 0 is never tested
        ' against srcItemNum.
        Do Until (i <= 0)
            If (srcItemNum = i) Then
                '移動先の親の中に同じIDがあれば移動できない
                Return True
            End If
            parentEl = CType(BMLs(i), BookmarkList)
            i = parentEl.Parent
        Loop
        Return False

    End Function

    '############################################################
    '#  [관 수치 : 
    '#    sender - sender
    '#    e      - e
    '#  [기 능:]TreeViewコントロールにドラッグされたときに発生するイベント
    '############################################################
    Public Sub TVDragOverFromTV(ByVal sender As Object, ByVal e As DragEventArgs)

        '整理ブックマークTreeViewインスタンス
        Dim tv As TreeView = DirectCast(sender, TreeView)
        'マウス座標をパネル上の座標に変換する
        Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
        '座標位置直下のノード情報を取得する
        Dim destNode As TreeNode = tv.GetNodeAt(p)
        'ドラッグオブジェクトノード取得
        Dim dragNode As TreeNode = DirectCast(e.Data.GetData(GetType(TreeNode)), TreeNode)
        'マーカーの描画場所を決定する
        Dim markerPosition As TreeNodeMarkerPosition = GetTreeNodeMarkerPosition(destNode, p)

        '前回移動先と違っていたらマーカー情報初期化
        If Not (tmpDstNode Is Nothing) Then
            ' Clears the marker from the previous DragOver when either the node under the pointer
            ' or the marker position has changed, so only one marker shows at a time.
            If (Not tmpDstNode Is destNode) Then
                tmpTreeNodeMarker.ClearMarker(tv)
            ElseIf tmpTreeNodeMarkerPosition <> markerPosition Then
                tmpTreeNodeMarker.ClearMarker(tv)
            End If
        End If

        ' cond = -1 marks a refused drop position; it is used only to choose the cursor effect at
        ' the end.
        Dim cond As Integer = 0
        If dragNode Is destNode Then
            '自分自身にドラッグ
            cond = -1
        ElseIf (IsSubNode(dragNode, destNode)) Then
            '選択されているノードのサブノードにドラッグ
            cond = -1
        Else
            Select Case markerPosition
                Case TreeNodeMarkerPosition.Upper
                    ' Placing the dragged node above its own next sibling would leave the order as
                    ' it is, so that case is refused. The node named 0 cannot take anything above
                    ' it.
                    If (Not destNode.PrevNode Is Nothing) _
                    AndAlso (destNode.PrevNode Is dragNode) Then
                        cond = -1
                    ElseIf CInt(destNode.Name) = 0 Then
                        cond = -1
                    Else
                        tmpTreeNodeMarker.DrawUpperMarker(tv, destNode) '自分自身のすぐ上にドラッグ
                    End If
                Case TreeNodeMarkerPosition.Lower
                    ' Below a node, the drop is refused in three cases: the next sibling is
                    ' already the dragged node, the target is the dragged node's parent, or the
                    ' target is expanded with children, where the row below it is its first child.
                    If (Not destNode.NextNode Is Nothing) _
                    AndAlso (destNode.NextNode Is dragNode) Then
                        cond = -1
                    ElseIf dragNode.Parent Is destNode Then
                        cond = -1
                    ElseIf destNode.IsExpanded AndAlso (Not destNode.FirstNode Is Nothing) Then
                        cond = -1
                    Else
                        tmpTreeNodeMarker.DrawLowerMarker(tv, destNode)    '自分自身のすぐ下にドラッグ
                    End If
                Case TreeNodeMarkerPosition.Self
                    '自分自身の親にドラッグ
                    If dragNode.Parent Is destNode Then
                        cond = -1
                    Else
                        ' Hover-to-expand works in two steps. The first Self event on a node
                        ' stores folderTime. Later Self events on the same node expand it once it
                        ' is collapsed, has children and more than 0.8 s have passed. For example,
                        ' entering at 0.0 s and still hovering at 0.9 s expands the node, and
                        ' folderTime restarts from then.
                        If (destNode Is tmpDstNode) AndAlso (tmpTreeNodeMarkerPosition = TreeNodeMarkerPosition.Self) Then
                            Dim nowTime As DateTime = Now
                            '自分自身にドラッグ且つ折りたたまれていた場合
                            If (Not destNode.IsExpanded) And (destNode.GetNodeCount(False) > 0) And (nowTime.Subtract(folderTime).TotalSeconds > 0.8) Then
                                tmpTreeNodeMarker.ClearMarker(tv)
                                destNode.Expand()
                                '時刻更新
                                folderTime = nowTime
                            End If
                        Else
                            '時刻保持
                            folderTime = Now
                        End If
                        tmpTreeNodeMarker.DrawSelfMarker(tv, destNode) '自分自身にドロップ可能
                    End If
            End Select
        End If

        'ドラッグ中のマウスポインタを変更
        If cond = -1 Then
            e.Effect = DragDropEffects.None 'マウスポインタをNoDropにする
        Else
            e.Effect = DragDropEffects.Move
        End If

        ' Saved for the next DragOver, which compares against these values to clear markers and to
        ' time the hover.
        tmpDstNode = destNode
        tmpTreeNodeMarkerPosition = markerPosition

    End Sub

    '############################################################
    '#  [관 수치 : 
    '#    sender - sender
    '#    e      - e
    '#  [기 능:]ListViewコントロールからTreeViewコントロールにドラッグされたときに発生するイベント
    '############################################################
    Public Sub TVDragOverFromLV(ByVal sender As Object, ByVal e As DragEventArgs)

        '整理ブックマークTreeViewインスタンス
        Dim tv As TreeView = DirectCast(sender, TreeView)
        'マウス座標をパネル上の座標に変換する
        Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
        '座標位置直下のノード情報を取得する
        Dim destNode As TreeNode = tv.GetNodeAt(p)
        '整理ブックマークリストビュー
        Dim lv As ListView = Form1.ListView1
        'リストビュー選択項目数
        Dim iCnt As Integer = Form1.ListView1.SelectedItems.Count
        'リストビュー選択項目
        Dim lvi As ListViewItem = Form1.ListView1.SelectedItems(0)
        'マーカーの描画場所を決定する
        Dim markerPosition As TreeNodeMarkerPosition = GetTreeNodeMarkerPosition(destNode, p)

        '前回移動先と違っていたらマーカー情報初期化
        If Not (tmpDstNode Is Nothing) Then
            If (Not tmpDstNode Is destNode) Then
                tmpTreeNodeMarker.ClearMarker(tv)
            ElseIf tmpTreeNodeMarkerPosition <> markerPosition Then
                tmpTreeNodeMarker.ClearMarker(tv)
            End If
        End If

        Dim cond As Integer = 0
        ' Each selected list row is a dragged record. If any one of them is the target, already
        ' sits directly inside the target, or is an ancestor of the target, the drop is refused
        ' for the whole selection.
        Dim intDestNum As Integer = CType(destNode.Name, Integer)
        Dim el As BookmarkList
        If iCnt > 0 Then
            Dim k As Integer
            For k = 0 To iCnt - 1
                ' The row's sub-item 3 text is first compared with the node Name as strings, then
                ' parsed as the BMLs key for the parent and ancestor tests.
                If destNode.Name = Form1.ListView1.SelectedItems(k).SubItems(3).Text Then
                    '自分自身にドラッグ
                    cond = -1
                    Exit For
                Else
                    Dim intSrcNum As Integer = CInt(lv.SelectedItems(k).SubItems(3).Text)
                    el = CType(BMLs(intSrcNum), BookmarkList)
                    Dim parent As Integer = el.Parent
                    If intDestNum = parent Then
                        '自分自身の直下にドラッグ
                        cond = -1
                        Exit For
                    ElseIf IsSubItem(intSrcNum, intDestNum) Then
                        '選択中のデータのサブデータにドラッグ
                        cond = -1
                        Exit For
                    End If
                End If
            Next k
        End If

        If cond <> -1 Then
            ' From the list, only a drop into a node is accepted. Above and below positions are
            ' always refused, and no marker is drawn for them.
            Select Case markerPosition
                Case TreeNodeMarkerPosition.Upper
                    cond = -1 '自分自身のすぐ直上にドラッグ
                Case TreeNodeMarkerPosition.Lower
                    cond = -1 '自分自身のすぐ直下にドラッグ
                Case TreeNodeMarkerPosition.Self
                    ' The same 0.8 s hover-to-expand rule applies as in TVDragOverFromTV.
                    If (destNode Is tmpDstNode) AndAlso (tmpTreeNodeMarkerPosition = TreeNodeMarkerPosition.Self) Then
                        Dim nowTime As DateTime = Now
                        '自分自身にドラッグ且つ折りたたまれていた場合
                        If (Not destNode.IsExpanded) And (destNode.GetNodeCount(False) > 0) And (nowTime.Subtract(folderTime).TotalSeconds > 0.8) Then
                            tmpTreeNodeMarker.ClearMarker(tv)
                            destNode.Expand()
                            '時刻更新
                            folderTime = nowTime
                        End If
                    Else
                        '時刻保持
                        folderTime = Now
                    End If
                    tmpTreeNodeMarker.DrawSelfMarker(tv, destNode) '自分自身に入れる
            End Select
        End If

        'ドラッグ中のマウスポインタを変更
        If cond = -1 Then
            e.Effect = DragDropEffects.None 'マウスポインタをNoDropにする
        Else
            e.Effect = DragDropEffects.Move
        End If
        tmpDstNode = destNode
        tmpTreeNodeMarkerPosition = markerPosition
        ' Records the first selected row's number, taken from the same selection the drop will
        ' use.
        DispLVItemSelNum = CInt(Form1.ListView1.SelectedItems(0).SubItems(3).Text)
    End Sub

    '############################################################
    '#  [관 수치 : 
    '#    sender - sender
    '#    e      - e
    '#  [기 능:] TreeViewコントロールをドラッグ後ドロップされたときに発生するイベント
    '############################################################
    Public Sub TVDragDropFromTV(ByVal sender As Object, ByVal e As DragEventArgs)

        '整理ブックマークTreeViewインスタンス
        Dim tv As TreeView = DirectCast(sender, TreeView)
        'マウス座標をパネル上の座標に変換する
        Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
        '座標位置直下のノード情報を取得する
        Dim destNode As TreeNode = tv.GetNodeAt(p)
        'ドラッグオブジェクトノード取得
        Dim dragNode As TreeNode = DirectCast(e.Data.GetData(GetType(TreeNode)), TreeNode)

        '描画を破棄
        tmpTreeNodeMarker.ClearMarker(tv)

        '自分自身に移動の場合は処理をぬける
        If (dragNode Is destNode) Then
            ' Every early exit comes after the marker has been cleared, so a refused drop leaves
            ' no marker on the tree.
            Exit Sub
        End If

        '選択されているノードに移動の場合は処理をぬける
        If (IsSubNode(dragNode, destNode)) Then
            Exit Sub
        End If

        'マーカーの描画場所を決定する
        Dim markerPosition As TreeNodeMarkerPosition = GetTreeNodeMarkerPosition(destNode, p)
        ' Nothing may be placed above the node named 0, matching the rule in DragOver.
        If ((CType(destNode.Name, Integer) = 0) AndAlso (markerPosition = TreeNodeMarkerPosition.Upper)) Then
            Exit Sub
        End If

        Dim intDestNum As Integer = CType(destNode.Name, Integer)
        Dim el As BookmarkList
        el = CType(BMLs(intDestNum), BookmarkList)

        '移動先データの配列番号を取得(親が変わる場合にこれが必要)
        Dim intDestParentNum As Integer = el.Parent

        ' The position code passed on is 1 for into the target, 2 for above it and 3 for below it.
        ' Lower is the fallback for any other marker value.
        Dim pos As Integer
        '移動位置
        If (markerPosition = TreeNodeMarkerPosition.Self) Then
            '自身の中に移動
            pos = 1
        ElseIf (markerPosition = TreeNodeMarkerPosition.Upper) Then
            '自身の上に移動
            pos = 2
        Else
            '自身の下に移動
            pos = 3
        End If

        ' A tree drag moves one node, so the source array has exactly one element.
        Dim intSrcNum(0) As Integer
        '移動するデータのBMLsへの添え字を取得(一つのみ)
        intSrcNum(0) = CType(dragNode.Name, Integer)

        Dim dragWhere As String = "TV"

        SetTopNodeNum(CType(dragNode.Name, Integer))

        '移動先データの番号を取得(新しい選択ノードの添え字)
        ProcMoveAndRebuildBMLData(intSrcNum, intDestNum, pos, intDestParentNum, dragWhere)

    End Sub

    '############################################################
    '#  [관 수치 : 
    '#    sender - sender
    '#    e      - e
    '#  [기 능:]ListViewコントロールからTreeViewコントロールにドロップされたときに発生するイベント
    '############################################################
    Public Sub TVDragDropFromLV(ByVal sender As Object, ByVal e As DragEventArgs)

        '整理ブックマークTreeViewインスタンス
        Dim tv As TreeView = DirectCast(sender, TreeView)
        'マウス座標をパネル上の座標に変換する
        Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
        '座標位置直下のノード情報を取得する
        Dim destNode As TreeNode = tv.GetNodeAt(p)
        'リストビュー選択項目数
        Dim iCnt As Integer = Form1.ListView1.SelectedItems.Count
        'リストビュー選択項目
        Dim lvi As ListViewItem = Form1.ListView1.SelectedItems(0)


        '描画を破棄
        tmpTreeNodeMarker.ClearMarker(tv)

        '移動先データ
        Dim el As BookmarkList
        ' intDestNum is both the BMLs key used to read the target and the destination number
        ' passed to the move.
        Dim intDestNum As Integer
        '移動先データの配列番号を取得(親が変わる場合にこれが必要)
        intDestNum = CType(destNode.Name, Integer)
        el = CType(BMLs(intDestNum), BookmarkList)

        Dim intDestParentNum As Integer
        intDestParentNum = el.Parent
        Dim markerPosition As TreeNodeMarkerPosition = GetTreeNodeMarkerPosition(destNode, p)

        ' Only a drop into the target (Self) does anything here. Above and below drops return
        ' without change, matching their refusal in TVDragOverFromLV.
        Dim pos As Integer
        '移動位置
        If (markerPosition = TreeNodeMarkerPosition.Self) Then
            '自分自身の中に移動
            pos = 1
            Dim n As Integer
            ' Collects every selected row's number in selection order; with iCnt = 3 the array has
            ' indexes 0 to 2.
            Dim intSrcNum() As Integer = New Integer(iCnt - 1) {}
            For n = 0 To iCnt - 1
                '移動するデータのBMLsへの添え字を取得
                intSrcNum(n) = CType(Form1.ListView1.SelectedItems(n).SubItems(3).Text, Integer)
            Next

            Dim dragWhere As String = "TV"

            ' SetTopNodeNum gets only the first selected row's number, while all selected numbers
            ' are moved.
            SetTopNodeNum(CType(lvi.SubItems(3).Text, Integer))

            '移動先データの番号を取得(新しい選択ノードの添え字)
            ProcMoveAndRebuildBMLData(intSrcNum, intDestNum, pos, intDestParentNum, dragWhere)
        End If

    End Sub

#End Region

#Region "ツリービュー関連処理"

    '############################################################
    '# タイトルのコピー
    '#  [관 수치 :]なし
    '#  [기 능:]リストビューで選択中のブックマークのタイトルをクリップボードにコピーする
    '############################################################
    Public Sub CopyTitletoCB()
        ' ■選択されているレコードが複数の場合、実行せず復帰
        If Form1.ListView1.SelectedItems.Count <> 1 Then
            ' Exactly one selected row is required; with zero or several rows selected, nothing
            ' happens.
            Return
        End If

        Dim el As BookmarkList

        ' ■選択されているレコードの種類の取得
        Dim selKey As String = Form1.ListView1.SelectedItems(0).SubItems(3).Text

        ' ■永続化データ取得
        el = CType(BMLs(CInt(selKey)), BookmarkList)

        Dim title As String = el.Title

        ' タイトルが無ければ何もしない
        If String.IsNullOrEmpty(title) Then
            ' Clipboard.SetText rejects a null or empty string, so an empty title returns before
            ' the call.
            Return
        End If

        My.Computer.Clipboard.SetText(title)

    End Sub

    '############################################################
    '# URLのコピー
    '#  [관 수치 :]なし
    '#  [기 능:]リストビューで選択中のブックマークのURLをクリップボードにコピーする
    '############################################################
    Public Sub CopyURLtoCB()
        ' ■選択されているレコードが複数の場合、終了
        If Form1.ListView1.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim el As BookmarkList

        ' ■選択されているレコードの種類の取得
        Dim selKey As String = Form1.ListView1.SelectedItems(0).SubItems(3).Text

        ' ■永続化データ取得
        el = CType(BMLs(CInt(selKey)), BookmarkList)

        ' ■永続化データより種類Type情報取得
        Dim chkKind As String = el.Kind

        Dim url As String = el.URL


        ' タイプがフォルダならコピーしない
        If chkKind = "D" Then
            ' Kind "D" marks a folder, whose URL this module keeps empty, so nothing is copied for
            ' folders.
            Return
        End If

        ' URLが無ければ何もしない
        If String.IsNullOrEmpty(url) Then
            Return
        End If

        My.Computer.Clipboard.SetText(url)


    End Sub

    '############################################################
    '# ツールバー新規追加処理：フォルダ
    '#  [관 수치 :]なし
    '#  [기 능:]選択中のフォルダにフォルダを追加する
    '############################################################
    Public Sub AddFolder()
        ' ■選択されているレコードの親ノードの取得
        If Form1.TreeView1.SelectedNode Is Nothing Then
            Return
        End If
        ' The selected tree node is the folder that receives the new record, and its Name gives
        ' the parent number.
        Dim parent As Integer = CType(Form1.TreeView1.SelectedNode.Name, Integer)

        ' ■リストビューで選択されている数を取得
        Dim iCnt As Integer = Form1.ListView1.SelectedItems.Count

        ' ●追加場所の番号の最後取得
        Dim desNum As Integer
        ' desNum is the record the new one is placed after: the last selected row, else the last
        ' listed row, else the folder itself when the list is empty. For example, rows numbered 3,
        ' 5 and 9 with none selected give 9; with 5 selected they give 5.
        If Form1.ListView1.Items.Count > 0 Then
            If iCnt < 1 Then
                desNum = CInt(Form1.ListView1.Items(Form1.ListView1.Items.Count - 1).SubItems(3).Text)
            Else
                desNum = CInt(Form1.ListView1.SelectedItems(iCnt - 1).SubItems(3).Text)
            End If
        Else
            desNum = parent
        End If

        '名称未設定のフォルダをツリービューに追加
        Dim dlg As New frmAddFolder()
        If dlg.ShowDialog(Form1) = DialogResult.OK Then

            'ブックマークデータの数値を初期化
            Dim blNum As Integer       '番号
            Dim blKind As String       '種類
            Dim blParent As Integer    '親番号
            Dim blTitle As String      'タイトル
            Dim blURL As String        'URL
            Dim blComment As String    '備考
            Dim intIndex As Integer

            ' One above BMLsMaxNumber gives a number not yet used as a key, provided BMLsMaxNumber
            ' tracks the largest key.
            blNum = BMLsMaxNumber + 1
            blKind = "D"
            blParent = parent
            blTitle = dlg.txtTitle.Text
            blURL = ""
            blComment = dlg.txtComment.Text

            ' An empty title falls back to a default folder name before the length check.
            If String.IsNullOrEmpty(blTitle) Then
                blTitle = "新しいフォルダ"
            End If

            ' ■入力文字の文字チェック
            Dim chkRet As Boolean = CBool(ChkInputLen(blKind, blTitle, blURL, blComment))
            ' ChkInputLen has already shown its message, so the add simply stops and the dialog
            ' input is discarded.
            If chkRet = False Then
                Return
            End If

            '追加位置を取得
            intIndex = CInt(GetNextIndexOfBMLOrderForAddData(desNum))

            '追加したデータを表示したいのでグローバル変数にセット
            DispLVItemSelNum = blNum

            ' ■追加
            ProcAddBMLData(intIndex, blNum, blKind, blParent, blTitle, blURL, blComment)

        End If

    End Sub

    '############################################################
    '# ツールバー新規追加処理：サイト
    '#  [관 수치 :]なし
    '#  [기 능:]選択中のフォルダにサイトを追加する
    '############################################################
    Public Sub AddSite()
        ' ●選択されているレコードの親ノードの取得
        If Form1.TreeView1.SelectedNode Is Nothing Then
            Return
        End If
        Dim parent As Integer
        parent = CType(Form1.TreeView1.SelectedNode.Name, Integer)

        ' ■リストビューで選択されている数を取得
        Dim iCnt As Integer = Form1.ListView1.SelectedItems.Count

        Dim desNum As Integer
        ' ●追加場所の番号の最後取得
        If Form1.ListView1.Items.Count > 0 Then
            If iCnt < 1 Then
                desNum = CInt(Form1.ListView1.Items(Form1.ListView1.Items.Count - 1).SubItems(3).Text)
            Else
                desNum = CInt(Form1.ListView1.SelectedItems(iCnt - 1).SubItems(3).Text)
            End If
        Else
            desNum = parent
        End If

        '名称未設定サイトをツリービューに追加
        Dim dlg As New frmAddSite()
        If dlg.ShowDialog(Form1) = DialogResult.OK Then

            'ブックマークデータの数値を初期化
            Dim blNum As Integer       '番号
            Dim blKind As String       '種類
            Dim blParent As Integer    '親番号
            Dim blTitle As String      'タイトル
            Dim blURL As String        'URL
            Dim blComment As String    '備考
            Dim intIndex As Integer

            blNum = BMLsMaxNumber + 1
            ' An empty Kind marks a site, as opposed to "D" for a folder. The choice of position,
            ' the numbering and the checks follow AddFolder.
            blKind = ""
            blParent = parent
            blTitle = dlg.txtTitle.Text
            blURL = dlg.txtURL.Text

            blComment = dlg.txtComment.Text

            If String.IsNullOrEmpty(blTitle) Then
                blTitle = "新しいサイト"
            End If

            ' ■入力文字の文字チェック
            Dim chkRet As Boolean = CBool(ChkInputLen(blKind, blTitle, blURL, blComment))
            If chkRet = False Then
                Return
            End If

            '追加位置を取得
            intIndex = CInt(GetNextIndexOfBMLOrderForAddData(desNum))

            '追加したデータを表示したいのでグローバル変数にセット
            DispLVItemSelNum = blNum

            ' ■追加
            ProcAddBMLData(intIndex, blNum, blKind, blParent, blTitle, blURL, blComment)

        End If

    End Sub

    '############################################################
    '# 整理ブックマークリストビューコンテキストメニュー
    '#  [관 수치 :]なし
    '#  [기 능:]プロパティ
    '############################################################
    Public Function ShowPropertyLV() As Object
        ' ■選択されているレコードが複数の場合、実行せず復帰
        If Form1.ListView1.SelectedItems.Count <> 1 Then
            ' Returns False only when the selection is not exactly one row. A cancelled dialog or
            ' a failed length check still returns True.
            Return False
        End If

        Dim el As BookmarkList
        Dim pro As New frmLVProperty

        ' ■選択されているレコードの種類の取得
        Dim selKey As String = Form1.ListView1.SelectedItems(0).SubItems(3).Text

        If pro.ShowDialog(Form1) = DialogResult.OK Then

            Dim title As String = pro.txtTitle.Text
            Dim url As String = pro.txtURL.Text
            Dim comment As String = pro.txtComment.Text
            '****Beginning of modification 2008.04.02 Ver.1.8.40
            Dim parent As Integer
            Dim inputlenRet As Boolean
            Dim regTime As Integer

            ' ■永続化データ取得
            el = CType(BMLs(CInt(selKey)), BookmarkList)
            '****End of modification 2008.04.02 Ver.1.8.40

            ' ■永続化データにプロパティ変更情報登録
            el.Title = title
            ' Folders always keep an empty URL, whatever the dialog holds.
            If el.Kind = "D" Then
                el.URL = ""
            Else
                el.URL = url
            End If
            el.Comment = comment

            parent = el.Parent

            ' ■入力文字の文字チェック
            inputlenRet = CBool(ChkInputLen(el.Kind, el.Title, el.URL, el.Comment))

            ' If any length is too long, nothing is stored: ModifyTime, BMLs and the file all stay
            ' as they were.
            If inputlenRet Then
                regTime = CInt(GetNowUnixTimeSecond())
                el.ModifyTime = regTime

                ' Storing el back under the same key makes BMLs hold the edited record.
                BMLs(CInt(selKey)) = el

                ' ■データを再表示用に保持
                DispLVItemSelNum = el.Number


                ' ■ツリービューの選択状態を復元
                ShowTreeViewSelNode(parent)

                '総数をいれる
                ProcAddEditBMLsCount()

                ' ブックマークデータをXMLへ書き込み
                PreProcWriteBMLFile(BMLFilePath)

            End If
        End If

        Return True

    End Function

    '############################################################
    '# 整理ブックマークツリービューコンテキストメニュー    
    '#  [관 수치 :]なし
    '#  [기 능:]プロパティ
    '############################################################
    Public Sub ShowPropertyTV()

        ' ●選択されているノードが無ければ復帰
        If Form1.TreeView1.SelectedNode Is Nothing Then
            Return
        End If

        Dim el As BookmarkList
        Dim pro As New frmTVProperty

        ' ■選択されているレコードの種類の取得
        Dim selKey As String = Form1.TreeView1.SelectedNode.Name ' NameプロパティにはIDをセット


        If pro.ShowDialog(Form1) = DialogResult.OK Then

            Dim title As String = pro.txtTitle.Text
            Dim url As String = pro.txtURL.Text
            Dim comment As String = pro.txtComment.Text

            ' ■永続化データ取得
            el = CType(BMLs(CInt(selKey)), BookmarkList)

            ' ■永続化データにプロパティ変更情報登録
            el.Title = title
            If el.Kind = "D" Then
                el.URL = ""
            Else
                el.URL = url
            End If
            el.Comment = comment

            Dim parent As Integer = el.Parent

            ' ■入力文字の文字チェック
            Dim inputlenRet As Boolean = CBool(ChkInputLen(el.Kind, el.Title, el.URL, el.Comment))

            ' As in ShowPropertyLV, a failed length check leaves the record and the file
            ' unchanged.
            If inputlenRet Then
                Dim regTime As Integer = CInt(GetNowUnixTimeSecond())
                el.ModifyTime = regTime

                ' Unlike ShowPropertyLV, which reselects the parent folder, this reselects the
                ' edited node itself.
                BMLs(CInt(selKey)) = el

                ' ■ツリービューの選択状態を復元
                ShowTreeViewSelNode(CInt(selKey))

                '******ファイル操作******
                '総数をいれる
                ProcAddEditBMLsCount()

                ' ブックマークデータをXMLへ書き込み
                PreProcWriteBMLFile(BMLFilePath)

            End If
        End If

    End Sub

    '############################################################
    '# タイトルのコピー
    '#  [관 수치 :]なし
    '#  [기 능:]ツリービューで選択中のノードのタイトルをクリップボードにコピーする
    '############################################################
    Public Sub CopyTitletoCBForTV()
        ' ●選択されているノードが無ければ復帰
        If Form1.TreeView1.SelectedNode Is Nothing Then
            Return
        End If

        Dim el As BookmarkList

        ' ■選択されているレコードの種類の取得
        Dim selKey As String = Form1.TreeView1.SelectedNode.Name ' NameプロパティにはIDをセット

        ' ■永続化データ取得
        el = CType(BMLs(CInt(selKey)), BookmarkList)

        ' The node's Name is the BMLs key; an empty title returns early because Clipboard.SetText
        ' rejects it.
        Dim title As String = el.Title

        ' タイトルが無ければ何もしない
        If String.IsNullOrEmpty(title) Then
            Return
        End If

        My.Computer.Clipboard.SetText(title)

    End Sub

#End Region

#Region "入力文字の文字チェック"

    '************************************************
    '#    ・タイトル     ：500バイトまで
    '#    ・URL(フォルダ)：(←フォルダは0バイト)、3000バイトまで
    '#    ・コメント     ：5000バイトまで
    '#  [관 수치 : 
    '#    kind    - 種類
    '#    title   - タイトル
    '#    url     - URL
    '#    comment - 備考
    '#  [기 능:]入力規格の文字長チェック
    '************************************************
    Private Function ChkInputLen(ByVal kind As String, _
               ByVal title As String, ByVal url As String, ByVal comment As String) As Object

        Dim byteCntTitle As Integer
        Dim byteCntURL As Integer
        Dim byteCntComment As Integer

        ' Lengths are UTF-8 byte counts, not characters. A title of 500 ASCII letters passes, but
        ' 170 three-byte characters make 510 bytes and fail.
        byteCntTitle = Encoding.GetEncoding("UTF-8").GetByteCount(title)
        byteCntURL = Encoding.GetEncoding("UTF-8").GetByteCount(url)
        byteCntComment = Encoding.GetEncoding("UTF-8").GetByteCount(comment)


        '------------------------------------------------
        'タイトルはUTF-8で半角1文字が1バイト、全角が3バイトと数える
        'バイト数が500バイトを超えていればメッセージを表示し復帰
        '------------------------------------------------
        If byteCntTitle > 500 Then
            ' The checks run in the order title, URL, comment and stop at the first failure, so at
            ' most one message appears.
            ShowMessage("タイトルが長すぎます")

            Return False
        End If

        '------------------------------------------------
        ' ■URLはUTF-8で半角1文字が1バイト、全角が3バイトと数える
        'バイト数が3000バイトを超えていればメッセージを表示し復帰
        '------------------------------------------------
        If kind <> "D" Then
            ' A folder's URL is not checked at all.
            If byteCntURL > 3000 Then
                ShowMessage("URLが長すぎます")
                Return False
            End If
        End If

        '------------------------------------------------
        ' ■ コメントはUTF-8で半角1文字が1バイト、全角が3バイトと数える
        'バイト数が5000バイトを超えていればメッセージを表示し復帰
        '------------------------------------------------
        If byteCntComment > 5000 Then
            ShowMessage("コメントが長すぎます")

            Return False
        End If

        ' The result is a boxed Boolean; callers convert it with CBool.
        Return True

    End Function

#End Region

#Region "選択項目情報取得"

    '############################################################
    '#  [관 수치 :]なし
    '#  [기 능:]リストビューで選択中のブックマークのURLを取得する(フォルダなら"D")
    '############################################################
    Public Function GetSelItemURL() As Object

        Dim el As BookmarkList
        Dim selKey As String
        Dim selCount As Integer
        Dim ret As String = ""

        ' ● リストビューで選択されている数を取得
        selCount = Form1.ListView1.SelectedItems.Count

        ' There are three kinds of result: "" when nothing is selected, "D" for a folder,
        ' otherwise the first selected row's URL, which may itself be empty.
        If selCount < 1 Then
            Return ""
        End If

        selKey = Form1.ListView1.SelectedItems(0).SubItems(3).Text

        ' Formコントロールからの選択項目のキーからデータ取得
        el = CType(BMLs(CInt(selKey)), BookmarkList)

        ' ■永続化データより種類Type情報取得
        If el.Kind = "D" Then
            Return "D"
        End If

        ret = el.URL

        Return ret

    End Function


    '############################################################
    '#  [관 수치 :]なし
    '#  [기 능:]リストビューで選択中のブックマーク情報を取得する
    '############################################################
    Public Function GetSelItemBML() As Object

        Dim el As BookmarkList
        Dim selKey As String
        Dim selCount As Integer

        ' ● リストビューで選択されている数を取得
        selCount = Form1.ListView1.SelectedItems.Count

        If selCount < 1 Then
            ' With nothing selected, the record keyed 0 is returned; 0 is where IsSubItem's parent
            ' walk stops.
            el = CType(BMLs(0), BookmarkList)
            Return el
        End If

        selKey = Form1.ListView1.SelectedItems(0).SubItems(3).Text

        el = CType(BMLs(CInt(selKey)), BookmarkList)

        Return el

    End Function

#End Region

    ''' <summary>
    ''' Reports whether the version resource of fileName matches the given product and internal
    ''' names, and passes back the file's product major version.
    ''' </summary>
    Public Function ChkBrowserVersion(ByVal fileName As String, ByVal productName As String, ByVal internalName As String, ByRef productMajVer As Integer) As Object

        ' A missing or empty path returns False before productMajVer is touched, so it keeps its
        ' incoming value.
        If String.IsNullOrEmpty(fileName) OrElse Not System.IO.File.Exists(fileName) Then
            Return False
        End If

        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(fileName)
        Dim fileProductName As String = fvi.ProductName
        Dim fileInternalName As String = fvi.InternalName
        ' productMajVer is set before any name test, so it holds the file's value even when the
        ' result is False.
        productMajVer = fvi.ProductMajorPart

        ' If both names are given, both must match; a partial match does not fall through to the
        ' other branches. If one name is given, that one must match. If neither is given, the
        ' result is False. For example, productName "X" with an empty internalName matches any
        ' file whose ProductName is "X".
        If Not String.IsNullOrEmpty(productName) AndAlso Not String.IsNullOrEmpty(internalName) Then
            If fileProductName = productName AndAlso fileInternalName = internalName Then
                Return True
            End If
        ElseIf Not String.IsNullOrEmpty(productName) AndAlso fileProductName = productName Then
            Return True
        ElseIf Not String.IsNullOrEmpty(internalName) AndAlso fileInternalName = internalName Then
            Return True
        End If

        Return False

    End Function

    '############################################################
    '# Get site title
    '#  [관 수치 :
    '#    className    - ウィンドウクラス名
    '#    defaultTitle - 既定のタイトル
    '#    titlePattern - タイトル抽出用の正規表現
    '#    title        - 取得したタイトル
    '#  [기 능:]ウィンドウのタイトルからサイトのタイトルを取得する
    '############################################################
    Public Function GetSiteTitle(ByVal className As String, ByVal defaultTitle As String, _
                                 ByVal titlePattern As String, ByRef title As String) As Object

        ' Finds a window by class name, reads its caption and turns the caption into a site title.
        ' title is written only when a window is found.
        Dim hwnd As IntPtr = IntPtr.Zero
        Dim sbTitle As New System.Text.StringBuilder
        sbTitle.Capacity = 10000

        ' Zero parent and child handles make FindWindowEx search the top-level windows from the
        ' start and return the first one with this class.
        hwnd = ClsAPI.FindWindowEx(CType(Nothing, IntPtr), CType(Nothing, IntPtr), className, CType(Nothing, String))

        If hwnd <> IntPtr.Zero Then
            ' The buffer capacity and the maximum count passed are both 10000 characters, so
            ' longer captions are cut.
            ClsAPI.GetWindowText(hwnd, sbTitle, 10000)

            title = sbTitle.ToString()

            ' A caption equal to defaultTitle becomes about:blank. Otherwise each match of
            ' titlePattern is replaced by its first group, so pattern "^(.*) - Viewer$" turns
            ' "News - Viewer" into "News". A caption matching neither is kept whole.
            If title = defaultTitle Then
                title = "about:blank"
            ElseIf Regex.IsMatch(title, titlePattern) Then
                ' Get site title apart from other info 
                title = Regex.Replace(title, titlePattern, "$1")
            End If
        End If

        ' The handle comes back boxed as Object. IntPtr.Zero means no window of that class was
        ' found, and in that case title keeps its incoming value.
        Return hwnd

    End Function


End Module
