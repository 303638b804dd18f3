' Handles mouse and drag-and-drop interaction with the bookmark list view on the form.
' Double-clicking a row either opens a folder, by syncing the tree view and refilling the list, or
' passes the row's bookmark record to the launcher for the configured standard browser.
' Right-clicking decides which context menu entries are visible: nothing over empty space, fewer
' over a folder, and more over a bookmark depending on per-browser option values. ItemDrag starts
' a move. DragOver checks the target and draws an upper, lower or inside marker, keeping the last
' target and zone in form fields. DragDrop collects the selected keys and hands them to the
' move-and-rebuild routine, while DragEnter, DragDrop and DragLeave start or stop Timer2.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "ListView DoubleClick"
    ''' <summary>
    ''' Sub-item 3 of each row holds the record key shared with BMLs and with tree node names.
    ''' Sub-item 1 holds the row's type text, which this handler uses to tell folders from
    ''' bookmarks.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        ' Only a single selected row is acted on; no selection or a multi-selection returns
        ' without doing anything.
        If ListView1.SelectedItems.Count <> 1 Then
            Return
        End If

        Dim bml As BookmarkList
        Dim selectedData As String

        ' A row whose type text equals the folder label is opened as a folder. Any other non-empty
        ' text is treated as a bookmark. An empty type text matches neither branch and does
        ' nothing.
        selectedData = ListView1.SelectedItems.Item(0).SubItems.Item(1).Text
        Dim lvNumber As String = ListView1.SelectedItems.Item(0).SubItems.Item(3).Text
        If selectedData = "フォルダ" Then 'フォルダ
            Dim result() As TreeNode
            ' Find with searchAllChildren True searches the whole tree for nodes whose Name equals
            ' the key. The first match becomes the selected node, and OpenNodeNum records its key.
            result = TreeView1.Nodes.Find(lvNumber, True)
            If result.Length > 0 Then
                TreeView1.SelectedNode = result(0)
                OpenNodeNum = CInt(TreeView1.SelectedNode.Name)
            End If
            ' The list is refilled from the key even when no tree node matched, so the list view
            ' can change while the tree selection stays where it was.
            Call ShowListView(CInt(lvNumber))

        ElseIf String.IsNullOrEmpty(selectedData) = False AndAlso selectedData <> "フォルダ" Then 'フォルダ以外
            ' Chooses a launcher by the exact browser name stored in OptCombStdBrowser. Each
            ' branch fetches the selected record through GetSelItemBML and passes it on. A name
            ' that matches no branch opens nothing.
            If OptCombStdBrowser = "IE" Then
                bml = GetSelItemBML()
                Call solleVo.ModIE.OpenIE(bml)
            ElseIf OptCombStdBrowser = "Firefox" Then
                bml = GetSelItemBML()
                Call solleVo.ModFirefox.OpenFirefox(bml)
            ElseIf OptCombStdBrowser = "Netscape9" Then
                bml = GetSelItemBML()
                Call solleVo.ModNS9.OpenNS9(bml)
            ElseIf OptCombStdBrowser = "Netscape9" Then
                bml = GetSelItemBML()
                Call solleVo.ModNS9.OpenNS9(bml)
            ElseIf OptCombStdBrowser = "Netscape7" Then
                bml = GetSelItemBML()
                Call solleVo.ModNS7.OpenNS7(bml)
            ElseIf OptCombStdBrowser = "Netscape4" Then
                bml = GetSelItemBML()
                Call solleVo.ModNS4.OpenNS4(bml)
            ElseIf OptCombStdBrowser = "Opera" Then
                bml = GetSelItemBML()
                Call solleVo.ModOpera.OpenOpera(bml)
            ElseIf OptCombStdBrowser = "Sleipnir" Then
                bml = GetSelItemBML()
                Call solleVo.ModSleipnir.OpenSleipnir(bml)
            ElseIf OptCombStdBrowser = "Lunascape" Then
                bml = GetSelItemBML()
                Call solleVo.ModLuna.OpenLuna(bml)
            ElseIf OptCombStdBrowser = "Google Chrome" Then
                bml = GetSelItemBML()
                Call solleVo.ModChrome.OpenChrome(bml)
            ElseIf OptCombStdBrowser = "SeaMonkey" Then
                bml = GetSelItemBML()
                Call solleVo.ModSM.OpenSM(bml)
            ElseIf OptCombStdBrowser = "Safari" Then
                bml = GetSelItemBML()
                Call solleVo.ModSafari.OpenSafari(bml)
            ElseIf OptCombStdBrowser = "Hidemaru" Then
                bml = GetSelItemBML()
                Call solleVo.ModHide.OpenHide(bml)
            ElseIf OptCombStdBrowser = "IETester - Default" Then
                bml = GetSelItemBML()
                ' The IETester branches all call the same launcher and differ only in the mode
                ' string. Except for Default ("D") and All ("A"), the string joins the version
                ' numbers from the option name; for example "IE8 IE7 IE6" becomes "876" and "IE55"
                ' becomes "55".
                Call solleVo.ModIETest.OpenIETest(bml, "D")
            ElseIf OptCombStdBrowser = "IETester - All" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "A")
            ElseIf OptCombStdBrowser = "IETester - IE8 IE7 IE6" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "876")
            ElseIf OptCombStdBrowser = "IETester - IE8 IE7" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "87")
            ElseIf OptCombStdBrowser = "IETester - IE8" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "8")
            ElseIf OptCombStdBrowser = "IETester - IE7" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "7")
            ElseIf OptCombStdBrowser = "IETester - IE6" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "6")
            ElseIf OptCombStdBrowser = "IETester - IE55" Then
                bml = GetSelItemBML()
                Call solleVo.ModIETest.OpenIETest(bml, "55")
            ElseIf OptCombStdBrowser = "任意のブラウザ1" Then
                bml = GetSelItemBML()
                ' Both user-defined browser options share OpenAny and differ only in the slot
                ' number, 1 or 2.
                Call solleVo.ModAny.OpenAny(bml, 1)
            ElseIf OptCombStdBrowser = "任意のブラウザ2" Then
                bml = GetSelItemBML()
                Call solleVo.ModAny.OpenAny(bml, 2)
            End If
        End If
    End Sub
#End Region

#Region "ListView Drag & Drop"
    ''' <summary>
    ''' ListView1 DragDrop - アイテムマウスダウン
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        ' Only a right-button press changes anything. The handler sets the Visible flag of every
        ' context menu entry and separator, choosing one of three layouts by what is under the
        ' pointer.
        Dim iItem As ListViewItem
        Dim lv As ListView
        Dim bml As BookmarkList

        If e.Button = Windows.Forms.MouseButtons.Right Then
            lv = DirectCast(sender, ListView)

            'マウスのある位置のアイテムを取得
            iItem = lv.GetItemAt(e.X, e.Y)

            ' Over empty space every entry and separator is hidden, so none of them is available.
            If iItem Is Nothing Then
                'アイテム上ではない場合

                'コンテキストメニューの表示=しない
                Me.LVCtxMnuOpenIE.Visible = False
                Me.LVCtxMnuOpenFirefox.Visible = False
                Me.LVCtxMnuOpenChrome.Visible = False
                Me.LVCtxMnuOpenOpera.Visible = False
                Me.LVCtxMnuOpenSleipnir.Visible = False
                Me.LVCtxMnuOpenLuna.Visible = False
                Me.LVCtxMnuOpenSM.Visible = False
                Me.LVCtxMnuOpenNS9.Visible = False
                Me.LVCtxMnuOpenNS7.Visible = False
                Me.LVCtxMnuOpenNS4.Visible = False
                Me.LVCtxMnuOpenSafari.Visible = False
                Me.LVCtxMnuOpenHide.Visible = False
                Me.LVCtxMnuOpenIETestDef.Visible = False
                Me.LVCtxMnuOpenIETestAll.Visible = False
                Me.LVCtxMnuOpenIETest876.Visible = False
                Me.LVCtxMnuOpenIETest87.Visible = False
                Me.LVCtxMnuOpenIETest8.Visible = False
                Me.LVCtxMnuOpenIETest7.Visible = False
                Me.LVCtxMnuOpenIETest6.Visible = False
                Me.LVCtxMnuOpenIETest55.Visible = False
                Me.LVCtxMnuOpenAny1.Visible = False
                Me.LVCtxMnuOpenAny2.Visible = False
                Me.ToolStripSeparator8.Visible = False
                Me.LVCtxMnuCopyTitletoCB.Visible = False
                Me.LVCtxMnuCopyURLtoCB.Visible = False
                Me.ToolStripSeparator2.Visible = False
                Me.LVCtxMnuProperty.Visible = False
                Me.ToolStripSeparator9.Visible = False
                Me.LVCtxMnuCutItem.Visible = False
                Me.LVCtxMnuCopyItem.Visible = False
                Me.LVCtxMnuDeleteItem.Visible = False

            Else
                'アイテム上の場合

                Dim lvNumber As String = iItem.SubItems.Item(3).Text
                ' The key text is converted with CInt and used to index BMLs. A record whose Kind
                ' is "D" is treated as a folder.
                bml = CType(BMLs.Item(CInt(lvNumber)), BookmarkList)
                Dim sKind As String = bml.Kind

                ' Folders get title copy, properties, cut, copy and delete. They get no browser
                ' entries and no URL copy, and separator 8 is hidden together with the browser
                ' entries.
                If sKind = "D" Then
                    'フォルダの場合

                    'コンテキストメニューの表示=しない
                    Me.LVCtxMnuOpenIE.Visible = False
                    Me.LVCtxMnuOpenFirefox.Visible = False
                    Me.LVCtxMnuOpenChrome.Visible = False
                    Me.LVCtxMnuOpenOpera.Visible = False
                    Me.LVCtxMnuOpenSleipnir.Visible = False
                    Me.LVCtxMnuOpenLuna.Visible = False
                    Me.LVCtxMnuOpenSM.Visible = False
                    Me.LVCtxMnuOpenNS9.Visible = False
                    Me.LVCtxMnuOpenNS7.Visible = False
                    Me.LVCtxMnuOpenNS4.Visible = False
                    Me.LVCtxMnuOpenSafari.Visible = False
                    Me.LVCtxMnuOpenHide.Visible = False
                    Me.LVCtxMnuOpenIETestDef.Visible = False
                    Me.LVCtxMnuOpenIETestAll.Visible = False
                    Me.LVCtxMnuOpenIETest876.Visible = False
                    Me.LVCtxMnuOpenIETest87.Visible = False
                    Me.LVCtxMnuOpenIETest8.Visible = False
                    Me.LVCtxMnuOpenIETest7.Visible = False
                    Me.LVCtxMnuOpenIETest6.Visible = False
                    Me.LVCtxMnuOpenIETest55.Visible = False
                    Me.LVCtxMnuOpenAny1.Visible = False
                    Me.LVCtxMnuOpenAny2.Visible = False
                    Me.ToolStripSeparator8.Visible = False
                    Me.LVCtxMnuCopyTitletoCB.Visible = True
                    Me.LVCtxMnuCopyURLtoCB.Visible = False
                    Me.ToolStripSeparator2.Visible = True
                    Me.LVCtxMnuProperty.Visible = True
                    Me.ToolStripSeparator9.Visible = True
                    Me.LVCtxMnuCutItem.Visible = True
                    Me.LVCtxMnuCopyItem.Visible = True
                    Me.LVCtxMnuDeleteItem.Visible = True

                Else
                    'フォルダ以外の場合
                    Dim shownFlag As Integer = 0

                    'IE
                    If OptChkBoxOpen.Item("IE") = "1" Then
                        ' Each browser entry below appears only when its option value is exactly
                        ' "1"; any other value hides it. shownFlag becomes 1 once any entry is
                        ' shown.
                        Me.LVCtxMnuOpenIE.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIE.Visible = False
                    End If
                    'Firefox
                    If OptChkBoxOpen.Item("Firefox") = "1" Then
                        Me.LVCtxMnuOpenFirefox.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenFirefox.Visible = False
                    End If
                    'Chrome
                    If OptChkBoxOpen.Item("Chrome") = "1" Then
                        Me.LVCtxMnuOpenChrome.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenChrome.Visible = False
                    End If
                    'Opera
                    If OptChkBoxOpen.Item("Opera") = "1" Then
                        Me.LVCtxMnuOpenOpera.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenOpera.Visible = False
                    End If
                    'Sleipnir
                    If OptChkBoxOpen.Item("Sleipnir") = "1" Then
                        Me.LVCtxMnuOpenSleipnir.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenSleipnir.Visible = False
                    End If
                    'Luna
                    If OptChkBoxOpen.Item("Luna") = "1" Then
                        Me.LVCtxMnuOpenLuna.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenLuna.Visible = False
                    End If
                    'SeaMonkey
                    If OptChkBoxOpen.Item("SM") = "1" Then
                        Me.LVCtxMnuOpenSM.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenSM.Visible = False
                    End If
                    'Netscape9
                    If OptChkBoxOpen.Item("NS9") = "1" Then
                        Me.LVCtxMnuOpenNS9.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenNS9.Visible = False
                    End If
                    'Netscape7
                    If OptChkBoxOpen.Item("NS7") = "1" Then
                        Me.LVCtxMnuOpenNS7.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenNS7.Visible = False
                    End If
                    'Netscape4
                    If OptChkBoxOpen.Item("NS4") = "1" Then
                        Me.LVCtxMnuOpenNS4.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenNS4.Visible = False
                    End If
                    'Safari
                    If OptChkBoxOpen.Item("Safari") = "1" Then
                        Me.LVCtxMnuOpenSafari.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenSafari.Visible = False
                    End If
                    'Hidemaru
                    If OptChkBoxOpen.Item("Hide") = "1" Then
                        Me.LVCtxMnuOpenHide.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenHide.Visible = False
                    End If
                    'IE tester Default
                    If OptChkBoxOpen.Item("IETestDef") = "1" Then
                        Me.LVCtxMnuOpenIETestDef.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETestDef.Visible = False
                    End If
                    'IE tester All
                    If OptChkBoxOpen.Item("IETestAll") = "1" Then
                        Me.LVCtxMnuOpenIETestAll.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETestAll.Visible = False
                    End If
                    'IE tester 876
                    If OptChkBoxOpen.Item("IETest876") = "1" Then
                        Me.LVCtxMnuOpenIETest876.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETest876.Visible = False
                    End If
                    'IE tester 87
                    If OptChkBoxOpen.Item("IETest87") = "1" Then
                        Me.LVCtxMnuOpenIETest87.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETest87.Visible = False
                    End If
                    'IE tester 8
                    If OptChkBoxOpen.Item("IETest8") = "1" Then
                        Me.LVCtxMnuOpenIETest8.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETest8.Visible = False
                    End If
                    'IE tester 7
                    If OptChkBoxOpen.Item("IETest7") = "1" Then
                        Me.LVCtxMnuOpenIETest7.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETest7.Visible = False
                    End If
                    'IE tester 6
                    If OptChkBoxOpen.Item("IETest6") = "1" Then
                        Me.LVCtxMnuOpenIETest6.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETest6.Visible = False
                    End If
                    'IE tester 55
                    If OptChkBoxOpen.Item("IETest55") = "1" Then
                        Me.LVCtxMnuOpenIETest55.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenIETest55.Visible = False
                    End If
                    '任意ブラウザ1
                    If OptChkBoxOpen.Item("Any1") = "1" Then
                        Me.LVCtxMnuOpenAny1.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenAny1.Visible = False
                    End If
                    '任意ブラウザ2
                    If OptChkBoxOpen.Item("Any2") = "1" Then
                        Me.LVCtxMnuOpenAny2.Visible = True
                        shownFlag = 1
                    Else
                        Me.LVCtxMnuOpenAny2.Visible = False
                    End If

                    ' Separator 8 follows shownFlag. It is visible only when at least one browser
                    ' entry was switched on above, and it stays hidden when every browser option
                    ' is off.
                    If shownFlag = 0 Then
                        Me.ToolStripSeparator8.Visible = False
                    Else
                        Me.ToolStripSeparator8.Visible = True
                    End If

                    ' Bookmarks always get both clipboard copies, properties, cut, copy and
                    ' delete, whatever the browser options are.
                    Me.LVCtxMnuCopyTitletoCB.Visible = True
                    Me.LVCtxMnuCopyURLtoCB.Visible = True
                    Me.ToolStripSeparator2.Visible = True
                    Me.LVCtxMnuProperty.Visible = True
                    Me.ToolStripSeparator9.Visible = True
                    Me.LVCtxMnuCutItem.Visible = True
                    Me.LVCtxMnuCopyItem.Visible = True
                    Me.LVCtxMnuDeleteItem.Visible = True

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ListView1 ドラッグドロップ - アイテムドラッグ
    ''' </summary>
    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        ' The grabbed row itself is the drag payload, and only Move is offered. DragOver and
        ' DragDrop accept only ListViewItem data. The full set of moved rows is read later from
        ' SelectedItems, not from this payload.
        Dim lv As ListView = DirectCast(sender, ListView)

        'ドラッグを開始する
        lv.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub
    ''' <summary>
    ''' ListView1 ドラッグドロップ - ドラッグ開始
    ''' </summary>
    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        'タイマーを開始するか再計時
        Timer2.Start()

        'ドラッグされているデータがListViewItemなら
        If e.Data.GetDataPresent(GetType(ListViewItem)) Then
            'ドラッグ移動動作を表示
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' ListView1 ドラッグドロップ - ドラッグ中
    ''' </summary>
    Private Sub ListView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragOver
        ' DragEventArgs coordinates are in screen space, so they are converted to list view client
        ' coordinates before hit-testing and before the Y thresholds used below.
        Dim lv As ListView = DirectCast(sender, ListView)
        Dim pntLv As Point
        pntLv = lv.PointToClient(New System.Drawing.Point(e.X, e.Y))

        'マウスポインタの下にあるアイテムを取得する
        Dim dstItem As System.Windows.Forms.ListViewItem
        dstItem = lv.GetItemAt(pntLv.X, pntLv.Y)

        'ドロップされたデータがListView1用でない時は、受け入れない
        If Not (e.Data.GetDataPresent(GetType(System.Windows.Forms.ListViewItem))) Then
            e.Effect = DragDropEffects.None
            tmpLvItemMarker.ClearMarker(lv)
            Exit Sub
        End If

        'アイテムの上にない時は無効
        If dstItem Is Nothing Then
            e.Effect = DragDropEffects.None
            tmpLvItemMarker.ClearMarker(lv)
            Exit Sub
        End If

        ' The first selected row, not necessarily the grabbed one, serves as the source for the
        ' neighbour comparisons below.
        Dim tmpSelCount As Integer = ListView1.SelectedItems.Count

        Dim srcItem As ListViewItem
        Dim srcInt As Integer
        Dim dstInt As Integer
        Dim dstIndex As Integer

        srcItem = ListView1.SelectedItems.Item(0)
        ' The sub-item 3 texts are converted implicitly to Integer on assignment.
        srcInt = srcItem.SubItems.Item(3).Text
        dstInt = dstItem.SubItems.Item(3).Text

        dstIndex = dstItem.Index

        Dim aLvItemMarkerPosition As LVItemMarkerPosition
        ' GetLVItemMarkerPosition classifies the point within the target row as Upper, Lower or
        ' Self. That zone decides both which marker is drawn and, in DragDrop, the kind of drop.
        aLvItemMarkerPosition = GetLVItemMarkerPosition(dstItem, pntLv)

        ' tmpDstItem and tmpLVItemMarkerPosition hold the target and zone from the previous
        ' DragOver. If the row or the zone has changed, the old marker is cleared before a new one
        ' may be drawn. If neither changed, the existing marker is left as it is.
        If tmpDstItem IsNot Nothing Then
            If tmpDstItem IsNot dstItem Then
                tmpLvItemMarker.ClearMarker(lv)
            ElseIf tmpLVItemMarkerPosition <> aLvItemMarkerPosition Then
                tmpLvItemMarker.ClearMarker(lv)
            End If
        End If

        ' iResult is 0 while the drop is allowed; any check below that sets it to -1 refuses the
        ' drop.
        Dim iResult As Integer = 0

        '移動不可条件チェック

        '自分自身である場合、不可
        If srcItem Is dstItem Then
            iResult = -1
        Else
            Dim i As Integer
            Dim dstSelFlag As Integer = 0
            ' With several rows selected, hovering over any selected row is refused, compared by
            ' key text. With one row selected, the identity check above already covers this case.
            If tmpSelCount > 1 Then
                For i = 0 To tmpSelCount - 1
                    If dstItem.SubItems.Item(3).Text = ListView1.SelectedItems.Item(i).SubItems.Item(3).Text Then
                        dstSelFlag = 1
                        Exit For
                    End If
                Next
            End If
            If dstSelFlag = 1 Then
                iResult = -1
            End If
        End If

        ' Points less than 5 pixels from the top of the client area are refused outright. Points
        ' from 5 to 19 are not refused, but no marker is drawn there, and the effect ends up None.
        ' For example, at Y=12 the drop gets no marker and effect None.
        If pntLv.Y < 5 Then
            iResult = -1
        End If

        If iResult <> -1 Then
            '移動可能である場合
            Select Case aLvItemMarkerPosition

                ' Above row k is the same gap as below row k-1. When row k-1 holds the source key,
                ' the marker is refused. Example: source key 7 sits at index 3 and the pointer is
                ' in the upper part of index 4; the row above has key 7, so the drop is refused.
                Case LVItemMarkerPosition.Upper 'アイテムの上部分にマウスポインタがある場合
                    'ドロップ中のアイテムマーカー表示
                    If pntLv.Y >= 20 Then

                        '1個上に戻って、存在するか確認
                        Dim tmpDstIndex As Integer = dstIndex - 1

                        ' Row 0 has no row above it, so the neighbour check is skipped and the
                        ' upper marker is drawn.
                        If dstIndex > 0 Then
                            If tmpDstIndex >= 0 Then
                                '存在する場合、ソースと比較
                                Dim aDstInt As Integer = lv.Items.Item(tmpDstIndex).SubItems.Item(3).Text
                                If srcInt = aDstInt Then
                                    '移動アイテムと 同じアイテムの下にマーカーあり
                                    iResult = -1
                                End If
                            Else
                                'ないので無効
                                iResult = -1
                            End If
                        End If

                        If iResult <> -1 Then
                            tmpLvItemMarker.DrawUpperMarker(lv, dstItem)
                        End If
                    End If

                ' Mirrors the Upper case. Below row k is the gap above row k+1, which is refused
                ' when that row holds the source key. The last row has no row below it and skips
                ' the check.
                Case LVItemMarkerPosition.Lower 'アイテムの下部分にマウスポインタがある場合
                    'ドロップ中のアイテムマーカー表示
                    If pntLv.Y >= 20 Then

                        '1個下に進んで、存在するか確認
                        Dim tmpDstIndex As Integer = dstIndex + 1

                        If dstIndex < lv.Items.Count - 1 Then
                            If tmpDstIndex < lv.Items.Count Then
                                '存在する場合、ソースと比較
                                Dim aDstInt As Integer = lv.Items.Item(tmpDstIndex).SubItems.Item(3).Text
                                If srcInt = aDstInt Then
                                    '移動アイテムと 同じアイテムの上にマーカーあり
                                    iResult = -1
                                End If
                            Else
                                'ないので無効
                                iResult = -1
                            End If
                        End If

                        If iResult <> -1 Then
                            tmpLvItemMarker.DrawLowerMarker(lv, dstItem)
                        End If
                    End If

                ' Dropping into a row has no neighbour check. The marker is drawn whenever the
                ' earlier checks did not refuse the drop and Y is at least 20.
                Case LVItemMarkerPosition.Self

                    'ドロップ中のアイテムマーカー表示
                    If pntLv.Y >= 20 Then

                        tmpLvItemMarker.DrawSelfMarker(lv, dstItem)

                    End If
            End Select

        End If

        ' The final effect is Move only when the drop was not refused and Y is at least 20; every
        ' other case gets None.
        If iResult = -1 Then
            e.Effect = DragDropEffects.None
        End If
        If iResult <> -1 Then
            If pntLv.Y >= 20 Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        End If

        ' Stores the target and zone for the next DragOver, which compares against them to decide
        ' whether to clear the marker.
        tmpDstItem = dstItem
        tmpLVItemMarkerPosition = aLvItemMarkerPosition


    End Sub


    ''' <summary>
    ''' ListView1 ドラッグドロップ - ドロップ完了
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        'タイマーを停止
        Timer2.Stop()

        ' WinForms raises DragDrop only when the last DragOver left an effect other than None. The
        ' selection and neighbour checks in DragOver therefore also decide whether this handler
        ' runs at all.
        Dim lv As ListView = DirectCast(sender, ListView)
        Dim pntLv As Point
        pntLv = lv.PointToClient(New System.Drawing.Point(e.X, e.Y))

        'マウスポインタの下にあるアイテムを取得する
        Dim dstItem As System.Windows.Forms.ListViewItem
        dstItem = lv.GetItemAt(pntLv.X, pntLv.Y)

        Dim srcItem As System.Windows.Forms.ListViewItem
        ' srcItem is the row grabbed in ItemDrag. It is used for the self-drop check and as the
        ' key passed to SetTopNodeNum.
        srcItem = DirectCast(e.Data.GetData(GetType(System.Windows.Forms.ListViewItem)), System.Windows.Forms.ListViewItem)

        'ドロップ先のアイテムがない場合、終了
        If dstItem Is Nothing Then
            e.Effect = DragDropEffects.None

            tmpLvItemMarker.ClearMarker(lv)

            Exit Sub
        End If
        '同じアイテムであればドロップ不可
        If srcItem Is dstItem Then
            e.Effect = DragDropEffects.None

            '上下アイテムマーカーをクリア
            tmpLvItemMarker.ClearMarker(lv)

            Exit Sub
        End If

        '上下アイテムマーカーをクリア
        tmpLvItemMarker.ClearMarker(lv)

        Dim aLvItemMarkerPosition As LVItemMarkerPosition
        ' The zone is recomputed from the drop point instead of being taken from
        ' tmpLVItemMarkerPosition.
        aLvItemMarkerPosition = GetLVItemMarkerPosition(dstItem, pntLv)


        Dim dstInt As Integer
        Dim bml As BookmarkList
        dstInt = dstItem.SubItems.Item(3).Text
        ' The target record's Parent value is passed along with the target key so the move routine
        ' knows which folder holds the target.
        bml = CType(BMLs.Item(dstInt), BookmarkList)
        Dim iParent As Integer = bml.Parent

        Dim aKind As Integer

        ' The drop kind is 1 for into the row, 2 for above it and 3 for below it. Any zone that is
        ' not Self or Upper maps to 3.
        If aLvItemMarkerPosition = LVItemMarkerPosition.Self Then
            'アイテムの中部分ならば
            aKind = 1 'ドロップする位置の種類 (中の時)
        ElseIf aLvItemMarkerPosition = LVItemMarkerPosition.Upper Then
            'アイテムの上部分ならば
            aKind = 2 'ドロップする位置の種類 (上の時)
        Else
            'アイテムの下部分ならば
            aKind = 3 'ドロップする位置の種類 (下の時)
        End If


        Dim aSelInt() As Integer
        Dim tmpSelCount As Integer = ListView1.SelectedItems.Count

        ' The array holds one key per selected row, in SelectedItems order. With no rows selected,
        ' ReDim to -1 gives an empty array.
        ReDim aSelInt(tmpSelCount - 1)

        Dim i As Integer
        For i = 0 To tmpSelCount - 1
            aSelInt(i) = ListView1.SelectedItems(i).SubItems.Item(3).Text
        Next

        Dim sPos As String = "LV"

        ' The dragged item's key. It is passed to SetTopNodeNum before the move and rebuild.
        Dim aSrcInt As Integer = srcItem.SubItems.Item(3).Text

        Call SetTopNodeNum(aSrcInt)

        ' Receives the keys of all selected rows, the target key, the drop kind, the target's
        ' parent and the fixed origin value "LV".
        Call ProcMoveAndRebuildBMLData(aSelInt, dstInt, aKind, iParent, sPos)

    End Sub

    ''' <summary>
    ''' Leaving the list during a drag clears any marker and stops Timer2, as DragDrop does, so no
    ''' marker is left behind when the drag ends outside the list.
    ''' </summary>
    Private Sub ListView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DragLeave
        tmpLvItemMarker.ClearMarker(DirectCast(sender, System.Windows.Forms.ListView))

        Timer2.Stop()
    End Sub


#End Region

End Class
