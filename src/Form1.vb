' Sets up the main window and tracks the tree's selection, expansion and drag state. On load it
' reads the settings first, so BMLFilePath can come from them, then lets a valid first
' command-line argument replace that path and opens the file; if nothing opens, it starts with
' empty data. On closing it offers to save only when edits exist, and it writes settings only when
' the form really closes. Tree handlers keep OpenNodeNum and ExpandNums in step with each node's
' Name, which must hold an integer. Drag handlers start Timer1 on entry and stop it on drop or
' leave, and send each drop to a tree-node or list-item helper.
Option Strict Off
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Form1 Code"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '起動時間記録
        startTime = CInt(Now.Subtract(CDate("1970/01/01 00:00:00")).TotalSeconds)
        'ダブルバッファリングを有効
        DoubleBuffered = True
        '自分のタイトルを書き込む
        Text = Application.ProductName

        'ツリーコントロールとイメージコントロールをセットする
        PictureBox1.Parent = TreeView1
        ' Parenting these picture boxes to the tree makes their positions relative to it and draws
        ' them on top of it. PictureBox5..8 stay on the form in front of the list: under Mono a
        ' control inside a ListView that was hidden and shown again is never painted.
        PictureBox2.Parent = TreeView1
        PictureBox3.Parent = TreeView1
        PictureBox4.Parent = TreeView1

        SearchForm.Dispose()

        '=== OS 調査 ===========================================================

        Dim intOSType As Integer = 0

        ' intOSType stays 0 unless GetOSVersion sets it through its argument; only a value of 6 or
        ' more copies the form's icon onto the tray icon.
        GetOSVersion(intOSType)

        If intOSType >= 6 Then
            'アイコンを表示する
            NotifyIcon1.Icon = Icon
        End If

        ' The tray icon is shown whatever the OS value is, and is hidden again at the end of
        ' FormClosing.
        NotifyIcon1.Visible = True

        '================= 設定読み込み ========================================

        Setting.ReadSetting()

        'ツールバーのボタンアイコンロード
        SetToolBtnIcon()

        '================= 自動読み込み ========================================

        Dim bmlFileAutoLoad As Integer = 0

        '検索機能開放していない場合は
        '検索ボタンとコンテキストメニューを使用不可にする。
        If FreeFlag = 1 Then
            ' With FreeFlag equal to 1, search is turned off in both the menu and the toolbar, so
            ' neither entry point stays usable.
            MnuSearch.Enabled = False
            ToolBtnSearch.Enabled = False
        End If

        Dim bmlFile As String
        ' Only the first argument counts. It replaces BMLFilePath only when the file exists and
        ' its extension, dot included, matches PathExt exactly; otherwise the path from the
        ' settings is kept.
        If My.Application.CommandLineArgs.Count > 0 Then
            'コマンドライン引数があったら
            bmlFile = My.Application.CommandLineArgs.Item(0)
            'ファイル名があって
            If Not String.IsNullOrEmpty(bmlFile) AndAlso System.IO.File.Exists(bmlFile) Then
                If System.IO.Path.GetExtension(bmlFile) = PathExt Then
                    BMLFilePath = bmlFile
                End If
            End If
        End If

        'BMLFilePathはコマンドラインかINIファイルから取得している
        If System.IO.File.Exists(BMLFilePath) AndAlso
            System.IO.Path.GetExtension(BMLFilePath) = PathExt Then

            ' The existence and extension checks run again because the path may come from the
            ' settings file. On success the node stored in OpenNodeNum is shown and the title bar
            ' is updated.
            Dim boolSucceed As Boolean
            boolSucceed = ProcNewReadBMLFile(BMLFilePath)
            '読み込み成功
            If boolSucceed Then
                ShowTreeViewSelNode(OpenNodeNum)
                SetTitleBar(BMLFilePath, "")
                bmlFileAutoLoad = 1
            End If
        End If

        ' The flag stays 0 when there is no valid path or reading failed, so the form never opens
        ' without data.
        If bmlFileAutoLoad = 0 Then
            '自動で開く処理が実行されなかった場合は
            InitBMLsData()
        End If

        '============================================================
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim objResult As DialogResult

        ' The path is taken before the dialog, and the save routine receives that value.
        Dim filePath As String
        filePath = BMLFilePath

        'ユーザーが一つでもデータを編集していればチェックする
        If EditBMLsCount > 0 AndAlso BMLs.Count > 0 Then
            ' The dialog is disposed as soon as its result is read, because only the DialogResult
            ' is used afterwards.
            Dim objConfSave As New frmFinConfSave()
            objResult = objConfSave.ShowDialog(Me)
            objConfSave.Dispose()

            If objResult = System.Windows.Forms.DialogResult.Yes Then
                'ファイルを保存して終了
                Dim boolSucceedSave As Boolean
                boolSucceedSave = ProcSaveAndSaveAs(filePath)
                '「保存」が失敗したとき→キャンセルされた場合
                If Not boolSucceedSave Then
                    ' A failed or cancelled save keeps the form open and skips WriteSetting, so
                    ' the user can try again.
                    e.Cancel = True
                    Exit Sub
                End If

                Setting.WriteSetting()

            ElseIf objResult = System.Windows.Forms.DialogResult.No Then
                '保存しないで終了
                Setting.WriteSetting()
            Else
                '終了せず戻る
                e.Cancel = True
                ' Any answer other than Yes or No, such as closing the dialog, cancels the close.
                Exit Sub
            End If
        Else

            ' With no edits, or no BMLs loaded, the form closes with no prompt and settings are
            ' still saved.
            Setting.WriteSetting()
        End If

        NotifyIcon1.Visible = False

    End Sub
#End Region

#Region "TreeView1関連"

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The node's Name holds its integer number, and CType throws if that Name is not numeric.
        ShowListView(CType(e.Node.Name, Integer))
    End Sub

    'Form1表示中のMouseDownで行う
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        'スローされたイベントを送っているコントロールを取得
        Dim objTreeView As TreeView = sender

        '右クリックでノードを選択
        'NOTE: Sender から選択するノードを取得する場合はこちらが良いです
        If e.Button = MouseButtons.Right Then
            ' Right-clicking a node selects it and records its number before the context menu
            ' opens. Clicking empty space hides the copy-title and property items and their
            ' separators, so node actions are offered only on a node.
            If objTreeView.GetNodeAt(e.X, e.Y) IsNot Nothing Then
                objTreeView.SelectedNode = objTreeView.GetNodeAt(e.X, e.Y)
                '開こうとしているノード番号をメモリ上に格納
                OpenNodeNum = CType(objTreeView.SelectedNode.Name, Integer)
                TVCtxMnuCopyTitletoCB.Visible = True
                ToolStripSeparator11.Visible = True
                TVCtxMnuProperty.Visible = True
                ToolStripSeparator10.Visible = True
            Else
                TVCtxMnuCopyTitletoCB.Visible = False
                ToolStripSeparator11.Visible = False
                TVCtxMnuProperty.Visible = False
                ToolStripSeparator10.Visible = False
            End If
        ElseIf e.Button = MouseButtons.Left Then
            'DragAndDrop予備
            If objTreeView.GetNodeAt(e.X, e.Y) IsNot Nothing Then
                ' Left click selects the node straight away, so OpenNodeNum already holds the
                ' dragged node when ItemDrag starts.
                objTreeView.SelectedNode = objTreeView.GetNodeAt(e.X, e.Y)
                '開こうとしているノード番号をメモリ上に格納
                OpenNodeNum = CType(objTreeView.SelectedNode.Name, Integer)
            End If
        End If
    End Sub

    Private Sub TreeView1_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterExpand

        If e.Node Is Nothing Then
            Exit Sub
        End If

        Dim strNodeName As String = e.Node.Name

        ' ExpandNums keeps each expanded node number once. Expanding node "12" twice adds 12 a
        ' single time, and collapsing removes it.
        If Not ExpandNums.Contains(CType(strNodeName, Integer)) Then
            ExpandNums.Add(CType(strNodeName, Integer))
        End If

    End Sub

    Private Sub TreeView1_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse

        If e.Node Is Nothing Then
            Exit Sub
        End If

        Dim strNodeName As String = e.Node.Name

        ' Removal runs only when the number is present, so collapsing a node that was never
        ' recorded changes nothing.
        If ExpandNums.Contains(CType(strNodeName, Integer)) Then
            ExpandNums.Remove(CType(strNodeName, Integer))
        End If

    End Sub

    '▽ドラッグ関連--------------------------------------------------------------

    '    内部テーマ
    '   ・データを移動した場合、保存フラグを上げる
    '   ・ドラッグ中にホールド時間を計測し、一定時間越えたら展開する
    '   ・左クリック時は最後に移動先に追加すればいい
    '   ・ListItemのLevel,Norgenを更新する

    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        'アイテムドラッグ開始

        'スローされたイベントを送っているコントロールを取得
        Dim objTreeView As TreeView = sender

        'ドラッグを開始する
        objTreeView.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Timer1 runs for the whole drag over the tree. Here only a TreeNode gets Move; any other data
    ''' keeps its default effect until DragOver decides.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Timer1.Start()

        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub TreeView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragOver
        'このコントロールの上にマウスが来た
        Dim objTreeView As TreeView = sender

        'マウス下のノードをマーキング
        Dim targetPoint As Point = objTreeView.PointToClient(New Point(e.X, e.Y))
        ' The drag event gives screen coordinates, so they are converted to tree-client
        ' coordinates before the hit test.
        Dim targetTreeNode As TreeNode = objTreeView.GetNodeAt(targetPoint)

        ' Over blank space the drop is refused and the last marked node is cleared, so no stale
        ' highlight is left behind.
        If targetTreeNode Is Nothing Then
            'ノードでない場合は操作不能にする
            e.Effect = DragDropEffects.None
            tmpTreeNodeMarker.ClearMarker(objTreeView)
            Exit Sub
        End If

        ' TreeNode data is checked before ListViewItem, which picks the tree-to-tree handler
        ' whenever a node is present.
        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            TVDragOverFromTV(sender, e)
        ElseIf e.Data.GetDataPresent(GetType(ListViewItem)) Then
            TVDragOverFromLV(sender, e)
        Else
            '不明なデータがドラッグドロップされたら操作不能にする
            e.Effect = DragDropEffects.None
            tmpTreeNodeMarker.ClearMarker(objTreeView)
        End If
    End Sub

    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        'ドロップを受け付ける
        Timer1.Stop()

        'スローされたイベントを送っているコントロールを取得
        Dim objTreeView As TreeView = sender

        '届いたのはノードかリストアイテムか
        'リストアイテムなら新しくノードを作ってあげる必要があるというわけだ
        'ノードなら新しいノードを作らなくてもさっき掴んでるノードをもらえばいい
        'いずれにせよ、ドラッグした先をさがさなくちゃね
        ' Tree nodes and list items are handled separately: a dropped ListViewItem needs a new
        ' node, while a TreeNode is moved as it is.
        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            ' The matching FromTV and FromLV helpers handle the drop itself, so DragOver and
            ' DragDrop send each data type the same way.
            TVDragDropFromTV(sender, e)
        ElseIf e.Data.GetDataPresent(GetType(ListViewItem)) Then
            TVDragDropFromLV(sender, e)
        Else
            '掴もうとしているものが、なんだかわからないから放さない
            e.Effect = DragDropEffects.None
            tmpTreeNodeMarker.ClearMarker(objTreeView)
        End If
    End Sub

    Private Sub TreeView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DragLeave
        ' 最後にマーキングしてたノードの色をもとに戻す(マーキングをクリアする)
        tmpTreeNodeMarker.ClearMarker(CType(sender, TreeView))
        ' The timer stops when the cursor leaves as well as on drop, so it does not keep running
        ' once the drag is no longer over the tree.
        Timer1.Stop()
    End Sub

#End Region


End Class
