Partial Class F_Main
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
        Me.btnSelectKey = New System.Windows.Forms.Button
        Me.txtPublicKey = New System.Windows.Forms.TextBox
        Me.btnEditConfig = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.txtNormal = New System.Windows.Forms.TextBox
        Me.txtEncrypted = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCopyToClip = New System.Windows.Forms.Button
        Me.btnPasteFromClip = New System.Windows.Forms.Button
        Me.ttpText = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoCommon = New System.Windows.Forms.RadioButton
        Me.rdoGroup = New System.Windows.Forms.RadioButton
        Me.rdoPersonal = New System.Windows.Forms.RadioButton
        Me.rdoPublic = New System.Windows.Forms.RadioButton
        Me.btnEditData = New System.Windows.Forms.Button
        Me.btnOpenView = New System.Windows.Forms.Button
        Me.btnEncDrop = New System.Windows.Forms.Button
        Me.btnDecDrop = New System.Windows.Forms.Button
        Me.btnEnc = New System.Windows.Forms.Button
        Me.btnDec = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.MenuMain = New System.Windows.Forms.MenuStrip
        Me.tsmMainFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainFile_Config = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainFile_GroupKey = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmMainFile_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainEdit_ENC = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainEdit_DEC = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmMainEdit_EtxtToClip = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainEdit_ClipToEtxt = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainView = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainView_NML = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainView_DRP = New System.Windows.Forms.ToolStripMenuItem
        Me.tssMainView_separate1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmMainView_ZipView = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainHelp_Manual = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainHelp_onlineManual = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainHelp_Guid = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmMainHelp_Version = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMainView_Txt = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlTextEdit = New System.Windows.Forms.Panel
        Me.nfiTaskTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsTaskTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmOpenWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSeparate1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmEncZipView = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSeparate2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmAuthONOFF = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSeparate3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmTTCrypt = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTRSA = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTRSAPublic = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTRSAPersonal = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTRSAGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTCommon = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTComAES = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTCom3DES = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmTTComDES = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSeparate4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmEncClip = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmEncNow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmEncNowPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDecClip = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDecNow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDecNowPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNoneClip = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSeparate5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmFourceExit = New System.Windows.Forms.ToolStripMenuItem
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog
        Me.tsmMainView_VIEW = New System.Windows.Forms.ToolStripMenuItem
        Me.tstCBDirect = New System.Windows.Forms.ToolStripTextBox
        Me.tsmIsCBDirectFilecopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmOutPathChange = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSeparate6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmOPCFix = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmOPCSame = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmOPCEvry = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuMain.SuspendLayout()
        Me.pnlTextEdit.SuspendLayout()
        Me.cmsTaskTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSelectKey
        '
        Me.btnSelectKey.Location = New System.Drawing.Point(320, 3)
        Me.btnSelectKey.Name = "btnSelectKey"
        Me.btnSelectKey.Size = New System.Drawing.Size(109, 23)
        Me.btnSelectKey.TabIndex = 3
        Me.btnSelectKey.Text = "暗号化用の鍵選択"
        Me.ttpText.SetToolTip(Me.btnSelectKey, "使用する鍵を選択する画面を開きます。")
        Me.btnSelectKey.UseVisualStyleBackColor = True
        Me.btnSelectKey.Visible = False
        '
        'txtPublicKey
        '
        Me.txtPublicKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPublicKey.ForeColor = System.Drawing.Color.Red
        Me.txtPublicKey.Location = New System.Drawing.Point(320, 19)
        Me.txtPublicKey.Name = "txtPublicKey"
        Me.txtPublicKey.ReadOnly = True
        Me.txtPublicKey.Size = New System.Drawing.Size(167, 19)
        Me.txtPublicKey.TabIndex = 7
        Me.txtPublicKey.Text = "aaa"
        Me.ttpText.SetToolTip(Me.txtPublicKey, "現在選択中の、鍵を表します。")
        '
        'btnEditConfig
        '
        Me.btnEditConfig.Location = New System.Drawing.Point(3, 3)
        Me.btnEditConfig.Name = "btnEditConfig"
        Me.btnEditConfig.Size = New System.Drawing.Size(92, 23)
        Me.btnEditConfig.TabIndex = 1
        Me.btnEditConfig.Text = "システム設定"
        Me.ttpText.SetToolTip(Me.btnEditConfig, "システムの環境設定画面を開きます。")
        Me.btnEditConfig.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnClose.Location = New System.Drawing.Point(417, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(70, 23)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "閉じる"
        Me.ttpText.SetToolTip(Me.btnClose, "プログラムを終了します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "常駐してる場合は、フォームを閉じます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(×ボタンも同様です)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タ" & _
                "スクトレイアイコンから、【アプリ終了】で完全に終了します。")
        Me.btnClose.UseVisualStyleBackColor = False
        Me.btnClose.Visible = False
        '
        'txtNormal
        '
        Me.txtNormal.AllowDrop = True
        Me.txtNormal.BackColor = System.Drawing.Color.White
        Me.txtNormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNormal.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNormal.Location = New System.Drawing.Point(6, 33)
        Me.txtNormal.MaxLength = 4000
        Me.txtNormal.Multiline = True
        Me.txtNormal.Name = "txtNormal"
        Me.txtNormal.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNormal.Size = New System.Drawing.Size(480, 112)
        Me.txtNormal.TabIndex = 6
        Me.ttpText.SetToolTip(Me.txtNormal, "ここに、暗号化したいテキストを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力中の文字は終了時に保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【復号化】をクリックした場合は、復号化したテキストを表示します。")
        '
        'txtEncrypted
        '
        Me.txtEncrypted.AllowDrop = True
        Me.txtEncrypted.BackColor = System.Drawing.Color.White
        Me.txtEncrypted.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEncrypted.Location = New System.Drawing.Point(6, 212)
        Me.txtEncrypted.MaxLength = 4000
        Me.txtEncrypted.Multiline = True
        Me.txtEncrypted.Name = "txtEncrypted"
        Me.txtEncrypted.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEncrypted.Size = New System.Drawing.Size(480, 116)
        Me.txtEncrypted.TabIndex = 9
        Me.ttpText.SetToolTip(Me.txtEncrypted, "ここに、復号したいテキストを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【暗号化】をクリックした場合は、暗号化したテキストを表示します。")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "平文"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 182)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 24)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "暗号文"
        '
        'btnCopyToClip
        '
        Me.btnCopyToClip.Location = New System.Drawing.Point(6, 334)
        Me.btnCopyToClip.Name = "btnCopyToClip"
        Me.btnCopyToClip.Size = New System.Drawing.Size(202, 23)
        Me.btnCopyToClip.TabIndex = 10
        Me.btnCopyToClip.Text = "暗号文をクリップボードへ"
        Me.btnCopyToClip.UseVisualStyleBackColor = True
        '
        'btnPasteFromClip
        '
        Me.btnPasteFromClip.Location = New System.Drawing.Point(284, 334)
        Me.btnPasteFromClip.Name = "btnPasteFromClip"
        Me.btnPasteFromClip.Size = New System.Drawing.Size(202, 23)
        Me.btnPasteFromClip.TabIndex = 11
        Me.btnPasteFromClip.Text = "クリップボードから暗号文を取込"
        Me.btnPasteFromClip.UseVisualStyleBackColor = True
        '
        'ttpText
        '
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoCommon)
        Me.GroupBox1.Controls.Add(Me.rdoGroup)
        Me.GroupBox1.Controls.Add(Me.rdoPersonal)
        Me.GroupBox1.Controls.Add(Me.rdoPublic)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 35)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "使用する鍵"
        Me.ttpText.SetToolTip(Me.GroupBox1, "使用する鍵を選択します。")
        '
        'rdoCommon
        '
        Me.rdoCommon.AutoSize = True
        Me.rdoCommon.Location = New System.Drawing.Point(246, 15)
        Me.rdoCommon.Name = "rdoCommon"
        Me.rdoCommon.Size = New System.Drawing.Size(59, 16)
        Me.rdoCommon.TabIndex = 3
        Me.rdoCommon.TabStop = True
        Me.rdoCommon.Text = "共通鍵"
        Me.ttpText.SetToolTip(Me.rdoCommon, "共通鍵暗号方式を使用します")
        Me.rdoCommon.UseVisualStyleBackColor = True
        '
        'rdoGroup
        '
        Me.rdoGroup.AutoSize = True
        Me.rdoGroup.Location = New System.Drawing.Point(148, 15)
        Me.rdoGroup.Name = "rdoGroup"
        Me.rdoGroup.Size = New System.Drawing.Size(95, 16)
        Me.rdoGroup.TabIndex = 2
        Me.rdoGroup.TabStop = True
        Me.rdoGroup.Text = "グループ用鍵"
        Me.ttpText.SetToolTip(Me.rdoGroup, "グループ用の鍵を使用します")
        Me.rdoGroup.UseVisualStyleBackColor = True
        '
        'rdoPersonal
        '
        Me.rdoPersonal.AutoSize = True
        Me.rdoPersonal.Location = New System.Drawing.Point(71, 15)
        Me.rdoPersonal.Name = "rdoPersonal"
        Me.rdoPersonal.Size = New System.Drawing.Size(71, 16)
        Me.rdoPersonal.TabIndex = 1
        Me.rdoPersonal.TabStop = True
        Me.rdoPersonal.Text = "個人用鍵"
        Me.ttpText.SetToolTip(Me.rdoPersonal, "自分専用の鍵を使用します")
        Me.rdoPersonal.UseVisualStyleBackColor = True
        '
        'rdoPublic
        '
        Me.rdoPublic.AutoSize = True
        Me.rdoPublic.Location = New System.Drawing.Point(6, 15)
        Me.rdoPublic.Name = "rdoPublic"
        Me.rdoPublic.Size = New System.Drawing.Size(59, 16)
        Me.rdoPublic.TabIndex = 0
        Me.rdoPublic.TabStop = True
        Me.rdoPublic.Text = "共用鍵"
        Me.ttpText.SetToolTip(Me.rdoPublic, "ツール共有鍵を選択します")
        Me.rdoPublic.UseVisualStyleBackColor = True
        '
        'btnEditData
        '
        Me.btnEditData.Location = New System.Drawing.Point(101, 3)
        Me.btnEditData.Name = "btnEditData"
        Me.btnEditData.Size = New System.Drawing.Size(117, 23)
        Me.btnEditData.TabIndex = 2
        Me.btnEditData.Text = "グループ用鍵管理"
        Me.ttpText.SetToolTip(Me.btnEditData, "グループ鍵(公開・秘密)、他者の鍵(公開)のインポート、適用、削除をする画面を開きます。")
        Me.btnEditData.UseVisualStyleBackColor = True
        '
        'btnOpenView
        '
        Me.btnOpenView.Location = New System.Drawing.Point(224, 3)
        Me.btnOpenView.Name = "btnOpenView"
        Me.btnOpenView.Size = New System.Drawing.Size(92, 23)
        Me.btnOpenView.TabIndex = 11
        Me.btnOpenView.Text = "暗縮ﾌｧｲﾙﾋﾞｭｰﾜ"
        Me.ttpText.SetToolTip(Me.btnOpenView, "暗号化済み圧縮ファイルの中のファイルを確認する" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ビューワを起動します。")
        Me.btnOpenView.UseVisualStyleBackColor = True
        Me.btnOpenView.Visible = False
        '
        'btnEncDrop
        '
        Me.btnEncDrop.AllowDrop = True
        Me.btnEncDrop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEncDrop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnEncDrop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEncDrop.ForeColor = System.Drawing.Color.Navy
        Me.btnEncDrop.Image = My.Resources.Resources.ecalic023_053
        Me.btnEncDrop.Location = New System.Drawing.Point(5, 74)
        Me.btnEncDrop.Name = "btnEncDrop"
        Me.btnEncDrop.Size = New System.Drawing.Size(246, 143)
        Me.btnEncDrop.TabIndex = 12
        Me.btnEncDrop.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ttpText.SetToolTip(Me.btnEncDrop, "ここにファイルをドロップして暗号化")
        Me.btnEncDrop.UseVisualStyleBackColor = False
        Me.btnEncDrop.Visible = False
        '
        'btnDecDrop
        '
        Me.btnDecDrop.AllowDrop = True
        Me.btnDecDrop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDecDrop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDecDrop.ForeColor = System.Drawing.Color.Green
        Me.btnDecDrop.Image = My.Resources.Resources.ecalic023_0411
        Me.btnDecDrop.Location = New System.Drawing.Point(256, 74)
        Me.btnDecDrop.Name = "btnDecDrop"
        Me.btnDecDrop.Size = New System.Drawing.Size(246, 143)
        Me.btnDecDrop.TabIndex = 13
        Me.ttpText.SetToolTip(Me.btnDecDrop, "ここにファイルをドロップして復号化")
        Me.btnDecDrop.UseVisualStyleBackColor = False
        Me.btnDecDrop.Visible = False
        '
        'btnEnc
        '
        Me.btnEnc.AllowDrop = True
        Me.btnEnc.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEnc.ForeColor = System.Drawing.Color.Navy
        Me.btnEnc.Image = My.Resources.Resources.ecalic023_053
        Me.btnEnc.Location = New System.Drawing.Point(115, 151)
        Me.btnEnc.Name = "btnEnc"
        Me.btnEnc.Size = New System.Drawing.Size(128, 55)
        Me.btnEnc.TabIndex = 7
        Me.btnEnc.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "暗号化" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "↓"
        Me.btnEnc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnc.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ttpText.SetToolTip(Me.btnEnc, "平文欄のテキストを暗号化し、暗号文欄に表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイルをドロップすると、ファイルを暗号化します。")
        Me.btnEnc.UseVisualStyleBackColor = False
        '
        'btnDec
        '
        Me.btnDec.AllowDrop = True
        Me.btnDec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDec.ForeColor = System.Drawing.Color.Green
        Me.btnDec.Image = My.Resources.Resources.ecalic023_0411
        Me.btnDec.Location = New System.Drawing.Point(248, 151)
        Me.btnDec.Name = "btnDec"
        Me.btnDec.Size = New System.Drawing.Size(128, 55)
        Me.btnDec.TabIndex = 8
        Me.btnDec.Text = "　↑" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　復号化"
        Me.btnDec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpText.SetToolTip(Me.btnDec, "暗号文欄のテキストを復号化し、平文欄に表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "暗号ファイルをドロップすると、元ファイルに復号しま" & _
                "す。")
        Me.btnDec.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtPublicKey)
        Me.Panel1.Controls.Add(Me.btnEditConfig)
        Me.Panel1.Controls.Add(Me.btnEditData)
        Me.Panel1.Controls.Add(Me.btnSelectKey)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnOpenView)
        Me.Panel1.Location = New System.Drawing.Point(6, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 43)
        Me.Panel1.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(320, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "鍵種又はグループ鍵名"
        '
        'MenuMain
        '
        Me.MenuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMainFile, Me.tsmMainEdit, Me.tsmMainView, Me.tsmMainHelp})
        Me.MenuMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuMain.Name = "MenuMain"
        Me.MenuMain.Size = New System.Drawing.Size(506, 26)
        Me.MenuMain.TabIndex = 0
        Me.MenuMain.Text = "メニュー"
        '
        'tsmMainFile
        '
        Me.tsmMainFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMainFile_Config, Me.tsmMainFile_GroupKey, Me.ToolStripSeparator2, Me.tsmMainFile_Exit})
        Me.tsmMainFile.Name = "tsmMainFile"
        Me.tsmMainFile.ShortcutKeyDisplayString = ""
        Me.tsmMainFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmMainFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmMainFile.Text = "ファイル(&F)"
        '
        'tsmMainFile_Config
        '
        Me.tsmMainFile_Config.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsmMainFile_Config.Image = My.Resources.Resources.ecalic023_023
        Me.tsmMainFile_Config.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmMainFile_Config.Name = "tsmMainFile_Config"
        Me.tsmMainFile_Config.Size = New System.Drawing.Size(191, 22)
        Me.tsmMainFile_Config.Text = "環境設定(&C)"
        Me.tsmMainFile_Config.ToolTipText = "各種設定・カスタマイズ・ライセンスキーのインストール等をおこないます。"
        '
        'tsmMainFile_GroupKey
        '
        Me.tsmMainFile_GroupKey.Image = My.Resources.Resources.ecalic023withKey_023
        Me.tsmMainFile_GroupKey.Name = "tsmMainFile_GroupKey"
        Me.tsmMainFile_GroupKey.Size = New System.Drawing.Size(191, 22)
        Me.tsmMainFile_GroupKey.Text = "グループ用鍵管理(&G)"
        Me.tsmMainFile_GroupKey.ToolTipText = "グループ鍵(他者の個人鍵)のインストールと選択を行います。"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'tsmMainFile_Exit
        '
        Me.tsmMainFile_Exit.Name = "tsmMainFile_Exit"
        Me.tsmMainFile_Exit.Size = New System.Drawing.Size(191, 22)
        Me.tsmMainFile_Exit.Text = "終了(&X)"
        Me.tsmMainFile_Exit.ToolTipText = "常駐しない場合は終了します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "常駐する場合は、ウィンドウを閉じます。"
        '
        'tsmMainEdit
        '
        Me.tsmMainEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMainEdit_ENC, Me.tsmMainEdit_DEC, Me.ToolStripSeparator3, Me.tsmMainEdit_EtxtToClip, Me.tsmMainEdit_ClipToEtxt})
        Me.tsmMainEdit.Name = "tsmMainEdit"
        Me.tsmMainEdit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsmMainEdit.Size = New System.Drawing.Size(61, 22)
        Me.tsmMainEdit.Text = "編集(&E)"
        '
        'tsmMainEdit_ENC
        '
        Me.tsmMainEdit_ENC.Image = My.Resources.Resources.ecalic023_053
        Me.tsmMainEdit_ENC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmMainEdit_ENC.Name = "tsmMainEdit_ENC"
        Me.tsmMainEdit_ENC.ShortcutKeyDisplayString = ""
        Me.tsmMainEdit_ENC.Size = New System.Drawing.Size(322, 22)
        Me.tsmMainEdit_ENC.Text = "平文を暗号化(&E)"
        '
        'tsmMainEdit_DEC
        '
        Me.tsmMainEdit_DEC.Image = My.Resources.Resources.ecalic023_041
        Me.tsmMainEdit_DEC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmMainEdit_DEC.Name = "tsmMainEdit_DEC"
        Me.tsmMainEdit_DEC.Size = New System.Drawing.Size(322, 22)
        Me.tsmMainEdit_DEC.Text = "暗号文を復号化(&D)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(319, 6)
        '
        'tsmMainEdit_EtxtToClip
        '
        Me.tsmMainEdit_EtxtToClip.Name = "tsmMainEdit_EtxtToClip"
        Me.tsmMainEdit_EtxtToClip.Size = New System.Drawing.Size(322, 22)
        Me.tsmMainEdit_EtxtToClip.Text = "暗号文テキストをクリップボードへコピー(&C)"
        Me.tsmMainEdit_EtxtToClip.ToolTipText = "暗号結果を他のアプリケーションで使用する場合に使います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(【暗号文をクリップボードへ】ボタンと同じ機能です)"
        '
        'tsmMainEdit_ClipToEtxt
        '
        Me.tsmMainEdit_ClipToEtxt.Name = "tsmMainEdit_ClipToEtxt"
        Me.tsmMainEdit_ClipToEtxt.Size = New System.Drawing.Size(322, 22)
        Me.tsmMainEdit_ClipToEtxt.Text = "クリップボードから暗号文欄へペースト(&P)"
        Me.tsmMainEdit_ClipToEtxt.ToolTipText = "他のアプリケーションでコピーした暗号文を、ここで復号する場合に使います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(【クリップボードから暗号文を取込】ボタンと同じ機能です)"
        '
        'tsmMainView
        '
        Me.tsmMainView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMainView_NML, Me.tsmMainView_DRP, Me.tssMainView_separate1, Me.tsmMainView_ZipView})
        Me.tsmMainView.Name = "tsmMainView"
        Me.tsmMainView.Size = New System.Drawing.Size(62, 22)
        Me.tsmMainView.Text = "表示(&V)"
        '
        'tsmMainView_NML
        '
        Me.tsmMainView_NML.Image = My.Resources.Resources.ecalic023_008
        Me.tsmMainView_NML.Name = "tsmMainView_NML"
        Me.tsmMainView_NML.Size = New System.Drawing.Size(274, 22)
        Me.tsmMainView_NML.Text = "テキスト入力/ドロップ兼用画面(&T)"
        Me.tsmMainView_NML.ToolTipText = "テキストの暗号化・復号化とファイルドロップを行う画面表示に切り替えます。"
        '
        'tsmMainView_DRP
        '
        Me.tsmMainView_DRP.Image = My.Resources.Resources.ecalic023dd_0621
        Me.tsmMainView_DRP.Name = "tsmMainView_DRP"
        Me.tsmMainView_DRP.Size = New System.Drawing.Size(274, 22)
        Me.tsmMainView_DRP.Text = "ファイルドロップ専用画面(&D)"
        Me.tsmMainView_DRP.ToolTipText = "ファイルドロップ専用の画面表示に切り替えます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ドロップエリアが大きいのでドロップし易い)"
        '
        'tssMainView_separate1
        '
        Me.tssMainView_separate1.Name = "tssMainView_separate1"
        Me.tssMainView_separate1.Size = New System.Drawing.Size(271, 6)
        '
        'tsmMainView_ZipView
        '
        Me.tsmMainView_ZipView.Image = My.Resources.Resources.ecalic023_047
        Me.tsmMainView_ZipView.Name = "tsmMainView_ZipView"
        Me.tsmMainView_ZipView.Size = New System.Drawing.Size(274, 22)
        Me.tsmMainView_ZipView.Text = "暗号化圧縮ファイルビューワ起動(&V)"
        Me.tsmMainView_ZipView.ToolTipText = "暗号化圧縮ファイル(XXX.zip.enc)の一覧表示と" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Zipファイルの中身(一覧)表示及び、ファイルからの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "アプリケーション起動を行えるビューワを起" & _
            "動します。"
        '
        'tsmMainHelp
        '
        Me.tsmMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMainHelp_Manual, Me.tsmMainHelp_onlineManual, Me.tsmMainHelp_Guid, Me.ToolStripSeparator5, Me.tsmMainHelp_Version})
        Me.tsmMainHelp.Name = "tsmMainHelp"
        Me.tsmMainHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.tsmMainHelp.Size = New System.Drawing.Size(75, 22)
        Me.tsmMainHelp.Text = "ヘルプ(&H)"
        '
        'tsmMainHelp_Manual
        '
        Me.tsmMainHelp_Manual.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsmMainHelp_Manual.Image = My.Resources.Resources.ecalic023_044
        Me.tsmMainHelp_Manual.Name = "tsmMainHelp_Manual"
        Me.tsmMainHelp_Manual.Size = New System.Drawing.Size(215, 22)
        Me.tsmMainHelp_Manual.Text = "マニュアル(&M)"
        Me.tsmMainHelp_Manual.ToolTipText = "マニュアルを表示します(HTML)"
        '
        'tsmMainHelp_onlineManual
        '
        Me.tsmMainHelp_onlineManual.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsmMainHelp_onlineManual.Image = My.Resources.Resources.ecalic023_044
        Me.tsmMainHelp_onlineManual.Name = "tsmMainHelp_onlineManual"
        Me.tsmMainHelp_onlineManual.Size = New System.Drawing.Size(215, 22)
        Me.tsmMainHelp_onlineManual.Text = "オンラインマニュアル(&O)"
        '
        'tsmMainHelp_Guid
        '
        Me.tsmMainHelp_Guid.Image = My.Resources.Resources.ecalic023_036
        Me.tsmMainHelp_Guid.Name = "tsmMainHelp_Guid"
        Me.tsmMainHelp_Guid.Size = New System.Drawing.Size(215, 22)
        Me.tsmMainHelp_Guid.Text = "使い方のヒント(&H)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(212, 6)
        '
        'tsmMainHelp_Version
        '
        Me.tsmMainHelp_Version.Image = My.Resources.Resources.ecalic023_037
        Me.tsmMainHelp_Version.Name = "tsmMainHelp_Version"
        Me.tsmMainHelp_Version.Size = New System.Drawing.Size(215, 22)
        Me.tsmMainHelp_Version.Text = "バージョン情報(&A)"
        '
        'tsmMainView_Txt
        '
        Me.tsmMainView_Txt.Name = "tsmMainView_Txt"
        Me.tsmMainView_Txt.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsmMainView_Txt.Size = New System.Drawing.Size(304, 22)
        Me.tsmMainView_Txt.Text = "テキスト・ドロップ兼用モード(T)"
        '
        'pnlTextEdit
        '
        Me.pnlTextEdit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTextEdit.Controls.Add(Me.Label1)
        Me.pnlTextEdit.Controls.Add(Me.txtNormal)
        Me.pnlTextEdit.Controls.Add(Me.btnPasteFromClip)
        Me.pnlTextEdit.Controls.Add(Me.btnEnc)
        Me.pnlTextEdit.Controls.Add(Me.btnCopyToClip)
        Me.pnlTextEdit.Controls.Add(Me.btnDec)
        Me.pnlTextEdit.Controls.Add(Me.txtEncrypted)
        Me.pnlTextEdit.Controls.Add(Me.Label2)
        Me.pnlTextEdit.Location = New System.Drawing.Point(6, 78)
        Me.pnlTextEdit.Name = "pnlTextEdit"
        Me.pnlTextEdit.Size = New System.Drawing.Size(496, 364)
        Me.pnlTextEdit.TabIndex = 12
        '
        'nfiTaskTray
        '
        Me.nfiTaskTray.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.nfiTaskTray.BalloonTipText = "ダブルクリックでメイン画面を開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "右クリックでクイックメニューを開きます。"
        Me.nfiTaskTray.ContextMenuStrip = Me.cmsTaskTray
        Me.nfiTaskTray.Icon = CType(resources.GetObject("nfiTaskTray.Icon"), System.Drawing.Icon)
        Me.nfiTaskTray.Text = "Qクリプト"
        Me.nfiTaskTray.Visible = True
        '
        'cmsTaskTray
        '
        Me.cmsTaskTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmOpenWindow, Me.tssSeparate1, Me.tsmEncZipView, Me.tssSeparate2, Me.tsmAuthONOFF, Me.tssSeparate3, Me.tsmTTCrypt, Me.tssSeparate6, Me.tsmOutPathChange, Me.tssSeparate4, Me.tstCBDirect, Me.tsmEncClip, Me.tsmDecClip, Me.tsmNoneClip, Me.tsmIsCBDirectFilecopy, Me.tssSeparate5, Me.tsmFourceExit})
        Me.cmsTaskTray.Name = "cmsTaskTray"
        Me.cmsTaskTray.ShowCheckMargin = True
        Me.cmsTaskTray.Size = New System.Drawing.Size(283, 309)
        Me.cmsTaskTray.Text = "Ｑメニュー"
        '
        'tsmOpenWindow
        '
        Me.tsmOpenWindow.Image = My.Resources.Resources.ecalic023_005
        Me.tsmOpenWindow.Name = "tsmOpenWindow"
        Me.tsmOpenWindow.Size = New System.Drawing.Size(282, 22)
        Me.tsmOpenWindow.Text = "メイン画面(開閉)"
        Me.tsmOpenWindow.ToolTipText = "メイン画面が開いていれば閉じます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "閉じていれば開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タスクトレイのアイコンをダブルクリックしても同様の操作になります。"
        '
        'tssSeparate1
        '
        Me.tssSeparate1.Name = "tssSeparate1"
        Me.tssSeparate1.Size = New System.Drawing.Size(279, 6)
        '
        'tsmEncZipView
        '
        Me.tsmEncZipView.Image = My.Resources.Resources.ecalic023_047
        Me.tsmEncZipView.Name = "tsmEncZipView"
        Me.tsmEncZipView.Size = New System.Drawing.Size(282, 22)
        Me.tsmEncZipView.Text = "圧縮暗号ファイルビューワ起動"
        Me.tsmEncZipView.ToolTipText = "暗号化圧縮ファイルビューワを起動します。"
        '
        'tssSeparate2
        '
        Me.tssSeparate2.Name = "tssSeparate2"
        Me.tssSeparate2.Size = New System.Drawing.Size(279, 6)
        '
        'tsmAuthONOFF
        '
        Me.tsmAuthONOFF.CheckOnClick = True
        Me.tsmAuthONOFF.Name = "tsmAuthONOFF"
        Me.tsmAuthONOFF.Size = New System.Drawing.Size(282, 22)
        Me.tsmAuthONOFF.Text = "起動パスワードを要求する"
        Me.tsmAuthONOFF.ToolTipText = "メイン画面を開く時、右クリックからの暗号化・復号化、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CB暗号化・復号化での" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "起動パスワード" & _
            "要求のON/OFF切替をします。"
        '
        'tssSeparate3
        '
        Me.tssSeparate3.Name = "tssSeparate3"
        Me.tssSeparate3.Size = New System.Drawing.Size(279, 6)
        '
        'tsmTTCrypt
        '
        Me.tsmTTCrypt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTTRSA, Me.tsmTTCommon})
        Me.tsmTTCrypt.Name = "tsmTTCrypt"
        Me.tsmTTCrypt.Size = New System.Drawing.Size(282, 22)
        Me.tsmTTCrypt.Text = "暗号方式の切替"
        Me.tsmTTCrypt.ToolTipText = "暗号化方式を切替えます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "現在切替可能なもののみリストアップされています。"
        '
        'tsmTTRSA
        '
        Me.tsmTTRSA.CheckOnClick = True
        Me.tsmTTRSA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTTRSAPublic, Me.tsmTTRSAPersonal, Me.tsmTTRSAGroup})
        Me.tsmTTRSA.Name = "tsmTTRSA"
        Me.tsmTTRSA.Size = New System.Drawing.Size(230, 22)
        Me.tsmTTRSA.Text = "公開鍵暗号方式"
        '
        'tsmTTRSAPublic
        '
        Me.tsmTTRSAPublic.CheckOnClick = True
        Me.tsmTTRSAPublic.Name = "tsmTTRSAPublic"
        Me.tsmTTRSAPublic.Size = New System.Drawing.Size(136, 22)
        Me.tsmTTRSAPublic.Text = "共用鍵"
        '
        'tsmTTRSAPersonal
        '
        Me.tsmTTRSAPersonal.CheckOnClick = True
        Me.tsmTTRSAPersonal.Name = "tsmTTRSAPersonal"
        Me.tsmTTRSAPersonal.Size = New System.Drawing.Size(136, 22)
        Me.tsmTTRSAPersonal.Text = "個人鍵"
        '
        'tsmTTRSAGroup
        '
        Me.tsmTTRSAGroup.CheckOnClick = True
        Me.tsmTTRSAGroup.Name = "tsmTTRSAGroup"
        Me.tsmTTRSAGroup.Size = New System.Drawing.Size(136, 22)
        Me.tsmTTRSAGroup.Text = "グループ鍵"
        Me.tsmTTRSAGroup.ToolTipText = "鍵の変更は、本体メニューの＜ファイル＞＜グループ用鍵管理＞より行ってください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "あるいは、オートキーセレクトをご利用ください。"
        '
        'tsmTTCommon
        '
        Me.tsmTTCommon.CheckOnClick = True
        Me.tsmTTCommon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTTComAES, Me.tsmTTCom3DES, Me.tsmTTComDES})
        Me.tsmTTCommon.Name = "tsmTTCommon"
        Me.tsmTTCommon.Size = New System.Drawing.Size(230, 22)
        Me.tsmTTCommon.Text = "共通鍵(パスワード)暗号方式"
        '
        'tsmTTComAES
        '
        Me.tsmTTComAES.CheckOnClick = True
        Me.tsmTTComAES.Name = "tsmTTComAES"
        Me.tsmTTComAES.Size = New System.Drawing.Size(107, 22)
        Me.tsmTTComAES.Text = "AES"
        '
        'tsmTTCom3DES
        '
        Me.tsmTTCom3DES.CheckOnClick = True
        Me.tsmTTCom3DES.Name = "tsmTTCom3DES"
        Me.tsmTTCom3DES.Size = New System.Drawing.Size(107, 22)
        Me.tsmTTCom3DES.Text = "3DES"
        '
        'tsmTTComDES
        '
        Me.tsmTTComDES.CheckOnClick = True
        Me.tsmTTComDES.Name = "tsmTTComDES"
        Me.tsmTTComDES.Size = New System.Drawing.Size(107, 22)
        Me.tsmTTComDES.Text = "DES"
        '
        'tssSeparate4
        '
        Me.tssSeparate4.Name = "tssSeparate4"
        Me.tssSeparate4.Size = New System.Drawing.Size(279, 6)
        '
        'tsmEncClip
        '
        Me.tsmEncClip.CheckOnClick = True
        Me.tsmEncClip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEncNow, Me.tsmEncNowPassword})
        Me.tsmEncClip.Name = "tsmEncClip"
        Me.tsmEncClip.Size = New System.Drawing.Size(282, 22)
        Me.tsmEncClip.Text = "自動暗号化にする"
        Me.tsmEncClip.ToolTipText = "テキスト/ファイルをコピー時、自動で暗号化する場合は、ここをクリック。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(クリップボードに暗号化データをセットします)"
        '
        'tsmEncNow
        '
        Me.tsmEncNow.Image = My.Resources.Resources.ecalic023_053
        Me.tsmEncNow.Name = "tsmEncNow"
        Me.tsmEncNow.Size = New System.Drawing.Size(152, 22)
        Me.tsmEncNow.Text = "今暗号化"
        Me.tsmEncNow.ToolTipText = "現在のクリップボードのテキスト・ファイルを暗号化してセットしなおします"
        '
        'tsmEncNowPassword
        '
        Me.tsmEncNowPassword.Image = My.Resources.Resources.ecalic023_053
        Me.tsmEncNowPassword.Name = "tsmEncNowPassword"
        Me.tsmEncNowPassword.Size = New System.Drawing.Size(152, 22)
        Me.tsmEncNowPassword.Text = "今暗号化P"
        Me.tsmEncNowPassword.ToolTipText = "現在のクリップボードのテキスト・ファイルを暗号化してセットしなおします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パスワード(共通鍵)を要求します。"
        '
        'tsmDecClip
        '
        Me.tsmDecClip.CheckOnClick = True
        Me.tsmDecClip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmDecNow, Me.tsmDecNowPassword})
        Me.tsmDecClip.Name = "tsmDecClip"
        Me.tsmDecClip.Size = New System.Drawing.Size(282, 22)
        Me.tsmDecClip.Text = "自動復号化にする"
        Me.tsmDecClip.ToolTipText = "暗号テキスト/暗号ファイルをコピー時、自動で復号化する場合は、ここをクリック。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(クリップボードに平文・元のファイルをセットします)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(解読不能なテキス" & _
            "ト・ファイルはエラーになります)"
        '
        'tsmDecNow
        '
        Me.tsmDecNow.Image = My.Resources.Resources.ecalic023_041
        Me.tsmDecNow.Name = "tsmDecNow"
        Me.tsmDecNow.Size = New System.Drawing.Size(152, 22)
        Me.tsmDecNow.Text = "今復号化"
        Me.tsmDecNow.ToolTipText = "現在のクリップボードのテキスト・ファイルを復号化してセットしなおします"
        '
        'tsmDecNowPassword
        '
        Me.tsmDecNowPassword.Image = My.Resources.Resources.ecalic023_041
        Me.tsmDecNowPassword.Name = "tsmDecNowPassword"
        Me.tsmDecNowPassword.Size = New System.Drawing.Size(152, 22)
        Me.tsmDecNowPassword.Text = "今復号化P"
        Me.tsmDecNowPassword.ToolTipText = "現在のクリップボードのテキスト・ファイルを復号化してセットしなおします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パスワード(共通鍵)を要求します。"
        '
        'tsmNoneClip
        '
        Me.tsmNoneClip.CheckOnClick = True
        Me.tsmNoneClip.Name = "tsmNoneClip"
        Me.tsmNoneClip.Size = New System.Drawing.Size(282, 22)
        Me.tsmNoneClip.Text = "自動変換を解除する"
        Me.tsmNoneClip.ToolTipText = "通常のコピー動作に戻す場合は、ここをクリック。"
        '
        'tssSeparate5
        '
        Me.tssSeparate5.Name = "tssSeparate5"
        Me.tssSeparate5.Size = New System.Drawing.Size(279, 6)
        '
        'tsmFourceExit
        '
        Me.tsmFourceExit.Image = My.Resources.Resources.pict01_05x
        Me.tsmFourceExit.Name = "tsmFourceExit"
        Me.tsmFourceExit.Size = New System.Drawing.Size(282, 22)
        Me.tsmFourceExit.Text = "Ｑクリプトの終了"
        Me.tsmFourceExit.ToolTipText = "常駐解除しプログラムを終了します。"
        '
        'dlgFileSave
        '
        '
        'tsmMainView_VIEW
        '
        Me.tsmMainView_VIEW.Name = "tsmMainView_VIEW"
        Me.tsmMainView_VIEW.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmMainView_VIEW.Size = New System.Drawing.Size(304, 22)
        Me.tsmMainView_VIEW.Text = "圧縮暗号ファイルビューワ起動(V)"
        '
        'tstCBDirect
        '
        Me.tstCBDirect.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.tstCBDirect.Name = "tstCBDirect"
        Me.tstCBDirect.Size = New System.Drawing.Size(200, 25)
        Me.tstCBDirect.Text = "クリップボードダイレクト設定"
        Me.tstCBDirect.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tsmIsCBDirectFilecopy
        '
        Me.tsmIsCBDirectFilecopy.CheckOnClick = True
        Me.tsmIsCBDirectFilecopy.Name = "tsmIsCBDirectFilecopy"
        Me.tsmIsCBDirectFilecopy.Size = New System.Drawing.Size(282, 22)
        Me.tsmIsCBDirectFilecopy.Text = "ファイルをダイレクトする"
        Me.tsmIsCBDirectFilecopy.ToolTipText = "自動暗号化・復号化後に、クリップボードにコピーする/しないを切替えます。"
        '
        'tsmOutPathChange
        '
        Me.tsmOutPathChange.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmOPCFix, Me.tsmOPCSame, Me.tsmOPCEvry})
        Me.tsmOutPathChange.Name = "tsmOutPathChange"
        Me.tsmOutPathChange.Size = New System.Drawing.Size(282, 22)
        Me.tsmOutPathChange.Text = "出力先の切替"
        '
        'tssSeparate6
        '
        Me.tssSeparate6.Name = "tssSeparate6"
        Me.tssSeparate6.Size = New System.Drawing.Size(279, 6)
        '
        'tsmOPCFix
        '
        Me.tsmOPCFix.CheckOnClick = True
        Me.tsmOPCFix.Name = "tsmOPCFix"
        Me.tsmOPCFix.Size = New System.Drawing.Size(208, 22)
        Me.tsmOPCFix.Text = "固定出力先"
        '
        'tsmOPCSame
        '
        Me.tsmOPCSame.CheckOnClick = True
        Me.tsmOPCSame.Name = "tsmOPCSame"
        Me.tsmOPCSame.Size = New System.Drawing.Size(208, 22)
        Me.tsmOPCSame.Text = "元のファイルと同じ場所"
        '
        'tsmOPCEvry
        '
        Me.tsmOPCEvry.CheckOnClick = True
        Me.tsmOPCEvry.Name = "tsmOPCEvry"
        Me.tsmOPCEvry.Size = New System.Drawing.Size(208, 22)
        Me.tsmOPCEvry.Text = "毎回変更"
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 445)
        Me.Controls.Add(Me.btnEncDrop)
        Me.Controls.Add(Me.btnDecDrop)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuMain)
        Me.Controls.Add(Me.pnlTextEdit)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuMain
        Me.MaximizeBox = False
        Me.Name = "F_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ｑクリプト"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuMain.ResumeLayout(False)
        Me.MenuMain.PerformLayout()
        Me.pnlTextEdit.ResumeLayout(False)
        Me.pnlTextEdit.PerformLayout()
        Me.cmsTaskTray.ResumeLayout(False)
        Me.cmsTaskTray.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
