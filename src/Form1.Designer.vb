<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TVContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TVCtxMnuAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCtxMnuProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LVCtxMnuAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuAddSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LVCtxMnuDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuPasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuCutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileFinish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuHelpVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenFirefox As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenNS7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenNS4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenOpera As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenSleipnir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenLuna As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents MnuSettingOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenIE As System.Windows.Forms.ToolStripButton
    Friend WithEvents MnuFileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolBtnGetIE As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetFirefox As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetNS7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetNS4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetOpera As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetSleipnir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetLuna As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents chkBoxNewTab As System.Windows.Forms.CheckBox
    Friend WithEvents MnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolBtnAddFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnAddSite As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnProperty As System.Windows.Forms.ToolStripButton
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents NIContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NICtxMnuGetIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetFirefox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetNS7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetNS4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetOpera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetSleipnir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetLuna As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuSettingOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NICtxMnuFinish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents ToolBtnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents MnuFileImportmLa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFileImportIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBm As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolBtnOpenRegBmFile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuCopyURLtoCB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolBtnOpenRegBmFile6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenRegBmFile10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSearchSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents LVCtxMnuOpenIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenFirefox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenNS7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenNS4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenOpera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenSleipnir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenLuna As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenChrome As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetChrome As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenChrome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetChrome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenSM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetSM As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LVCtxMnuCopyTitletoCB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCtxMnuCopyTitletoCB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuFileImportHtml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenSafari As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenHide As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETestDef As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenSafari As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETestDef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenIETestAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETest876 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETest87 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETest8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETest7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETest6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenIETest55 As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenIETestAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest876 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest87 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVCtxMnuOpenIETest55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolBtnOpenAny1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenAny1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOpenNS9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenNS9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NICtxMnuGetNS9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnGetNS9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnOpenAny2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents LVCtxMnuOpenAny2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBtnOption As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnGetSafari As System.Windows.Forms.ToolStripButton
    Friend WithEvents NICtxMnuGetSafari As System.Windows.Forms.ToolStripMenuItem

End Class
