Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkBoxNewTab = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuFileImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileImportHtml = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileImportIE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileImportmLa = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuFileFinish = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSearchSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSettingOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuHelpVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolBtnOpenRegBm = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolBtnOpenRegBmFile1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpenRegBmFile10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnAddFolder = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnAddSite = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnProperty = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnSearch = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOption = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBtnOpenIE = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenFirefox = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenChrome = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenSafari = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenOpera = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenSleipnir = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenLuna = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenSM = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenNS9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenNS7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenNS4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenHide = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETestDef = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETestAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETest876 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETest87 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETest8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETest7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETest6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenIETest55 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenAny1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnOpenAny2 = New System.Windows.Forms.ToolStripButton()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.TVContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TVCtxMnuCopyTitletoCB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TVCtxMnuProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TVCtxMnuAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LVContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LVCtxMnuOpenIE = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenFirefox = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenChrome = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenSafari = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenOpera = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenSleipnir = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenLuna = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenNS9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenNS7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenNS4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETestDef = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETestAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETest876 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETest87 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETest8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETest7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETest6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenIETest55 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenAny1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuOpenAny2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.LVCtxMnuCopyTitletoCB = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuCopyURLtoCB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LVCtxMnuProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.LVCtxMnuAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuAddSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LVCtxMnuCutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuPasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LVCtxMnuDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBtnGetIE = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetFirefox = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetChrome = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetSafari = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetOpera = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetSleipnir = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetLuna = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetSM = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetNS9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetNS7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnGetNS4 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.TreeView2 = New System.Windows.Forms.TreeView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NIContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NICtxMnuSettingOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.NICtxMnuGetIE = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetFirefox = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetChrome = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetSafari = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetOpera = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetSleipnir = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetLuna = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetNS9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetNS7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NICtxMnuGetNS4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.NICtxMnuFinish = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TVContextMenu.SuspendLayout()
        Me.LVContextMenu.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.NIContextMenu.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.chkBoxNewTab)
        Me.Panel1.Controls.Add(Me.MenuStrip1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(838, 24)
        Me.Panel1.TabIndex = 0
        '
        'chkBoxNewTab
        '
        Me.chkBoxNewTab.AutoSize = True
        Me.chkBoxNewTab.Location = New System.Drawing.Point(268, 5)
        Me.chkBoxNewTab.Name = "chkBoxNewTab"
        Me.chkBoxNewTab.Size = New System.Drawing.Size(65, 16)
        Me.chkBoxNewTab.TabIndex = 2
        Me.chkBoxNewTab.Text = "新規タブ"
        Me.chkBoxNewTab.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFile, Me.MnuSearch, Me.MnuSetting, Me.MnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(249, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MnuFile
        '
        Me.MnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFileNew, Me.MnuFileOpen, Me.MnuFileSave, Me.MnuFileSaveAs, Me.ToolStripSeparator3, Me.MnuFileImport, Me.MnuFileExport, Me.ToolStripSeparator4, Me.MnuFileFinish})
        Me.MnuFile.Name = "MnuFile"
        Me.MnuFile.Size = New System.Drawing.Size(66, 20)
        Me.MnuFile.Text = "ファイル(&F)"
        '
        'MnuFileNew
        '
        Me.MnuFileNew.Name = "MnuFileNew"
        Me.MnuFileNew.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileNew.Text = "新規作成(&N)"
        '
        'MnuFileOpen
        '
        Me.MnuFileOpen.Name = "MnuFileOpen"
        Me.MnuFileOpen.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileOpen.Text = "開く(&O)"
        '
        'MnuFileSave
        '
        Me.MnuFileSave.Name = "MnuFileSave"
        Me.MnuFileSave.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileSave.Text = "上書き保存(&S)"
        '
        'MnuFileSaveAs
        '
        Me.MnuFileSaveAs.Name = "MnuFileSaveAs"
        Me.MnuFileSaveAs.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileSaveAs.Text = "名前を付けて保存(&A)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(196, 6)
        '
        'MnuFileImport
        '
        Me.MnuFileImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFileImportHtml, Me.MnuFileImportIE, Me.MnuFileImportmLa})
        Me.MnuFileImport.Name = "MnuFileImport"
        Me.MnuFileImport.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileImport.Text = "インポート(&I)"
        '
        'MnuFileImportHtml
        '
        Me.MnuFileImportHtml.Name = "MnuFileImportHtml"
        Me.MnuFileImportHtml.Size = New System.Drawing.Size(268, 22)
        Me.MnuFileImportHtml.Text = "HTML からインポート(&H)"
        '
        'MnuFileImportIE
        '
        Me.MnuFileImportIE.Name = "MnuFileImportIE"
        Me.MnuFileImportIE.Size = New System.Drawing.Size(268, 22)
        Me.MnuFileImportIE.Text = "IE お気に入りをインポート(&I)"
        '
        'MnuFileImportmLa
        '
        Me.MnuFileImportmLa.Name = "MnuFileImportmLa"
        Me.MnuFileImportmLa.Size = New System.Drawing.Size(268, 22)
        Me.MnuFileImportmLa.Text = "Aurora Bookmark ファイルをインポート(&A)"
        '
        'MnuFileExport
        '
        Me.MnuFileExport.Name = "MnuFileExport"
        Me.MnuFileExport.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileExport.Text = "HTML としてエクスポート(&E)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(196, 6)
        '
        'MnuFileFinish
        '
        Me.MnuFileFinish.Name = "MnuFileFinish"
        Me.MnuFileFinish.Size = New System.Drawing.Size(199, 22)
        Me.MnuFileFinish.Text = "終了(&X)"
        '
        'MnuSearch
        '
        Me.MnuSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSearchSearch})
        Me.MnuSearch.Name = "MnuSearch"
        Me.MnuSearch.Size = New System.Drawing.Size(56, 20)
        Me.MnuSearch.Text = "検索(&S)"
        '
        'MnuSearchSearch
        '
        Me.MnuSearchSearch.Name = "MnuSearchSearch"
        Me.MnuSearchSearch.Size = New System.Drawing.Size(109, 22)
        Me.MnuSearchSearch.Text = "検索(&F)"
        '
        'MnuSetting
        '
        Me.MnuSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSettingOption})
        Me.MnuSetting.Name = "MnuSetting"
        Me.MnuSetting.Size = New System.Drawing.Size(57, 20)
        Me.MnuSetting.Text = "設定(&O)"
        '
        'MnuSettingOption
        '
        Me.MnuSettingOption.Name = "MnuSettingOption"
        Me.MnuSettingOption.Size = New System.Drawing.Size(129, 22)
        Me.MnuSettingOption.Text = "オプション(&O)"
        '
        'MnuHelp
        '
        Me.MnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuHelpVersion})
        Me.MnuHelp.Name = "MnuHelp"
        Me.MnuHelp.Size = New System.Drawing.Size(62, 20)
        Me.MnuHelp.Text = "ヘルプ(&H)"
        '
        'MnuHelpVersion
        '
        Me.MnuHelpVersion.Name = "MnuHelpVersion"
        Me.MnuHelpVersion.Size = New System.Drawing.Size(155, 22)
        Me.MnuHelpVersion.Text = "バージョン情報(&A)"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBtnOpenRegBm, Me.ToolBtnOpen, Me.ToolBtnSave, Me.ToolBtnSaveAs, Me.ToolBtnAddFolder, Me.ToolBtnAddSite, Me.ToolBtnProperty, Me.ToolBtnSearch, Me.ToolBtnOption})
        Me.ToolStrip3.Location = New System.Drawing.Point(2, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(247, 25)
        Me.ToolStrip3.TabIndex = 4
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolBtnOpenRegBm
        '
        Me.ToolBtnOpenRegBm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenRegBm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBtnOpenRegBmFile1, Me.ToolBtnOpenRegBmFile2, Me.ToolBtnOpenRegBmFile3, Me.ToolBtnOpenRegBmFile4, Me.ToolBtnOpenRegBmFile5, Me.ToolBtnOpenRegBmFile6, Me.ToolBtnOpenRegBmFile7, Me.ToolBtnOpenRegBmFile8, Me.ToolBtnOpenRegBmFile9, Me.ToolBtnOpenRegBmFile10})
        Me.ToolBtnOpenRegBm.Image = Global.solleVo.My.Resources.Resources.shell32dll_5_03_col2_img
        Me.ToolBtnOpenRegBm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenRegBm.Name = "ToolBtnOpenRegBm"
        Me.ToolBtnOpenRegBm.Size = New System.Drawing.Size(29, 22)
        Me.ToolBtnOpenRegBm.Text = "登録ブックマークを開く"
        '
        'ToolBtnOpenRegBmFile1
        '
        Me.ToolBtnOpenRegBmFile1.Name = "ToolBtnOpenRegBmFile1"
        Me.ToolBtnOpenRegBmFile1.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile1.Text = "1"
        '
        'ToolBtnOpenRegBmFile2
        '
        Me.ToolBtnOpenRegBmFile2.Name = "ToolBtnOpenRegBmFile2"
        Me.ToolBtnOpenRegBmFile2.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile2.Text = "2"
        '
        'ToolBtnOpenRegBmFile3
        '
        Me.ToolBtnOpenRegBmFile3.Name = "ToolBtnOpenRegBmFile3"
        Me.ToolBtnOpenRegBmFile3.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile3.Text = "3"
        '
        'ToolBtnOpenRegBmFile4
        '
        Me.ToolBtnOpenRegBmFile4.Name = "ToolBtnOpenRegBmFile4"
        Me.ToolBtnOpenRegBmFile4.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile4.Text = "4"
        '
        'ToolBtnOpenRegBmFile5
        '
        Me.ToolBtnOpenRegBmFile5.Name = "ToolBtnOpenRegBmFile5"
        Me.ToolBtnOpenRegBmFile5.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile5.Text = "5"
        '
        'ToolBtnOpenRegBmFile6
        '
        Me.ToolBtnOpenRegBmFile6.Name = "ToolBtnOpenRegBmFile6"
        Me.ToolBtnOpenRegBmFile6.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile6.Text = "6"
        '
        'ToolBtnOpenRegBmFile7
        '
        Me.ToolBtnOpenRegBmFile7.Name = "ToolBtnOpenRegBmFile7"
        Me.ToolBtnOpenRegBmFile7.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile7.Text = "7"
        '
        'ToolBtnOpenRegBmFile8
        '
        Me.ToolBtnOpenRegBmFile8.Name = "ToolBtnOpenRegBmFile8"
        Me.ToolBtnOpenRegBmFile8.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile8.Text = "8"
        '
        'ToolBtnOpenRegBmFile9
        '
        Me.ToolBtnOpenRegBmFile9.Name = "ToolBtnOpenRegBmFile9"
        Me.ToolBtnOpenRegBmFile9.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile9.Text = "9"
        '
        'ToolBtnOpenRegBmFile10
        '
        Me.ToolBtnOpenRegBmFile10.Name = "ToolBtnOpenRegBmFile10"
        Me.ToolBtnOpenRegBmFile10.Size = New System.Drawing.Size(152, 22)
        Me.ToolBtnOpenRegBmFile10.Text = "10"
        '
        'ToolBtnOpen
        '
        Me.ToolBtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpen.Image = Global.solleVo.My.Resources.Resources.shell32dll_5_03
        Me.ToolBtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpen.Name = "ToolBtnOpen"
        Me.ToolBtnOpen.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpen.Text = "ToolStripButton1"
        Me.ToolBtnOpen.ToolTipText = "開く"
        '
        'ToolBtnSave
        '
        Me.ToolBtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnSave.Image = Global.solleVo.My.Resources.Resources.setupapidll_105_01_size16_col3_img_2
        Me.ToolBtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnSave.Name = "ToolBtnSave"
        Me.ToolBtnSave.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnSave.Text = "ToolStripButton2"
        Me.ToolBtnSave.ToolTipText = "上書き保存"
        '
        'ToolBtnSaveAs
        '
        Me.ToolBtnSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnSaveAs.Image = Global.solleVo.My.Resources.Resources.setupapidll_105_01_size16_col2_img_2
        Me.ToolBtnSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnSaveAs.Name = "ToolBtnSaveAs"
        Me.ToolBtnSaveAs.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnSaveAs.Text = "ToolStripButton1"
        Me.ToolBtnSaveAs.ToolTipText = "名前を付けて保存"
        '
        'ToolBtnAddFolder
        '
        Me.ToolBtnAddFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnAddFolder.Image = Global.solleVo.My.Resources.Resources.shell32dll_4_03
        Me.ToolBtnAddFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnAddFolder.Name = "ToolBtnAddFolder"
        Me.ToolBtnAddFolder.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnAddFolder.Text = "ToolStripButton1"
        Me.ToolBtnAddFolder.ToolTipText = "新規フォルダ追加"
        '
        'ToolBtnAddSite
        '
        Me.ToolBtnAddSite.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnAddSite.Image = Global.solleVo.My.Resources.Resources.rundll32_100_03
        Me.ToolBtnAddSite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnAddSite.Name = "ToolBtnAddSite"
        Me.ToolBtnAddSite.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnAddSite.Text = "ToolStripButton2"
        Me.ToolBtnAddSite.ToolTipText = "新規サイト追加"
        '
        'ToolBtnProperty
        '
        Me.ToolBtnProperty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnProperty.Image = Global.solleVo.My.Resources.Resources.shell32dll_253_02_after
        Me.ToolBtnProperty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnProperty.Name = "ToolBtnProperty"
        Me.ToolBtnProperty.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnProperty.Text = "ToolStripButton3"
        Me.ToolBtnProperty.ToolTipText = "プロパティ"
        '
        'ToolBtnSearch
        '
        Me.ToolBtnSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnSearch.Image = Global.solleVo.My.Resources.Resources.shell32dll_23_03
        Me.ToolBtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnSearch.Name = "ToolBtnSearch"
        Me.ToolBtnSearch.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnSearch.Text = "ToolStripButton1"
        Me.ToolBtnSearch.ToolTipText = "検索"
        '
        'ToolBtnOption
        '
        Me.ToolBtnOption.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOption.Image = Global.solleVo.My.Resources.Resources.shell32dll_166_03
        Me.ToolBtnOption.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOption.Name = "ToolBtnOption"
        Me.ToolBtnOption.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOption.Text = "ToolStripButton1"
        Me.ToolBtnOption.ToolTipText = "オプション"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolBtnOpenIE, Me.ToolBtnOpenFirefox, Me.ToolBtnOpenChrome, Me.ToolBtnOpenSafari, Me.ToolBtnOpenOpera, Me.ToolBtnOpenSleipnir, Me.ToolBtnOpenLuna, Me.ToolBtnOpenSM, Me.ToolBtnOpenNS9, Me.ToolBtnOpenNS7, Me.ToolBtnOpenNS4, Me.ToolBtnOpenHide, Me.ToolBtnOpenIETestDef, Me.ToolBtnOpenIETestAll, Me.ToolBtnOpenIETest876, Me.ToolBtnOpenIETest87, Me.ToolBtnOpenIETest8, Me.ToolBtnOpenIETest7, Me.ToolBtnOpenIETest6, Me.ToolBtnOpenIETest55, Me.ToolBtnOpenAny1, Me.ToolBtnOpenAny2})
        Me.ToolStrip1.Location = New System.Drawing.Point(227, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(582, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripLabel1.Text = "閲覧"
        '
        'ToolBtnOpenIE
        '
        Me.ToolBtnOpenIE.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBtnOpenIE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIE.Image = CType(resources.GetObject("ToolBtnOpenIE.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIE.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIE.Name = "ToolBtnOpenIE"
        Me.ToolBtnOpenIE.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIE.ToolTipText = "IE"
        '
        'ToolBtnOpenFirefox
        '
        Me.ToolBtnOpenFirefox.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBtnOpenFirefox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenFirefox.Image = CType(resources.GetObject("ToolBtnOpenFirefox.Image"), System.Drawing.Image)
        Me.ToolBtnOpenFirefox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenFirefox.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenFirefox.Name = "ToolBtnOpenFirefox"
        Me.ToolBtnOpenFirefox.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenFirefox.ToolTipText = "Firefox"
        '
        'ToolBtnOpenChrome
        '
        Me.ToolBtnOpenChrome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenChrome.Image = CType(resources.GetObject("ToolBtnOpenChrome.Image"), System.Drawing.Image)
        Me.ToolBtnOpenChrome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenChrome.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenChrome.Name = "ToolBtnOpenChrome"
        Me.ToolBtnOpenChrome.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenChrome.ToolTipText = "Google Chrome"
        '
        'ToolBtnOpenSafari
        '
        Me.ToolBtnOpenSafari.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenSafari.Image = CType(resources.GetObject("ToolBtnOpenSafari.Image"), System.Drawing.Image)
        Me.ToolBtnOpenSafari.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenSafari.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenSafari.Name = "ToolBtnOpenSafari"
        Me.ToolBtnOpenSafari.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenSafari.ToolTipText = "Safari"
        '
        'ToolBtnOpenOpera
        '
        Me.ToolBtnOpenOpera.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenOpera.Image = CType(resources.GetObject("ToolBtnOpenOpera.Image"), System.Drawing.Image)
        Me.ToolBtnOpenOpera.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenOpera.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenOpera.Name = "ToolBtnOpenOpera"
        Me.ToolBtnOpenOpera.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenOpera.ToolTipText = "Opera"
        '
        'ToolBtnOpenSleipnir
        '
        Me.ToolBtnOpenSleipnir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenSleipnir.Image = CType(resources.GetObject("ToolBtnOpenSleipnir.Image"), System.Drawing.Image)
        Me.ToolBtnOpenSleipnir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenSleipnir.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenSleipnir.Name = "ToolBtnOpenSleipnir"
        Me.ToolBtnOpenSleipnir.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenSleipnir.ToolTipText = "Sleipnir"
        '
        'ToolBtnOpenLuna
        '
        Me.ToolBtnOpenLuna.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenLuna.Image = CType(resources.GetObject("ToolBtnOpenLuna.Image"), System.Drawing.Image)
        Me.ToolBtnOpenLuna.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenLuna.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenLuna.Name = "ToolBtnOpenLuna"
        Me.ToolBtnOpenLuna.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenLuna.ToolTipText = "Lunascape"
        '
        'ToolBtnOpenSM
        '
        Me.ToolBtnOpenSM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenSM.Image = CType(resources.GetObject("ToolBtnOpenSM.Image"), System.Drawing.Image)
        Me.ToolBtnOpenSM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenSM.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenSM.Name = "ToolBtnOpenSM"
        Me.ToolBtnOpenSM.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenSM.ToolTipText = "SeaMonkey"
        '
        'ToolBtnOpenNS9
        '
        Me.ToolBtnOpenNS9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenNS9.Image = CType(resources.GetObject("ToolBtnOpenNS9.Image"), System.Drawing.Image)
        Me.ToolBtnOpenNS9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenNS9.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenNS9.Name = "ToolBtnOpenNS9"
        Me.ToolBtnOpenNS9.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenNS9.ToolTipText = "Netscape9"
        '
        'ToolBtnOpenNS7
        '
        Me.ToolBtnOpenNS7.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBtnOpenNS7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenNS7.Image = CType(resources.GetObject("ToolBtnOpenNS7.Image"), System.Drawing.Image)
        Me.ToolBtnOpenNS7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenNS7.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenNS7.Name = "ToolBtnOpenNS7"
        Me.ToolBtnOpenNS7.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenNS7.ToolTipText = "Netscape7"
        '
        'ToolBtnOpenNS4
        '
        Me.ToolBtnOpenNS4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenNS4.Image = CType(resources.GetObject("ToolBtnOpenNS4.Image"), System.Drawing.Image)
        Me.ToolBtnOpenNS4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenNS4.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenNS4.Name = "ToolBtnOpenNS4"
        Me.ToolBtnOpenNS4.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenNS4.ToolTipText = "Netscape4"
        '
        'ToolBtnOpenHide
        '
        Me.ToolBtnOpenHide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenHide.Image = CType(resources.GetObject("ToolBtnOpenHide.Image"), System.Drawing.Image)
        Me.ToolBtnOpenHide.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenHide.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenHide.Name = "ToolBtnOpenHide"
        Me.ToolBtnOpenHide.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenHide.ToolTipText = "Hidemaru"
        '
        'ToolBtnOpenIETestDef
        '
        Me.ToolBtnOpenIETestDef.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETestDef.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBtnOpenIETestDef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolBtnOpenIETestDef.Image = CType(resources.GetObject("ToolBtnOpenIETestDef.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETestDef.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETestDef.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETestDef.Name = "ToolBtnOpenIETestDef"
        Me.ToolBtnOpenIETestDef.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETestDef.Text = "Def"
        Me.ToolBtnOpenIETestDef.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETestDef.ToolTipText = "IETester - Default"
        '
        'ToolBtnOpenIETestAll
        '
        Me.ToolBtnOpenIETestAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETestAll.Image = CType(resources.GetObject("ToolBtnOpenIETestAll.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETestAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETestAll.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETestAll.Name = "ToolBtnOpenIETestAll"
        Me.ToolBtnOpenIETestAll.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETestAll.Text = "All"
        Me.ToolBtnOpenIETestAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETestAll.ToolTipText = "IETester - All"
        '
        'ToolBtnOpenIETest876
        '
        Me.ToolBtnOpenIETest876.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETest876.Image = CType(resources.GetObject("ToolBtnOpenIETest876.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETest876.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETest876.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETest876.Name = "ToolBtnOpenIETest876"
        Me.ToolBtnOpenIETest876.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETest876.Text = "876"
        Me.ToolBtnOpenIETest876.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETest876.ToolTipText = "IETester - IE8 IE7 IE6"
        '
        'ToolBtnOpenIETest87
        '
        Me.ToolBtnOpenIETest87.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETest87.Image = CType(resources.GetObject("ToolBtnOpenIETest87.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETest87.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETest87.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETest87.Name = "ToolBtnOpenIETest87"
        Me.ToolBtnOpenIETest87.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETest87.Text = "87"
        Me.ToolBtnOpenIETest87.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETest87.ToolTipText = "IETester - IE8 IE7"
        '
        'ToolBtnOpenIETest8
        '
        Me.ToolBtnOpenIETest8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETest8.Image = CType(resources.GetObject("ToolBtnOpenIETest8.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETest8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETest8.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETest8.Name = "ToolBtnOpenIETest8"
        Me.ToolBtnOpenIETest8.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETest8.Text = "8"
        Me.ToolBtnOpenIETest8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETest8.ToolTipText = "IETester - IE8"
        '
        'ToolBtnOpenIETest7
        '
        Me.ToolBtnOpenIETest7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETest7.Image = CType(resources.GetObject("ToolBtnOpenIETest7.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETest7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETest7.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETest7.Name = "ToolBtnOpenIETest7"
        Me.ToolBtnOpenIETest7.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETest7.Text = "7"
        Me.ToolBtnOpenIETest7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETest7.ToolTipText = "IETester - IE7"
        '
        'ToolBtnOpenIETest6
        '
        Me.ToolBtnOpenIETest6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETest6.Image = CType(resources.GetObject("ToolBtnOpenIETest6.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETest6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETest6.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETest6.Name = "ToolBtnOpenIETest6"
        Me.ToolBtnOpenIETest6.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETest6.Text = "6"
        Me.ToolBtnOpenIETest6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETest6.ToolTipText = "IETester - IE6"
        '
        'ToolBtnOpenIETest55
        '
        Me.ToolBtnOpenIETest55.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenIETest55.Image = CType(resources.GetObject("ToolBtnOpenIETest55.Image"), System.Drawing.Image)
        Me.ToolBtnOpenIETest55.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenIETest55.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenIETest55.Name = "ToolBtnOpenIETest55"
        Me.ToolBtnOpenIETest55.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenIETest55.Text = "55"
        Me.ToolBtnOpenIETest55.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolBtnOpenIETest55.ToolTipText = "IETester - IE5"
        '
        'ToolBtnOpenAny1
        '
        Me.ToolBtnOpenAny1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenAny1.Image = CType(resources.GetObject("ToolBtnOpenAny1.Image"), System.Drawing.Image)
        Me.ToolBtnOpenAny1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenAny1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenAny1.Name = "ToolBtnOpenAny1"
        Me.ToolBtnOpenAny1.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenAny1.ToolTipText = "任意1"
        '
        'ToolBtnOpenAny2
        '
        Me.ToolBtnOpenAny2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnOpenAny2.Image = CType(resources.GetObject("ToolBtnOpenAny2.Image"), System.Drawing.Image)
        Me.ToolBtnOpenAny2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnOpenAny2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnOpenAny2.Name = "ToolBtnOpenAny2"
        Me.ToolBtnOpenAny2.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnOpenAny2.ToolTipText = "任意2"
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.BackColor = System.Drawing.Color.White
        Me.TreeView1.ContextMenuStrip = Me.TVContextMenu
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(0, 49)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(160, 546)
        Me.TreeView1.TabIndex = 0
        '
        'TVContextMenu
        '
        Me.TVContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TVCtxMnuCopyTitletoCB, Me.ToolStripSeparator11, Me.TVCtxMnuProperty, Me.ToolStripSeparator10, Me.TVCtxMnuAddFolder})
        Me.TVContextMenu.Name = "TVContextMenu"
        Me.TVContextMenu.Size = New System.Drawing.Size(211, 82)
        '
        'TVCtxMnuCopyTitletoCB
        '
        Me.TVCtxMnuCopyTitletoCB.Name = "TVCtxMnuCopyTitletoCB"
        Me.TVCtxMnuCopyTitletoCB.Size = New System.Drawing.Size(210, 22)
        Me.TVCtxMnuCopyTitletoCB.Text = "タイトルをクリップボードにコピー"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(207, 6)
        '
        'TVCtxMnuProperty
        '
        Me.TVCtxMnuProperty.Name = "TVCtxMnuProperty"
        Me.TVCtxMnuProperty.Size = New System.Drawing.Size(210, 22)
        Me.TVCtxMnuProperty.Text = "プロパティ"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(207, 6)
        '
        'TVCtxMnuAddFolder
        '
        Me.TVCtxMnuAddFolder.Name = "TVCtxMnuAddFolder"
        Me.TVCtxMnuAddFolder.Size = New System.Drawing.Size(210, 22)
        Me.TVCtxMnuAddFolder.Text = "新規フォルダ追加"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'LVContextMenu
        '
        Me.LVContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LVCtxMnuOpenIE, Me.LVCtxMnuOpenFirefox, Me.LVCtxMnuOpenChrome, Me.LVCtxMnuOpenSafari, Me.LVCtxMnuOpenOpera, Me.LVCtxMnuOpenSleipnir, Me.LVCtxMnuOpenLuna, Me.LVCtxMnuOpenSM, Me.LVCtxMnuOpenNS9, Me.LVCtxMnuOpenNS7, Me.LVCtxMnuOpenNS4, Me.LVCtxMnuOpenHide, Me.LVCtxMnuOpenIETestDef, Me.LVCtxMnuOpenIETestAll, Me.LVCtxMnuOpenIETest876, Me.LVCtxMnuOpenIETest87, Me.LVCtxMnuOpenIETest8, Me.LVCtxMnuOpenIETest7, Me.LVCtxMnuOpenIETest6, Me.LVCtxMnuOpenIETest55, Me.LVCtxMnuOpenAny1, Me.LVCtxMnuOpenAny2, Me.ToolStripSeparator8, Me.LVCtxMnuCopyTitletoCB, Me.LVCtxMnuCopyURLtoCB, Me.ToolStripSeparator2, Me.LVCtxMnuProperty, Me.ToolStripSeparator9, Me.LVCtxMnuAddFolder, Me.LVCtxMnuAddSite, Me.ToolStripSeparator1, Me.LVCtxMnuCutItem, Me.LVCtxMnuCopyItem, Me.LVCtxMnuPasteItem, Me.LVCtxMnuDeleteItem})
        Me.LVContextMenu.Name = "LVContextMenu"
        Me.LVContextMenu.Size = New System.Drawing.Size(216, 710)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(212, 6)
        '
        'LVCtxMnuCopyTitletoCB
        '
        Me.LVCtxMnuCopyTitletoCB.Name = "LVCtxMnuCopyTitletoCB"
        Me.LVCtxMnuCopyTitletoCB.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuCopyTitletoCB.Text = "タイトルをクリップボードにコピー"
        '
        'LVCtxMnuCopyURLtoCB
        '
        Me.LVCtxMnuCopyURLtoCB.Name = "LVCtxMnuCopyURLtoCB"
        Me.LVCtxMnuCopyURLtoCB.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuCopyURLtoCB.Text = "URLをクリップボードにコピー"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'LVCtxMnuProperty
        '
        Me.LVCtxMnuProperty.Name = "LVCtxMnuProperty"
        Me.LVCtxMnuProperty.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuProperty.Text = "プロパティ"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(212, 6)
        '
        'LVCtxMnuAddFolder
        '
        Me.LVCtxMnuAddFolder.Name = "LVCtxMnuAddFolder"
        Me.LVCtxMnuAddFolder.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuAddFolder.Text = "新規フォルダ追加"
        '
        'LVCtxMnuAddSite
        '
        Me.LVCtxMnuAddSite.Name = "LVCtxMnuAddSite"
        Me.LVCtxMnuAddSite.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuAddSite.Text = "新規サイト追加"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'LVCtxMnuCutItem
        '
        Me.LVCtxMnuCutItem.Name = "LVCtxMnuCutItem"
        Me.LVCtxMnuCutItem.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuCutItem.Text = "切り取り"
        '
        'LVCtxMnuCopyItem
        '
        Me.LVCtxMnuCopyItem.Name = "LVCtxMnuCopyItem"
        Me.LVCtxMnuCopyItem.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuCopyItem.Text = "コピー"
        '
        'LVCtxMnuPasteItem
        '
        Me.LVCtxMnuPasteItem.Name = "LVCtxMnuPasteItem"
        Me.LVCtxMnuPasteItem.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuPasteItem.Text = "貼り付け"
        '
        'LVCtxMnuDeleteItem
        '
        Me.LVCtxMnuDeleteItem.Name = "LVCtxMnuDeleteItem"
        Me.LVCtxMnuDeleteItem.Size = New System.Drawing.Size(215, 22)
        Me.LVCtxMnuDeleteItem.Text = "削除"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ToolStrip2)
        Me.Panel4.Controls.Add(Me.StatusStrip1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 595)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(838, 24)
        Me.Panel4.TabIndex = 3
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.ToolStripLabel3, Me.ToolBtnGetIE, Me.ToolBtnGetFirefox, Me.ToolBtnGetChrome, Me.ToolBtnGetSafari, Me.ToolBtnGetOpera, Me.ToolBtnGetSleipnir, Me.ToolBtnGetLuna, Me.ToolBtnGetSM, Me.ToolBtnGetNS9, Me.ToolBtnGetNS7, Me.ToolBtnGetNS4})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip2.Location = New System.Drawing.Point(526, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(313, 25)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripLabel3.Text = "取得"
        '
        'ToolBtnGetIE
        '
        Me.ToolBtnGetIE.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBtnGetIE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetIE.Image = CType(resources.GetObject("ToolBtnGetIE.Image"), System.Drawing.Image)
        Me.ToolBtnGetIE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetIE.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetIE.Name = "ToolBtnGetIE"
        Me.ToolBtnGetIE.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetIE.ToolTipText = "IE"
        '
        'ToolBtnGetFirefox
        '
        Me.ToolBtnGetFirefox.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBtnGetFirefox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetFirefox.Image = CType(resources.GetObject("ToolBtnGetFirefox.Image"), System.Drawing.Image)
        Me.ToolBtnGetFirefox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetFirefox.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetFirefox.Name = "ToolBtnGetFirefox"
        Me.ToolBtnGetFirefox.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetFirefox.ToolTipText = "Firefox"
        '
        'ToolBtnGetChrome
        '
        Me.ToolBtnGetChrome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetChrome.Image = CType(resources.GetObject("ToolBtnGetChrome.Image"), System.Drawing.Image)
        Me.ToolBtnGetChrome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetChrome.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetChrome.Name = "ToolBtnGetChrome"
        Me.ToolBtnGetChrome.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetChrome.ToolTipText = "Google Chrome"
        '
        'ToolBtnGetSafari
        '
        Me.ToolBtnGetSafari.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetSafari.Image = CType(resources.GetObject("ToolBtnGetSafari.Image"), System.Drawing.Image)
        Me.ToolBtnGetSafari.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetSafari.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetSafari.Name = "ToolBtnGetSafari"
        Me.ToolBtnGetSafari.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetSafari.ToolTipText = "Safari"
        '
        'ToolBtnGetOpera
        '
        Me.ToolBtnGetOpera.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetOpera.Image = CType(resources.GetObject("ToolBtnGetOpera.Image"), System.Drawing.Image)
        Me.ToolBtnGetOpera.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetOpera.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetOpera.Name = "ToolBtnGetOpera"
        Me.ToolBtnGetOpera.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetOpera.ToolTipText = "Opera"
        '
        'ToolBtnGetSleipnir
        '
        Me.ToolBtnGetSleipnir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetSleipnir.Image = CType(resources.GetObject("ToolBtnGetSleipnir.Image"), System.Drawing.Image)
        Me.ToolBtnGetSleipnir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetSleipnir.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetSleipnir.Name = "ToolBtnGetSleipnir"
        Me.ToolBtnGetSleipnir.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetSleipnir.ToolTipText = "Sleipnir"
        '
        'ToolBtnGetLuna
        '
        Me.ToolBtnGetLuna.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetLuna.Image = CType(resources.GetObject("ToolBtnGetLuna.Image"), System.Drawing.Image)
        Me.ToolBtnGetLuna.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetLuna.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetLuna.Name = "ToolBtnGetLuna"
        Me.ToolBtnGetLuna.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetLuna.ToolTipText = "Lunascape"
        '
        'ToolBtnGetSM
        '
        Me.ToolBtnGetSM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetSM.Image = CType(resources.GetObject("ToolBtnGetSM.Image"), System.Drawing.Image)
        Me.ToolBtnGetSM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetSM.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetSM.Name = "ToolBtnGetSM"
        Me.ToolBtnGetSM.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetSM.ToolTipText = "SeaMonkey"
        '
        'ToolBtnGetNS9
        '
        Me.ToolBtnGetNS9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetNS9.Image = CType(resources.GetObject("ToolBtnGetNS9.Image"), System.Drawing.Image)
        Me.ToolBtnGetNS9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetNS9.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetNS9.Name = "ToolBtnGetNS9"
        Me.ToolBtnGetNS9.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetNS9.ToolTipText = "Netscape9"
        '
        'ToolBtnGetNS7
        '
        Me.ToolBtnGetNS7.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBtnGetNS7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetNS7.Image = CType(resources.GetObject("ToolBtnGetNS7.Image"), System.Drawing.Image)
        Me.ToolBtnGetNS7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetNS7.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetNS7.Name = "ToolBtnGetNS7"
        Me.ToolBtnGetNS7.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetNS7.ToolTipText = "Netscape7"
        '
        'ToolBtnGetNS4
        '
        Me.ToolBtnGetNS4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnGetNS4.Image = CType(resources.GetObject("ToolBtnGetNS4.Image"), System.Drawing.Image)
        Me.ToolBtnGetNS4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnGetNS4.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.ToolBtnGetNS4.Name = "ToolBtnGetNS4"
        Me.ToolBtnGetNS4.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnGetNS4.ToolTipText = "Netscape4"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(17, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        '
        'statusLabel1
        '
        Me.statusLabel1.Name = "statusLabel1"
        Me.statusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.AutoArrange = False
        Me.ListView1.BackColor = System.Drawing.Color.White
        Me.ListView1.ContextMenuStrip = Me.LVContextMenu
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(163, 49)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(675, 546)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'TreeView2
        '
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.ImageList = Me.ImageList1
        Me.TreeView2.Location = New System.Drawing.Point(517, 200)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.SelectedImageIndex = 0
        Me.TreeView2.Size = New System.Drawing.Size(173, 273)
        Me.TreeView2.TabIndex = 2
        Me.TreeView2.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(160, 49)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 546)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.NIContextMenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "μLa-bookmark"
        '
        'NIContextMenu
        '
        Me.NIContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NICtxMnuSettingOption, Me.ToolStripSeparator5, Me.NICtxMnuGetIE, Me.NICtxMnuGetFirefox, Me.NICtxMnuGetChrome, Me.NICtxMnuGetSafari, Me.NICtxMnuGetOpera, Me.NICtxMnuGetSleipnir, Me.NICtxMnuGetLuna, Me.NICtxMnuGetSM, Me.NICtxMnuGetNS9, Me.NICtxMnuGetNS7, Me.NICtxMnuGetNS4, Me.ToolStripSeparator6, Me.NICtxMnuFinish})
        Me.NIContextMenu.Name = "NIContextMenu"
        Me.NIContextMenu.Size = New System.Drawing.Size(195, 302)
        '
        'NICtxMnuSettingOption
        '
        Me.NICtxMnuSettingOption.Name = "NICtxMnuSettingOption"
        Me.NICtxMnuSettingOption.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuSettingOption.Text = "オプション"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(191, 6)
        '
        'NICtxMnuGetIE
        '
        Me.NICtxMnuGetIE.Name = "NICtxMnuGetIE"
        Me.NICtxMnuGetIE.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetIE.Text = "IE から取得"
        '
        'NICtxMnuGetFirefox
        '
        Me.NICtxMnuGetFirefox.Name = "NICtxMnuGetFirefox"
        Me.NICtxMnuGetFirefox.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetFirefox.Text = "Firefox から取得"
        '
        'NICtxMnuGetChrome
        '
        Me.NICtxMnuGetChrome.Name = "NICtxMnuGetChrome"
        Me.NICtxMnuGetChrome.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetChrome.Text = "Google Chrome から取得"
        '
        'NICtxMnuGetSafari
        '
        Me.NICtxMnuGetSafari.Name = "NICtxMnuGetSafari"
        Me.NICtxMnuGetSafari.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetSafari.Text = "Safari から取得"
        '
        'NICtxMnuGetOpera
        '
        Me.NICtxMnuGetOpera.Name = "NICtxMnuGetOpera"
        Me.NICtxMnuGetOpera.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetOpera.Text = "Opera から取得"
        '
        'NICtxMnuGetSleipnir
        '
        Me.NICtxMnuGetSleipnir.Name = "NICtxMnuGetSleipnir"
        Me.NICtxMnuGetSleipnir.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetSleipnir.Text = "Sleipnir から取得"
        '
        'NICtxMnuGetLuna
        '
        Me.NICtxMnuGetLuna.Name = "NICtxMnuGetLuna"
        Me.NICtxMnuGetLuna.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetLuna.Text = "Lunascape から取得"
        '
        'NICtxMnuGetSM
        '
        Me.NICtxMnuGetSM.Name = "NICtxMnuGetSM"
        Me.NICtxMnuGetSM.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetSM.Text = "SeaMonkey から取得"
        '
        'NICtxMnuGetNS9
        '
        Me.NICtxMnuGetNS9.Name = "NICtxMnuGetNS9"
        Me.NICtxMnuGetNS9.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetNS9.Text = "Netscape9 から取得"
        '
        'NICtxMnuGetNS7
        '
        Me.NICtxMnuGetNS7.Name = "NICtxMnuGetNS7"
        Me.NICtxMnuGetNS7.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetNS7.Text = "Netscape7 から取得"
        '
        'NICtxMnuGetNS4
        '
        Me.NICtxMnuGetNS4.Name = "NICtxMnuGetNS4"
        Me.NICtxMnuGetNS4.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuGetNS4.Text = "Netscape4 から取得"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(191, 6)
        '
        'NICtxMnuFinish
        '
        Me.NICtxMnuFinish.Name = "NICtxMnuFinish"
        Me.NICtxMnuFinish.Size = New System.Drawing.Size(194, 22)
        Me.NICtxMnuFinish.Text = "終了"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ToolStrip1)
        Me.Panel2.Controls.Add(Me.ToolStrip3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(838, 24)
        Me.Panel2.TabIndex = 6
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Enabled = False
        Me.Splitter2.Location = New System.Drawing.Point(0, 24)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(838, 1)
        Me.Splitter2.TabIndex = 7
        Me.Splitter2.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(378, 497)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox8.TabIndex = 11
        Me.PictureBox8.TabStop = False
        Me.PictureBox8.Visible = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(378, 440)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox7.TabIndex = 10
        Me.PictureBox7.TabStop = False
        Me.PictureBox7.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(12, 497)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox4.TabIndex = 9
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(12, 440)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox3.TabIndex = 8
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(378, 383)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox6.TabIndex = 4
        Me.PictureBox6.TabStop = False
        Me.PictureBox6.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(378, 296)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox5.TabIndex = 3
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(12, 383)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Location = New System.Drawing.Point(12, 296)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(838, 619)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.TreeView2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TVContextMenu.ResumeLayout(False)
        Me.LVContextMenu.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.NIContextMenu.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
