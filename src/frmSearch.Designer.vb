<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.combSchItem = New System.Windows.Forms.ComboBox
        Me.txtSchWord = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkBoxUpperLower = New System.Windows.Forms.CheckBox
        Me.lvSearchResult = New System.Windows.Forms.ListView
        Me.LVContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LVCtxMnuOpenIE = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenFirefox = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenChrome = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenSafari = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenOpera = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenSleipnir = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenLuna = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenSM = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenNS9 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenNS7 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenNS4 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenHide = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETestDef = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETestAll = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETest876 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETest87 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETest8 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETest7 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETest6 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenIETest55 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenAny1 = New System.Windows.Forms.ToolStripMenuItem
        Me.LVCtxMnuOpenAny2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LVContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'combSchItem
        '
        Me.combSchItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combSchItem.FormattingEnabled = True
        Me.combSchItem.Items.AddRange(New Object() {"全項目", "タイトル", "URL", "コメント"})
        Me.combSchItem.Location = New System.Drawing.Point(80, 31)
        Me.combSchItem.Name = "combSchItem"
        Me.combSchItem.Size = New System.Drawing.Size(121, 20)
        Me.combSchItem.TabIndex = 1
        '
        'txtSchWord
        '
        Me.txtSchWord.Location = New System.Drawing.Point(80, 6)
        Me.txtSchWord.Name = "txtSchWord"
        Me.txtSchWord.Size = New System.Drawing.Size(270, 19)
        Me.txtSchWord.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "検索対象"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "検索文字列"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(370, 5)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "検索"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(460, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkBoxUpperLower
        '
        Me.chkBoxUpperLower.AutoSize = True
        Me.chkBoxUpperLower.Location = New System.Drawing.Point(215, 34)
        Me.chkBoxUpperLower.Name = "chkBoxUpperLower"
        Me.chkBoxUpperLower.Size = New System.Drawing.Size(156, 16)
        Me.chkBoxUpperLower.TabIndex = 2
        Me.chkBoxUpperLower.Text = "大文字と小文字を区別する"
        Me.chkBoxUpperLower.UseVisualStyleBackColor = True
        '
        'lvSearchResult
        '
        Me.lvSearchResult.BackColor = System.Drawing.Color.White
        Me.lvSearchResult.ContextMenuStrip = Me.LVContextMenu
        Me.lvSearchResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSearchResult.FullRowSelect = True
        Me.lvSearchResult.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvSearchResult.HideSelection = False
        Me.lvSearchResult.LargeImageList = Me.ImageList1
        Me.lvSearchResult.Location = New System.Drawing.Point(0, 60)
        Me.lvSearchResult.MultiSelect = False
        Me.lvSearchResult.Name = "lvSearchResult"
        Me.lvSearchResult.ShowItemToolTips = True
        Me.lvSearchResult.Size = New System.Drawing.Size(597, 213)
        Me.lvSearchResult.SmallImageList = Me.ImageList1
        Me.lvSearchResult.TabIndex = 7
        Me.lvSearchResult.TabStop = False
        Me.lvSearchResult.UseCompatibleStateImageBehavior = False
        Me.lvSearchResult.View = System.Windows.Forms.View.Details
        '
        'LVContextMenu
        '
        Me.LVContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LVCtxMnuOpenIE, Me.LVCtxMnuOpenFirefox, Me.LVCtxMnuOpenChrome, Me.LVCtxMnuOpenSafari, Me.LVCtxMnuOpenOpera, Me.LVCtxMnuOpenSleipnir, Me.LVCtxMnuOpenLuna, Me.LVCtxMnuOpenSM, Me.LVCtxMnuOpenNS9, Me.LVCtxMnuOpenNS7, Me.LVCtxMnuOpenNS4, Me.LVCtxMnuOpenHide, Me.LVCtxMnuOpenIETestDef, Me.LVCtxMnuOpenIETestAll, Me.LVCtxMnuOpenIETest876, Me.LVCtxMnuOpenIETest87, Me.LVCtxMnuOpenIETest8, Me.LVCtxMnuOpenIETest7, Me.LVCtxMnuOpenIETest6, Me.LVCtxMnuOpenIETest55, Me.LVCtxMnuOpenAny1, Me.LVCtxMnuOpenAny2})
        Me.LVContextMenu.Name = "LVContextMenu"
        Me.LVContextMenu.Size = New System.Drawing.Size(216, 488)
        '
        'LVCtxMnuOpenIE
        '
        Me.LVCtxMnuOpenIE.Name = "LVCtxMnuOpenIE"
        Me.LVCtxMnuOpenIE.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIE.Text = "IE で開く"
        '
        'LVCtxMnuOpenFirefox
        '
        Me.LVCtxMnuOpenFirefox.Name = "LVCtxMnuOpenFirefox"
        Me.LVCtxMnuOpenFirefox.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenFirefox.Text = "Firefox で開く"
        '
        'LVCtxMnuOpenChrome
        '
        Me.LVCtxMnuOpenChrome.Name = "LVCtxMnuOpenChrome"
        Me.LVCtxMnuOpenChrome.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenChrome.Text = "Google Chrome で開く"
        '
        'LVCtxMnuOpenSafari
        '
        Me.LVCtxMnuOpenSafari.Name = "LVCtxMnuOpenSafari"
        Me.LVCtxMnuOpenSafari.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenSafari.Text = "Safari で開く"
        '
        'LVCtxMnuOpenOpera
        '
        Me.LVCtxMnuOpenOpera.Name = "LVCtxMnuOpenOpera"
        Me.LVCtxMnuOpenOpera.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenOpera.Text = "Opera で開く"
        '
        'LVCtxMnuOpenSleipnir
        '
        Me.LVCtxMnuOpenSleipnir.Name = "LVCtxMnuOpenSleipnir"
        Me.LVCtxMnuOpenSleipnir.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenSleipnir.Text = "Sleipnir で開く"
        '
        'LVCtxMnuOpenLuna
        '
        Me.LVCtxMnuOpenLuna.Name = "LVCtxMnuOpenLuna"
        Me.LVCtxMnuOpenLuna.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenLuna.Text = "Lunascape で開く"
        '
        'LVCtxMnuOpenSM
        '
        Me.LVCtxMnuOpenSM.Name = "LVCtxMnuOpenSM"
        Me.LVCtxMnuOpenSM.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenSM.Text = "SeaMonkey で開く"
        '
        'LVCtxMnuOpenNS9
        '
        Me.LVCtxMnuOpenNS9.Name = "LVCtxMnuOpenNS9"
        Me.LVCtxMnuOpenNS9.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenNS9.Text = "Netscape9 で開く"
        '
        'LVCtxMnuOpenNS7
        '
        Me.LVCtxMnuOpenNS7.Name = "LVCtxMnuOpenNS7"
        Me.LVCtxMnuOpenNS7.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenNS7.Text = "Netscape7 で開く"
        '
        'LVCtxMnuOpenNS4
        '
        Me.LVCtxMnuOpenNS4.Name = "LVCtxMnuOpenNS4"
        Me.LVCtxMnuOpenNS4.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenNS4.Text = "Netscape4 で開く"
        '
        'LVCtxMnuOpenHide
        '
        Me.LVCtxMnuOpenHide.Name = "LVCtxMnuOpenHide"
        Me.LVCtxMnuOpenHide.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenHide.Text = "Hidemaru で開く"
        '
        'LVCtxMnuOpenIETestDef
        '
        Me.LVCtxMnuOpenIETestDef.Name = "LVCtxMnuOpenIETestDef"
        Me.LVCtxMnuOpenIETestDef.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETestDef.Text = "IETester - Default で開く"
        '
        'LVCtxMnuOpenIETestAll
        '
        Me.LVCtxMnuOpenIETestAll.Name = "LVCtxMnuOpenIETestAll"
        Me.LVCtxMnuOpenIETestAll.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETestAll.Text = "IETester - All で開く"
        '
        'LVCtxMnuOpenIETest876
        '
        Me.LVCtxMnuOpenIETest876.Name = "LVCtxMnuOpenIETest876"
        Me.LVCtxMnuOpenIETest876.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETest876.Text = "IETester - IE8 IE7 IE6 で開く"
        '
        'LVCtxMnuOpenIETest87
        '
        Me.LVCtxMnuOpenIETest87.Name = "LVCtxMnuOpenIETest87"
        Me.LVCtxMnuOpenIETest87.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETest87.Text = "IETester - IE8 IE7 で開く"
        '
        'LVCtxMnuOpenIETest8
        '
        Me.LVCtxMnuOpenIETest8.Name = "LVCtxMnuOpenIETest8"
        Me.LVCtxMnuOpenIETest8.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETest8.Text = "IETester - IE8 で開く"
        '
        'LVCtxMnuOpenIETest7
        '
        Me.LVCtxMnuOpenIETest7.Name = "LVCtxMnuOpenIETest7"
        Me.LVCtxMnuOpenIETest7.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETest7.Text = "IETester - IE7 で開く"
        '
        'LVCtxMnuOpenIETest6
        '
        Me.LVCtxMnuOpenIETest6.Name = "LVCtxMnuOpenIETest6"
        Me.LVCtxMnuOpenIETest6.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETest6.Text = "IETester - IE6 で開く"
        '
        'LVCtxMnuOpenIETest55
        '
        Me.LVCtxMnuOpenIETest55.Name = "LVCtxMnuOpenIETest55"
        Me.LVCtxMnuOpenIETest55.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenIETest55.Text = "IETester - IE55 で開く"
        '
        'LVCtxMnuOpenAny1
        '
        Me.LVCtxMnuOpenAny1.Name = "LVCtxMnuOpenAny1"
        Me.LVCtxMnuOpenAny1.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenAny1.Text = "任意のブラウザ1 で開く"
        '
        'LVCtxMnuOpenAny2
        '
        Me.LVCtxMnuOpenAny2.Name = "LVCtxMnuOpenAny2"
        Me.LVCtxMnuOpenAny2.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuOpenAny2.Text = "任意のブラウザ2 で開く"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "shell32dll_4_03_after.ico")
        Me.ImageList1.Images.SetKeyName(1, "shell32dll_5_03_after.ico")
        Me.ImageList1.Images.SetKeyName(2, "rundll32_100_03_after.ico")
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(597, 60)
        Me.Panel1.TabIndex = 6
        '
        'frmSearch
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(597, 273)
        Me.Controls.Add(Me.lvSearchResult)
        Me.Controls.Add(Me.chkBoxUpperLower)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSchWord)
        Me.Controls.Add(Me.combSchItem)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "検索"
        Me.LVContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents combSchItem As System.Windows.Forms.ComboBox
    Friend WithEvents txtSchWord As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkBoxUpperLower As System.Windows.Forms.CheckBox
    Friend WithEvents lvSearchResult As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LVContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LVCtxMnuOpenIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenFirefox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenNS7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenNS4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenOpera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenSleipnir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenLuna As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenChrome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenSafari As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETestDef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETestAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest876 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest87 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenAny1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenNS9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenAny2 As System.Windows.Forms.ToolStripMenuItem
End Class
