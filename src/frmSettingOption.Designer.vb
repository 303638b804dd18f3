<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingOption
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnPrgFileSM = New System.Windows.Forms.Button()
        Me.txtPrgFileSM = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenSM = New System.Windows.Forms.CheckBox()
        Me.btnPrgFileChrome = New System.Windows.Forms.Button()
        Me.txtPrgFileChrome = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenChrome = New System.Windows.Forms.CheckBox()
        Me.combStdBrowser = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnPrgFileLuna = New System.Windows.Forms.Button()
        Me.btnPrgFileSleipnir = New System.Windows.Forms.Button()
        Me.btnPrgFileOpera = New System.Windows.Forms.Button()
        Me.btnPrgFileFirefox = New System.Windows.Forms.Button()
        Me.txtPrgFileLuna = New System.Windows.Forms.TextBox()
        Me.txtPrgFileSleipnir = New System.Windows.Forms.TextBox()
        Me.txtPrgFileOpera = New System.Windows.Forms.TextBox()
        Me.txtPrgFileFirefox = New System.Windows.Forms.TextBox()
        Me.chkBoxGetLuna = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenLuna = New System.Windows.Forms.CheckBox()
        Me.chkBoxGetSleipnir = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenSleipnir = New System.Windows.Forms.CheckBox()
        Me.chkBoxGetOpera = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenOpera = New System.Windows.Forms.CheckBox()
        Me.chkBoxGetNS4 = New System.Windows.Forms.CheckBox()
        Me.chkBoxGetNS7 = New System.Windows.Forms.CheckBox()
        Me.chkBoxGetFirefox = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenFirefox = New System.Windows.Forms.CheckBox()
        Me.btnPrgFileIE = New System.Windows.Forms.Button()
        Me.txtPrgFileIE = New System.Windows.Forms.TextBox()
        Me.chkBoxGetIE = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkBoxOpenIE = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnPrgFileAny2 = New System.Windows.Forms.Button()
        Me.txtPrgFileAny2 = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenAny2 = New System.Windows.Forms.CheckBox()
        Me.btnPrgFileAny1 = New System.Windows.Forms.Button()
        Me.txtPrgFileAny1 = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenAny1 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkBoxOpenIETest55 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenIETest6 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenIETest7 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenIETest8 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenIETest87 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenIETest876 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenIETestAll = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnPrgFileIETest = New System.Windows.Forms.Button()
        Me.txtPrgFileIETest = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenIETestDef = New System.Windows.Forms.CheckBox()
        Me.btnPrgFileHide = New System.Windows.Forms.Button()
        Me.txtPrgFileHide = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenHide = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnBookmarkFile10 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile10 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile9 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile9 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile8 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile8 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile7 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile7 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile6 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile6 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile5 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile5 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile4 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile4 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile3 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile3 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile2 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnBookmarkFile1 = New System.Windows.Forms.Button()
        Me.txtBookmarkFile1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnPrgFileSafari = New System.Windows.Forms.Button()
        Me.txtPrgFileSafari = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenSafari = New System.Windows.Forms.CheckBox()
        Me.btnPrgFileNS9 = New System.Windows.Forms.Button()
        Me.txtPrgFileNS9 = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenNS9 = New System.Windows.Forms.CheckBox()
        Me.btnPrgFileNS4 = New System.Windows.Forms.Button()
        Me.btnPrgFileNS7 = New System.Windows.Forms.Button()
        Me.txtPrgFileNS4 = New System.Windows.Forms.TextBox()
        Me.txtPrgFileNS7 = New System.Windows.Forms.TextBox()
        Me.chkBoxOpenNS4 = New System.Windows.Forms.CheckBox()
        Me.chkBoxOpenNS7 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(10, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(470, 375)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnPrgFileSafari)
        Me.TabPage1.Controls.Add(Me.txtPrgFileSafari)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenSafari)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.btnPrgFileSM)
        Me.TabPage1.Controls.Add(Me.txtPrgFileSM)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenSM)
        Me.TabPage1.Controls.Add(Me.btnPrgFileChrome)
        Me.TabPage1.Controls.Add(Me.txtPrgFileChrome)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenChrome)
        Me.TabPage1.Controls.Add(Me.combStdBrowser)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.btnPrgFileLuna)
        Me.TabPage1.Controls.Add(Me.btnPrgFileSleipnir)
        Me.TabPage1.Controls.Add(Me.btnPrgFileOpera)
        Me.TabPage1.Controls.Add(Me.btnPrgFileFirefox)
        Me.TabPage1.Controls.Add(Me.txtPrgFileLuna)
        Me.TabPage1.Controls.Add(Me.txtPrgFileSleipnir)
        Me.TabPage1.Controls.Add(Me.txtPrgFileOpera)
        Me.TabPage1.Controls.Add(Me.txtPrgFileFirefox)
        Me.TabPage1.Controls.Add(Me.chkBoxGetLuna)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenLuna)
        Me.TabPage1.Controls.Add(Me.chkBoxGetSleipnir)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenSleipnir)
        Me.TabPage1.Controls.Add(Me.chkBoxGetOpera)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenOpera)
        Me.TabPage1.Controls.Add(Me.chkBoxGetNS4)
        Me.TabPage1.Controls.Add(Me.chkBoxGetNS7)
        Me.TabPage1.Controls.Add(Me.chkBoxGetFirefox)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenFirefox)
        Me.TabPage1.Controls.Add(Me.btnPrgFileIE)
        Me.TabPage1.Controls.Add(Me.txtPrgFileIE)
        Me.TabPage1.Controls.Add(Me.chkBoxGetIE)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.chkBoxOpenIE)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(462, 350)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ブラウザ1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "閲覧・取得"
        '
        'btnPrgFileSM
        '
        Me.btnPrgFileSM.Location = New System.Drawing.Point(425, 225)
        Me.btnPrgFileSM.Name = "btnPrgFileSM"
        Me.btnPrgFileSM.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileSM.TabIndex = 24
        Me.btnPrgFileSM.Text = "..."
        Me.btnPrgFileSM.UseVisualStyleBackColor = True
        '
        'txtPrgFileSM
        '
        Me.txtPrgFileSM.Location = New System.Drawing.Point(115, 225)
        Me.txtPrgFileSM.Name = "txtPrgFileSM"
        Me.txtPrgFileSM.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileSM.TabIndex = 23
        '
        'chkBoxOpenSM
        '
        Me.chkBoxOpenSM.AutoSize = True
        Me.chkBoxOpenSM.Location = New System.Drawing.Point(12, 227)
        Me.chkBoxOpenSM.Name = "chkBoxOpenSM"
        Me.chkBoxOpenSM.Size = New System.Drawing.Size(82, 16)
        Me.chkBoxOpenSM.TabIndex = 22
        Me.chkBoxOpenSM.Text = "SeaMonkey"
        Me.chkBoxOpenSM.UseVisualStyleBackColor = True
        '
        'btnPrgFileChrome
        '
        Me.btnPrgFileChrome.Location = New System.Drawing.Point(425, 100)
        Me.btnPrgFileChrome.Name = "btnPrgFileChrome"
        Me.btnPrgFileChrome.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileChrome.TabIndex = 9
        Me.btnPrgFileChrome.Text = "..."
        Me.btnPrgFileChrome.UseVisualStyleBackColor = True
        '
        'txtPrgFileChrome
        '
        Me.txtPrgFileChrome.Location = New System.Drawing.Point(115, 100)
        Me.txtPrgFileChrome.Name = "txtPrgFileChrome"
        Me.txtPrgFileChrome.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileChrome.TabIndex = 8
        '
        'chkBoxOpenChrome
        '
        Me.chkBoxOpenChrome.AutoSize = True
        Me.chkBoxOpenChrome.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBoxOpenChrome.Location = New System.Drawing.Point(12, 102)
        Me.chkBoxOpenChrome.Name = "chkBoxOpenChrome"
        Me.chkBoxOpenChrome.Size = New System.Drawing.Size(102, 16)
        Me.chkBoxOpenChrome.TabIndex = 7
        Me.chkBoxOpenChrome.Text = "Google Chrome"
        Me.chkBoxOpenChrome.UseVisualStyleBackColor = True
        '
        'combStdBrowser
        '
        Me.combStdBrowser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combStdBrowser.FormattingEnabled = True
        Me.combStdBrowser.Items.AddRange(New Object() {"IE", "Firefox", "Google Chrome", "Safari", "Opera", "Sleipnir", "Lunascape", "SeaMonkey", "Netscape9", "Netscape7", "Netscape4", "Hidemaru", "IETester - Default", "IETester - All", "IETester - IE8 IE7 IE6", "IETester - IE8 IE7", "IETester - IE8", "IETester - IE7", "IETester - IE6", "IETester - IE55", "任意のブラウザ1", "任意のブラウザ2"})
        Me.combStdBrowser.Location = New System.Drawing.Point(235, 310)
        Me.combStdBrowser.Name = "combStdBrowser"
        Me.combStdBrowser.Size = New System.Drawing.Size(150, 20)
        Me.combStdBrowser.TabIndex = 25
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 314)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(216, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "登録サイトをダブルクリックした時に開くブラウザ"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(115, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "プログラムファイル"
        '
        'btnPrgFileLuna
        '
        Me.btnPrgFileLuna.Location = New System.Drawing.Point(425, 200)
        Me.btnPrgFileLuna.Name = "btnPrgFileLuna"
        Me.btnPrgFileLuna.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileLuna.TabIndex = 21
        Me.btnPrgFileLuna.Text = "..."
        Me.btnPrgFileLuna.UseVisualStyleBackColor = True
        '
        'btnPrgFileSleipnir
        '
        Me.btnPrgFileSleipnir.Location = New System.Drawing.Point(425, 175)
        Me.btnPrgFileSleipnir.Name = "btnPrgFileSleipnir"
        Me.btnPrgFileSleipnir.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileSleipnir.TabIndex = 18
        Me.btnPrgFileSleipnir.Text = "..."
        Me.btnPrgFileSleipnir.UseVisualStyleBackColor = True
        '
        'btnPrgFileOpera
        '
        Me.btnPrgFileOpera.Location = New System.Drawing.Point(425, 150)
        Me.btnPrgFileOpera.Name = "btnPrgFileOpera"
        Me.btnPrgFileOpera.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileOpera.TabIndex = 15
        Me.btnPrgFileOpera.Text = "..."
        Me.btnPrgFileOpera.UseVisualStyleBackColor = True
        '
        'btnPrgFileFirefox
        '
        Me.btnPrgFileFirefox.Location = New System.Drawing.Point(425, 75)
        Me.btnPrgFileFirefox.Name = "btnPrgFileFirefox"
        Me.btnPrgFileFirefox.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileFirefox.TabIndex = 6
        Me.btnPrgFileFirefox.Text = "..."
        Me.btnPrgFileFirefox.UseVisualStyleBackColor = True
        '
        'txtPrgFileLuna
        '
        Me.txtPrgFileLuna.Location = New System.Drawing.Point(115, 200)
        Me.txtPrgFileLuna.Name = "txtPrgFileLuna"
        Me.txtPrgFileLuna.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileLuna.TabIndex = 20
        '
        'txtPrgFileSleipnir
        '
        Me.txtPrgFileSleipnir.Location = New System.Drawing.Point(115, 175)
        Me.txtPrgFileSleipnir.Name = "txtPrgFileSleipnir"
        Me.txtPrgFileSleipnir.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileSleipnir.TabIndex = 17
        '
        'txtPrgFileOpera
        '
        Me.txtPrgFileOpera.Location = New System.Drawing.Point(115, 150)
        Me.txtPrgFileOpera.Name = "txtPrgFileOpera"
        Me.txtPrgFileOpera.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileOpera.TabIndex = 14
        '
        'txtPrgFileFirefox
        '
        Me.txtPrgFileFirefox.Location = New System.Drawing.Point(115, 75)
        Me.txtPrgFileFirefox.Name = "txtPrgFileFirefox"
        Me.txtPrgFileFirefox.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileFirefox.TabIndex = 5
        '
        'chkBoxGetLuna
        '
        Me.chkBoxGetLuna.AutoSize = True
        Me.chkBoxGetLuna.Location = New System.Drawing.Point(460, 300)
        Me.chkBoxGetLuna.Name = "chkBoxGetLuna"
        Me.chkBoxGetLuna.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetLuna.TabIndex = 25
        Me.chkBoxGetLuna.UseVisualStyleBackColor = True
        Me.chkBoxGetLuna.Visible = False
        '
        'chkBoxOpenLuna
        '
        Me.chkBoxOpenLuna.AutoSize = True
        Me.chkBoxOpenLuna.Location = New System.Drawing.Point(12, 202)
        Me.chkBoxOpenLuna.Name = "chkBoxOpenLuna"
        Me.chkBoxOpenLuna.Size = New System.Drawing.Size(78, 16)
        Me.chkBoxOpenLuna.TabIndex = 19
        Me.chkBoxOpenLuna.Text = "Lunascape"
        Me.chkBoxOpenLuna.UseVisualStyleBackColor = True
        '
        'chkBoxGetSleipnir
        '
        Me.chkBoxGetSleipnir.AutoSize = True
        Me.chkBoxGetSleipnir.Location = New System.Drawing.Point(460, 275)
        Me.chkBoxGetSleipnir.Name = "chkBoxGetSleipnir"
        Me.chkBoxGetSleipnir.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetSleipnir.TabIndex = 21
        Me.chkBoxGetSleipnir.UseVisualStyleBackColor = True
        Me.chkBoxGetSleipnir.Visible = False
        '
        'chkBoxOpenSleipnir
        '
        Me.chkBoxOpenSleipnir.AutoSize = True
        Me.chkBoxOpenSleipnir.Location = New System.Drawing.Point(12, 177)
        Me.chkBoxOpenSleipnir.Name = "chkBoxOpenSleipnir"
        Me.chkBoxOpenSleipnir.Size = New System.Drawing.Size(62, 16)
        Me.chkBoxOpenSleipnir.TabIndex = 16
        Me.chkBoxOpenSleipnir.Text = "Sleipnir"
        Me.chkBoxOpenSleipnir.UseVisualStyleBackColor = True
        '
        'chkBoxGetOpera
        '
        Me.chkBoxGetOpera.AutoSize = True
        Me.chkBoxGetOpera.Location = New System.Drawing.Point(460, 250)
        Me.chkBoxGetOpera.Name = "chkBoxGetOpera"
        Me.chkBoxGetOpera.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetOpera.TabIndex = 17
        Me.chkBoxGetOpera.UseVisualStyleBackColor = True
        Me.chkBoxGetOpera.Visible = False
        '
        'chkBoxOpenOpera
        '
        Me.chkBoxOpenOpera.AutoSize = True
        Me.chkBoxOpenOpera.Location = New System.Drawing.Point(12, 152)
        Me.chkBoxOpenOpera.Name = "chkBoxOpenOpera"
        Me.chkBoxOpenOpera.Size = New System.Drawing.Size(54, 16)
        Me.chkBoxOpenOpera.TabIndex = 13
        Me.chkBoxOpenOpera.Text = "Opera"
        Me.chkBoxOpenOpera.UseVisualStyleBackColor = True
        '
        'chkBoxGetNS4
        '
        Me.chkBoxGetNS4.AutoSize = True
        Me.chkBoxGetNS4.Location = New System.Drawing.Point(460, 225)
        Me.chkBoxGetNS4.Name = "chkBoxGetNS4"
        Me.chkBoxGetNS4.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetNS4.TabIndex = 13
        Me.chkBoxGetNS4.UseVisualStyleBackColor = True
        Me.chkBoxGetNS4.Visible = False
        '
        'chkBoxGetNS7
        '
        Me.chkBoxGetNS7.AutoSize = True
        Me.chkBoxGetNS7.Location = New System.Drawing.Point(460, 200)
        Me.chkBoxGetNS7.Name = "chkBoxGetNS7"
        Me.chkBoxGetNS7.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetNS7.TabIndex = 9
        Me.chkBoxGetNS7.UseVisualStyleBackColor = True
        Me.chkBoxGetNS7.Visible = False
        '
        'chkBoxGetFirefox
        '
        Me.chkBoxGetFirefox.AutoSize = True
        Me.chkBoxGetFirefox.Location = New System.Drawing.Point(460, 175)
        Me.chkBoxGetFirefox.Name = "chkBoxGetFirefox"
        Me.chkBoxGetFirefox.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetFirefox.TabIndex = 5
        Me.chkBoxGetFirefox.UseVisualStyleBackColor = True
        Me.chkBoxGetFirefox.Visible = False
        '
        'chkBoxOpenFirefox
        '
        Me.chkBoxOpenFirefox.AutoSize = True
        Me.chkBoxOpenFirefox.Location = New System.Drawing.Point(12, 77)
        Me.chkBoxOpenFirefox.Name = "chkBoxOpenFirefox"
        Me.chkBoxOpenFirefox.Size = New System.Drawing.Size(60, 16)
        Me.chkBoxOpenFirefox.TabIndex = 4
        Me.chkBoxOpenFirefox.Text = "Firefox"
        Me.chkBoxOpenFirefox.UseVisualStyleBackColor = True
        '
        'btnPrgFileIE
        '
        Me.btnPrgFileIE.Location = New System.Drawing.Point(425, 50)
        Me.btnPrgFileIE.Name = "btnPrgFileIE"
        Me.btnPrgFileIE.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileIE.TabIndex = 3
        Me.btnPrgFileIE.Text = "..."
        Me.btnPrgFileIE.UseVisualStyleBackColor = True
        '
        'txtPrgFileIE
        '
        Me.txtPrgFileIE.Location = New System.Drawing.Point(115, 50)
        Me.txtPrgFileIE.Name = "txtPrgFileIE"
        Me.txtPrgFileIE.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileIE.TabIndex = 2
        '
        'chkBoxGetIE
        '
        Me.chkBoxGetIE.AutoSize = True
        Me.chkBoxGetIE.Location = New System.Drawing.Point(460, 150)
        Me.chkBoxGetIE.Name = "chkBoxGetIE"
        Me.chkBoxGetIE.Size = New System.Drawing.Size(15, 14)
        Me.chkBoxGetIE.TabIndex = 1
        Me.chkBoxGetIE.UseVisualStyleBackColor = True
        Me.chkBoxGetIE.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ツールバー表示"
        '
        'chkBoxOpenIE
        '
        Me.chkBoxOpenIE.AutoSize = True
        Me.chkBoxOpenIE.Location = New System.Drawing.Point(12, 52)
        Me.chkBoxOpenIE.Name = "chkBoxOpenIE"
        Me.chkBoxOpenIE.Size = New System.Drawing.Size(34, 16)
        Me.chkBoxOpenIE.TabIndex = 1
        Me.chkBoxOpenIE.Text = "IE"
        Me.chkBoxOpenIE.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.btnPrgFileNS9)
        Me.TabPage2.Controls.Add(Me.txtPrgFileNS9)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenNS9)
        Me.TabPage2.Controls.Add(Me.btnPrgFileNS4)
        Me.TabPage2.Controls.Add(Me.btnPrgFileNS7)
        Me.TabPage2.Controls.Add(Me.txtPrgFileNS4)
        Me.TabPage2.Controls.Add(Me.txtPrgFileNS7)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenNS4)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenNS7)
        Me.TabPage2.Controls.Add(Me.btnPrgFileAny2)
        Me.TabPage2.Controls.Add(Me.txtPrgFileAny2)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenAny2)
        Me.TabPage2.Controls.Add(Me.btnPrgFileAny1)
        Me.TabPage2.Controls.Add(Me.txtPrgFileAny1)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenAny1)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETest55)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETest6)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETest7)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETest8)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETest87)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETest876)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETestAll)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.btnPrgFileIETest)
        Me.TabPage2.Controls.Add(Me.txtPrgFileIETest)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenIETestDef)
        Me.TabPage2.Controls.Add(Me.btnPrgFileHide)
        Me.TabPage2.Controls.Add(Me.txtPrgFileHide)
        Me.TabPage2.Controls.Add(Me.chkBoxOpenHide)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(462, 350)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "ブラウザ2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnPrgFileAny2
        '
        Me.btnPrgFileAny2.Location = New System.Drawing.Point(425, 300)
        Me.btnPrgFileAny2.Name = "btnPrgFileAny2"
        Me.btnPrgFileAny2.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileAny2.TabIndex = 28
        Me.btnPrgFileAny2.Text = "..."
        Me.btnPrgFileAny2.UseVisualStyleBackColor = True
        '
        'txtPrgFileAny2
        '
        Me.txtPrgFileAny2.Location = New System.Drawing.Point(115, 300)
        Me.txtPrgFileAny2.Name = "txtPrgFileAny2"
        Me.txtPrgFileAny2.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileAny2.TabIndex = 27
        '
        'chkBoxOpenAny2
        '
        Me.chkBoxOpenAny2.AutoSize = True
        Me.chkBoxOpenAny2.Location = New System.Drawing.Point(12, 302)
        Me.chkBoxOpenAny2.Name = "chkBoxOpenAny2"
        Me.chkBoxOpenAny2.Size = New System.Drawing.Size(100, 16)
        Me.chkBoxOpenAny2.TabIndex = 26
        Me.chkBoxOpenAny2.Text = "任意のブラウザ2"
        Me.chkBoxOpenAny2.UseVisualStyleBackColor = True
        '
        'btnPrgFileAny1
        '
        Me.btnPrgFileAny1.Location = New System.Drawing.Point(425, 275)
        Me.btnPrgFileAny1.Name = "btnPrgFileAny1"
        Me.btnPrgFileAny1.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileAny1.TabIndex = 25
        Me.btnPrgFileAny1.Text = "..."
        Me.btnPrgFileAny1.UseVisualStyleBackColor = True
        '
        'txtPrgFileAny1
        '
        Me.txtPrgFileAny1.Location = New System.Drawing.Point(115, 275)
        Me.txtPrgFileAny1.Name = "txtPrgFileAny1"
        Me.txtPrgFileAny1.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileAny1.TabIndex = 24
        '
        'chkBoxOpenAny1
        '
        Me.chkBoxOpenAny1.AutoSize = True
        Me.chkBoxOpenAny1.Location = New System.Drawing.Point(12, 277)
        Me.chkBoxOpenAny1.Name = "chkBoxOpenAny1"
        Me.chkBoxOpenAny1.Size = New System.Drawing.Size(100, 16)
        Me.chkBoxOpenAny1.TabIndex = 23
        Me.chkBoxOpenAny1.Text = "任意のブラウザ1"
        Me.chkBoxOpenAny1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(115, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 12)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "プログラムファイル"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 12)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "ツールバー表示"
        '
        'chkBoxOpenIETest55
        '
        Me.chkBoxOpenIETest55.AutoSize = True
        Me.chkBoxOpenIETest55.Location = New System.Drawing.Point(37, 228)
        Me.chkBoxOpenIETest55.Name = "chkBoxOpenIETest55"
        Me.chkBoxOpenIETest55.Size = New System.Drawing.Size(46, 16)
        Me.chkBoxOpenIETest55.TabIndex = 22
        Me.chkBoxOpenIETest55.Text = "IE55"
        Me.chkBoxOpenIETest55.UseVisualStyleBackColor = True
        '
        'chkBoxOpenIETest6
        '
        Me.chkBoxOpenIETest6.AutoSize = True
        Me.chkBoxOpenIETest6.Location = New System.Drawing.Point(392, 203)
        Me.chkBoxOpenIETest6.Name = "chkBoxOpenIETest6"
        Me.chkBoxOpenIETest6.Size = New System.Drawing.Size(40, 16)
        Me.chkBoxOpenIETest6.TabIndex = 21
        Me.chkBoxOpenIETest6.Text = "IE6"
        Me.chkBoxOpenIETest6.UseVisualStyleBackColor = True
        '
        'chkBoxOpenIETest7
        '
        Me.chkBoxOpenIETest7.AutoSize = True
        Me.chkBoxOpenIETest7.Location = New System.Drawing.Point(346, 203)
        Me.chkBoxOpenIETest7.Name = "chkBoxOpenIETest7"
        Me.chkBoxOpenIETest7.Size = New System.Drawing.Size(40, 16)
        Me.chkBoxOpenIETest7.TabIndex = 20
        Me.chkBoxOpenIETest7.Text = "IE7"
        Me.chkBoxOpenIETest7.UseVisualStyleBackColor = True
        '
        'chkBoxOpenIETest8
        '
        Me.chkBoxOpenIETest8.AutoSize = True
        Me.chkBoxOpenIETest8.Location = New System.Drawing.Point(300, 203)
        Me.chkBoxOpenIETest8.Name = "chkBoxOpenIETest8"
        Me.chkBoxOpenIETest8.Size = New System.Drawing.Size(40, 16)
        Me.chkBoxOpenIETest8.TabIndex = 19
        Me.chkBoxOpenIETest8.Text = "IE8"
        Me.chkBoxOpenIETest8.UseVisualStyleBackColor = True
        '
        'chkBoxOpenIETest87
        '
        Me.chkBoxOpenIETest87.AutoSize = True
        Me.chkBoxOpenIETest87.Location = New System.Drawing.Point(234, 203)
        Me.chkBoxOpenIETest87.Name = "chkBoxOpenIETest87"
        Me.chkBoxOpenIETest87.Size = New System.Drawing.Size(60, 16)
        Me.chkBoxOpenIETest87.TabIndex = 18
        Me.chkBoxOpenIETest87.Text = "IE8 IE7"
        Me.chkBoxOpenIETest87.UseVisualStyleBackColor = True
        '
        'chkBoxOpenIETest876
        '
        Me.chkBoxOpenIETest876.AutoSize = True
        Me.chkBoxOpenIETest876.Location = New System.Drawing.Point(148, 203)
        Me.chkBoxOpenIETest876.Name = "chkBoxOpenIETest876"
        Me.chkBoxOpenIETest876.Size = New System.Drawing.Size(80, 16)
        Me.chkBoxOpenIETest876.TabIndex = 17
        Me.chkBoxOpenIETest876.Text = "IE8 IE7 IE6"
        Me.chkBoxOpenIETest876.UseVisualStyleBackColor = True
        '
        'chkBoxOpenIETestAll
        '
        Me.chkBoxOpenIETestAll.AutoSize = True
        Me.chkBoxOpenIETestAll.Location = New System.Drawing.Point(104, 203)
        Me.chkBoxOpenIETestAll.Name = "chkBoxOpenIETestAll"
        Me.chkBoxOpenIETestAll.Size = New System.Drawing.Size(38, 16)
        Me.chkBoxOpenIETestAll.TabIndex = 16
        Me.chkBoxOpenIETestAll.Text = "All"
        Me.chkBoxOpenIETestAll.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 179)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 12)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "・ IETester"
        '
        'btnPrgFileIETest
        '
        Me.btnPrgFileIETest.Location = New System.Drawing.Point(425, 175)
        Me.btnPrgFileIETest.Name = "btnPrgFileIETest"
        Me.btnPrgFileIETest.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileIETest.TabIndex = 14
        Me.btnPrgFileIETest.Text = "..."
        Me.btnPrgFileIETest.UseVisualStyleBackColor = True
        '
        'txtPrgFileIETest
        '
        Me.txtPrgFileIETest.Location = New System.Drawing.Point(115, 175)
        Me.txtPrgFileIETest.Name = "txtPrgFileIETest"
        Me.txtPrgFileIETest.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileIETest.TabIndex = 13
        '
        'chkBoxOpenIETestDef
        '
        Me.chkBoxOpenIETestDef.AutoSize = True
        Me.chkBoxOpenIETestDef.Location = New System.Drawing.Point(37, 203)
        Me.chkBoxOpenIETestDef.Name = "chkBoxOpenIETestDef"
        Me.chkBoxOpenIETestDef.Size = New System.Drawing.Size(61, 16)
        Me.chkBoxOpenIETestDef.TabIndex = 15
        Me.chkBoxOpenIETestDef.Text = "Default"
        Me.chkBoxOpenIETestDef.UseVisualStyleBackColor = True
        '
        'btnPrgFileHide
        '
        Me.btnPrgFileHide.Location = New System.Drawing.Point(425, 150)
        Me.btnPrgFileHide.Name = "btnPrgFileHide"
        Me.btnPrgFileHide.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileHide.TabIndex = 12
        Me.btnPrgFileHide.Text = "..."
        Me.btnPrgFileHide.UseVisualStyleBackColor = True
        '
        'txtPrgFileHide
        '
        Me.txtPrgFileHide.Location = New System.Drawing.Point(115, 150)
        Me.txtPrgFileHide.Name = "txtPrgFileHide"
        Me.txtPrgFileHide.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileHide.TabIndex = 11
        '
        'chkBoxOpenHide
        '
        Me.chkBoxOpenHide.AutoSize = True
        Me.chkBoxOpenHide.Location = New System.Drawing.Point(12, 152)
        Me.chkBoxOpenHide.Name = "chkBoxOpenHide"
        Me.chkBoxOpenHide.Size = New System.Drawing.Size(72, 16)
        Me.chkBoxOpenHide.TabIndex = 10
        Me.chkBoxOpenHide.Text = "Hidemaru"
        Me.chkBoxOpenHide.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "閲覧・取得"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile10)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile10)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile9)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile9)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile8)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile8)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile7)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile7)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile6)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile6)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile5)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile5)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile4)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile4)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile3)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile3)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile2)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile2)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.btnBookmarkFile1)
        Me.TabPage3.Controls.Add(Me.txtBookmarkFile1)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(462, 350)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "ブックマーク"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnBookmarkFile10
        '
        Me.btnBookmarkFile10.Location = New System.Drawing.Point(425, 250)
        Me.btnBookmarkFile10.Name = "btnBookmarkFile10"
        Me.btnBookmarkFile10.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile10.TabIndex = 20
        Me.btnBookmarkFile10.Text = "..."
        Me.btnBookmarkFile10.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile10
        '
        Me.txtBookmarkFile10.Location = New System.Drawing.Point(35, 250)
        Me.txtBookmarkFile10.Name = "txtBookmarkFile10"
        Me.txtBookmarkFile10.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile10.TabIndex = 19
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 253)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(17, 12)
        Me.Label23.TabIndex = 28
        Me.Label23.Text = "10"
        '
        'btnBookmarkFile9
        '
        Me.btnBookmarkFile9.Location = New System.Drawing.Point(425, 225)
        Me.btnBookmarkFile9.Name = "btnBookmarkFile9"
        Me.btnBookmarkFile9.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile9.TabIndex = 18
        Me.btnBookmarkFile9.Text = "..."
        Me.btnBookmarkFile9.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile9
        '
        Me.txtBookmarkFile9.Location = New System.Drawing.Point(35, 225)
        Me.txtBookmarkFile9.Name = "txtBookmarkFile9"
        Me.txtBookmarkFile9.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile9.TabIndex = 17
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 228)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(11, 12)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "9"
        '
        'btnBookmarkFile8
        '
        Me.btnBookmarkFile8.Location = New System.Drawing.Point(425, 200)
        Me.btnBookmarkFile8.Name = "btnBookmarkFile8"
        Me.btnBookmarkFile8.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile8.TabIndex = 16
        Me.btnBookmarkFile8.Text = "..."
        Me.btnBookmarkFile8.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile8
        '
        Me.txtBookmarkFile8.Location = New System.Drawing.Point(35, 200)
        Me.txtBookmarkFile8.Name = "txtBookmarkFile8"
        Me.txtBookmarkFile8.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile8.TabIndex = 15
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(16, 203)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(11, 12)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "8"
        '
        'btnBookmarkFile7
        '
        Me.btnBookmarkFile7.Location = New System.Drawing.Point(425, 175)
        Me.btnBookmarkFile7.Name = "btnBookmarkFile7"
        Me.btnBookmarkFile7.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile7.TabIndex = 14
        Me.btnBookmarkFile7.Text = "..."
        Me.btnBookmarkFile7.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile7
        '
        Me.txtBookmarkFile7.Location = New System.Drawing.Point(35, 175)
        Me.txtBookmarkFile7.Name = "txtBookmarkFile7"
        Me.txtBookmarkFile7.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile7.TabIndex = 13
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 178)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(11, 12)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "7"
        '
        'btnBookmarkFile6
        '
        Me.btnBookmarkFile6.Location = New System.Drawing.Point(425, 150)
        Me.btnBookmarkFile6.Name = "btnBookmarkFile6"
        Me.btnBookmarkFile6.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile6.TabIndex = 12
        Me.btnBookmarkFile6.Text = "..."
        Me.btnBookmarkFile6.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile6
        '
        Me.txtBookmarkFile6.Location = New System.Drawing.Point(35, 150)
        Me.txtBookmarkFile6.Name = "txtBookmarkFile6"
        Me.txtBookmarkFile6.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile6.TabIndex = 11
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 153)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(11, 12)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "6"
        '
        'btnBookmarkFile5
        '
        Me.btnBookmarkFile5.Location = New System.Drawing.Point(425, 125)
        Me.btnBookmarkFile5.Name = "btnBookmarkFile5"
        Me.btnBookmarkFile5.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile5.TabIndex = 10
        Me.btnBookmarkFile5.Text = "..."
        Me.btnBookmarkFile5.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile5
        '
        Me.txtBookmarkFile5.Location = New System.Drawing.Point(35, 125)
        Me.txtBookmarkFile5.Name = "txtBookmarkFile5"
        Me.txtBookmarkFile5.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile5.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 128)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(11, 12)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "5"
        '
        'btnBookmarkFile4
        '
        Me.btnBookmarkFile4.Location = New System.Drawing.Point(425, 100)
        Me.btnBookmarkFile4.Name = "btnBookmarkFile4"
        Me.btnBookmarkFile4.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile4.TabIndex = 8
        Me.btnBookmarkFile4.Text = "..."
        Me.btnBookmarkFile4.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile4
        '
        Me.txtBookmarkFile4.Location = New System.Drawing.Point(35, 100)
        Me.txtBookmarkFile4.Name = "txtBookmarkFile4"
        Me.txtBookmarkFile4.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile4.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 103)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(11, 12)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "4"
        '
        'btnBookmarkFile3
        '
        Me.btnBookmarkFile3.Location = New System.Drawing.Point(425, 75)
        Me.btnBookmarkFile3.Name = "btnBookmarkFile3"
        Me.btnBookmarkFile3.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile3.TabIndex = 6
        Me.btnBookmarkFile3.Text = "..."
        Me.btnBookmarkFile3.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile3
        '
        Me.txtBookmarkFile3.Location = New System.Drawing.Point(35, 75)
        Me.txtBookmarkFile3.Name = "txtBookmarkFile3"
        Me.txtBookmarkFile3.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile3.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(11, 12)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "3"
        '
        'btnBookmarkFile2
        '
        Me.btnBookmarkFile2.Location = New System.Drawing.Point(425, 50)
        Me.btnBookmarkFile2.Name = "btnBookmarkFile2"
        Me.btnBookmarkFile2.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile2.TabIndex = 5
        Me.btnBookmarkFile2.Text = "..."
        Me.btnBookmarkFile2.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile2
        '
        Me.txtBookmarkFile2.Location = New System.Drawing.Point(35, 50)
        Me.txtBookmarkFile2.Name = "txtBookmarkFile2"
        Me.txtBookmarkFile2.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile2.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(11, 12)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "2"
        '
        'btnBookmarkFile1
        '
        Me.btnBookmarkFile1.Location = New System.Drawing.Point(425, 25)
        Me.btnBookmarkFile1.Name = "btnBookmarkFile1"
        Me.btnBookmarkFile1.Size = New System.Drawing.Size(25, 18)
        Me.btnBookmarkFile1.TabIndex = 3
        Me.btnBookmarkFile1.Text = "..."
        Me.btnBookmarkFile1.UseVisualStyleBackColor = True
        '
        'txtBookmarkFile1
        '
        Me.txtBookmarkFile1.Location = New System.Drawing.Point(35, 25)
        Me.txtBookmarkFile1.Name = "txtBookmarkFile1"
        Me.txtBookmarkFile1.Size = New System.Drawing.Size(385, 19)
        Me.txtBookmarkFile1.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(11, 12)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "1"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(35, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(176, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "よく使うブックマークファイルを登録する"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(360, 400)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(275, 400)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnPrgFileSafari
        '
        Me.btnPrgFileSafari.Location = New System.Drawing.Point(425, 125)
        Me.btnPrgFileSafari.Name = "btnPrgFileSafari"
        Me.btnPrgFileSafari.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileSafari.TabIndex = 12
        Me.btnPrgFileSafari.Text = "..."
        Me.btnPrgFileSafari.UseVisualStyleBackColor = True
        '
        'txtPrgFileSafari
        '
        Me.txtPrgFileSafari.Location = New System.Drawing.Point(115, 125)
        Me.txtPrgFileSafari.Name = "txtPrgFileSafari"
        Me.txtPrgFileSafari.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileSafari.TabIndex = 11
        '
        'chkBoxOpenSafari
        '
        Me.chkBoxOpenSafari.AutoSize = True
        Me.chkBoxOpenSafari.Location = New System.Drawing.Point(12, 127)
        Me.chkBoxOpenSafari.Name = "chkBoxOpenSafari"
        Me.chkBoxOpenSafari.Size = New System.Drawing.Size(54, 16)
        Me.chkBoxOpenSafari.TabIndex = 10
        Me.chkBoxOpenSafari.Text = "Safari"
        Me.chkBoxOpenSafari.UseVisualStyleBackColor = True
        '
        'btnPrgFileNS9
        '
        Me.btnPrgFileNS9.Location = New System.Drawing.Point(425, 50)
        Me.btnPrgFileNS9.Name = "btnPrgFileNS9"
        Me.btnPrgFileNS9.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileNS9.TabIndex = 3
        Me.btnPrgFileNS9.Text = "..."
        Me.btnPrgFileNS9.UseVisualStyleBackColor = True
        '
        'txtPrgFileNS9
        '
        Me.txtPrgFileNS9.Location = New System.Drawing.Point(115, 50)
        Me.txtPrgFileNS9.Name = "txtPrgFileNS9"
        Me.txtPrgFileNS9.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileNS9.TabIndex = 2
        '
        'chkBoxOpenNS9
        '
        Me.chkBoxOpenNS9.AutoSize = True
        Me.chkBoxOpenNS9.Location = New System.Drawing.Point(12, 52)
        Me.chkBoxOpenNS9.Name = "chkBoxOpenNS9"
        Me.chkBoxOpenNS9.Size = New System.Drawing.Size(78, 16)
        Me.chkBoxOpenNS9.TabIndex = 1
        Me.chkBoxOpenNS9.Text = "Netscape9"
        Me.chkBoxOpenNS9.UseVisualStyleBackColor = True
        '
        'btnPrgFileNS4
        '
        Me.btnPrgFileNS4.Location = New System.Drawing.Point(425, 100)
        Me.btnPrgFileNS4.Name = "btnPrgFileNS4"
        Me.btnPrgFileNS4.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileNS4.TabIndex = 9
        Me.btnPrgFileNS4.Text = "..."
        Me.btnPrgFileNS4.UseVisualStyleBackColor = True
        '
        'btnPrgFileNS7
        '
        Me.btnPrgFileNS7.Location = New System.Drawing.Point(425, 75)
        Me.btnPrgFileNS7.Name = "btnPrgFileNS7"
        Me.btnPrgFileNS7.Size = New System.Drawing.Size(25, 18)
        Me.btnPrgFileNS7.TabIndex = 6
        Me.btnPrgFileNS7.Text = "..."
        Me.btnPrgFileNS7.UseVisualStyleBackColor = True
        '
        'txtPrgFileNS4
        '
        Me.txtPrgFileNS4.Location = New System.Drawing.Point(115, 100)
        Me.txtPrgFileNS4.Name = "txtPrgFileNS4"
        Me.txtPrgFileNS4.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileNS4.TabIndex = 8
        '
        'txtPrgFileNS7
        '
        Me.txtPrgFileNS7.Location = New System.Drawing.Point(115, 75)
        Me.txtPrgFileNS7.Name = "txtPrgFileNS7"
        Me.txtPrgFileNS7.Size = New System.Drawing.Size(305, 19)
        Me.txtPrgFileNS7.TabIndex = 5
        '
        'chkBoxOpenNS4
        '
        Me.chkBoxOpenNS4.AutoSize = True
        Me.chkBoxOpenNS4.Location = New System.Drawing.Point(12, 102)
        Me.chkBoxOpenNS4.Name = "chkBoxOpenNS4"
        Me.chkBoxOpenNS4.Size = New System.Drawing.Size(78, 16)
        Me.chkBoxOpenNS4.TabIndex = 7
        Me.chkBoxOpenNS4.Text = "Netscape4"
        Me.chkBoxOpenNS4.UseVisualStyleBackColor = True
        '
        'chkBoxOpenNS7
        '
        Me.chkBoxOpenNS7.AutoSize = True
        Me.chkBoxOpenNS7.Location = New System.Drawing.Point(12, 77)
        Me.chkBoxOpenNS7.Name = "chkBoxOpenNS7"
        Me.chkBoxOpenNS7.Size = New System.Drawing.Size(78, 16)
        Me.chkBoxOpenNS7.TabIndex = 4
        Me.chkBoxOpenNS7.Text = "Netscape7"
        Me.chkBoxOpenNS7.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 12)
        Me.Label7.TabIndex = 82
        Me.Label7.Text = "閲覧のみ"
        '
        'frmSettingOption
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(492, 438)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettingOption"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "オプション"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPrgFileLuna As System.Windows.Forms.Button
    Friend WithEvents btnPrgFileSleipnir As System.Windows.Forms.Button
    Friend WithEvents btnPrgFileOpera As System.Windows.Forms.Button
    Friend WithEvents btnPrgFileFirefox As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileLuna As System.Windows.Forms.TextBox
    Friend WithEvents txtPrgFileSleipnir As System.Windows.Forms.TextBox
    Friend WithEvents txtPrgFileOpera As System.Windows.Forms.TextBox
    Friend WithEvents txtPrgFileFirefox As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxGetLuna As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenLuna As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxGetSleipnir As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenSleipnir As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxGetOpera As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenOpera As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxGetNS4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxGetNS7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxGetFirefox As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenFirefox As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrgFileIE As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileIE As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxGetIE As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkBoxOpenIE As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents combStdBrowser As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtBookmarkFile1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile1 As System.Windows.Forms.Button
    Friend WithEvents btnBookmarkFile5 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile5 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile4 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile4 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile3 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile3 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile2 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile6 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile6 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile10 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile10 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile9 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile9 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile8 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile8 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnBookmarkFile7 As System.Windows.Forms.Button
    Friend WithEvents txtBookmarkFile7 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chkBoxOpenChrome As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrgFileChrome As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileChrome As System.Windows.Forms.TextBox
    Friend WithEvents btnPrgFileSM As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileSM As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenSM As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkBoxOpenIETest55 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenIETest6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenIETest7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenIETest8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenIETest87 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenIETest876 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenIETestAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPrgFileIETest As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileIETest As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenIETestDef As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrgFileHide As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileHide As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenHide As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPrgFileAny1 As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenAny1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrgFileAny1 As System.Windows.Forms.Button
    Friend WithEvents btnPrgFileAny2 As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileAny2 As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenAny2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrgFileSafari As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileSafari As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenSafari As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPrgFileNS9 As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileNS9 As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenNS9 As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrgFileNS4 As System.Windows.Forms.Button
    Friend WithEvents btnPrgFileNS7 As System.Windows.Forms.Button
    Friend WithEvents txtPrgFileNS4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrgFileNS7 As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxOpenNS4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxOpenNS7 As System.Windows.Forms.CheckBox
End Class
