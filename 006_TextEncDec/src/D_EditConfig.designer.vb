<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class D_EditConfig
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(D_EditConfig))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tabKeys = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnSecret = New System.Windows.Forms.Button()
        Me.lblPublic = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.cbxUsePersonal = New System.Windows.Forms.CheckBox()
        Me.pnlPrivate = New System.Windows.Forms.Panel()
        Me.cbxSecretExport = New System.Windows.Forms.CheckBox()
        Me.lblKeyLengthP = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.rdoDPAPI = New System.Windows.Forms.RadioButton()
        Me.rdoAES = New System.Windows.Forms.RadioButton()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.btnMakeSecKey = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.pnlGroupKey = New System.Windows.Forms.Panel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.lblKeyLengthG = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnCreat = New System.Windows.Forms.Button()
        Me.rtxLog = New System.Windows.Forms.RichTextBox()
        Me.btnReExport = New System.Windows.Forms.Button()
        Me.ecmbGrpPrivate = New GarvaNex.Common.TcUserControl.ExComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxPrvExport = New System.Windows.Forms.CheckBox()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.btnCopyToClip = New System.Windows.Forms.Button()
        Me.fbdFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.tabConfig = New System.Windows.Forms.TabControl()
        Me.tpKey = New System.Windows.Forms.TabPage()
        Me.tpPassword = New System.Windows.Forms.TabPage()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ecmbLevel = New GarvaNex.Common.TcUserControl.ExComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.tpDBMentenance = New System.Windows.Forms.TabPage()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.pnlDBConvert = New System.Windows.Forms.Panel()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.btnDBBackup = New System.Windows.Forms.Button()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtBackupFolder = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.btnOpenBackupFolder = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDBFile = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.tpCustom = New System.Windows.Forms.TabPage()
        Me.tabCustom = New System.Windows.Forms.TabControl()
        Me.tpKeyOption = New System.Windows.Forms.TabPage()
        Me.pnlPerform = New System.Windows.Forms.Panel()
        Me.pnlKeyLength = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.rdoAesMethod = New System.Windows.Forms.RadioButton()
        Me.rdo3DesMethod = New System.Windows.Forms.RadioButton()
        Me.rdoDesMethod = New System.Windows.Forms.RadioButton()
        Me.rdoPublicKeyMethod = New System.Windows.Forms.RadioButton()
        Me.btnInportFixPass = New System.Windows.Forms.Button()
        Me.btnExportFixPass = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtFixFilePassword = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btnFixPassSelect = New System.Windows.Forms.Button()
        Me.btnGeneratePassword = New System.Windows.Forms.Button()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.nudGenerateNum = New System.Windows.Forms.NumericUpDown()
        Me.btnSaveFixKeyList = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.dgvFixKeyList = New System.Windows.Forms.DataGridView()
        Me.btnAddFixPass = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblKeyLength = New System.Windows.Forms.Label()
        Me.trbKeyLength = New System.Windows.Forms.TrackBar()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnNowSet = New System.Windows.Forms.Button()
        Me.tpOperation = New System.Windows.Forms.TabPage()
        Me.txtTempDirPath = New System.Windows.Forms.TextBox()
        Me.btnTempPathGet = New System.Windows.Forms.Button()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.gbxFileOutput = New System.Windows.Forms.GroupBox()
        Me.rdoFixOutput = New System.Windows.Forms.RadioButton()
        Me.rdoEvlyOutput = New System.Windows.Forms.RadioButton()
        Me.rdoSameOutput = New System.Windows.Forms.RadioButton()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtEncFilePath = New System.Windows.Forms.TextBox()
        Me.btnEncDecSamePath = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDecFilePath = New System.Windows.Forms.TextBox()
        Me.btnDecPathGet = New System.Windows.Forms.Button()
        Me.btnEncPathGet = New System.Windows.Forms.Button()
        Me.cbxNotRequestPass = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cbxIsdelSrcFile = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbxIsUseSendTo = New System.Windows.Forms.CheckBox()
        Me.tpPerform = New System.Windows.Forms.TabPage()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cbxNotRequestPassCB = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.gbxDirectMode = New System.Windows.Forms.GroupBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cbxIsCBDirect_FileCopy = New System.Windows.Forms.CheckBox()
        Me.rdoModeAutoDec = New System.Windows.Forms.RadioButton()
        Me.rdoModeAutoEnc = New System.Windows.Forms.RadioButton()
        Me.rdoModeIdle = New System.Windows.Forms.RadioButton()
        Me.cbxOnTaskTray = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.btnDelStartup = New System.Windows.Forms.Button()
        Me.btnRegStartup = New System.Windows.Forms.Button()
        Me.tpLO1 = New System.Windows.Forms.TabPage()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.pnlLO1 = New System.Windows.Forms.Panel()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cbxDeCompress = New System.Windows.Forms.CheckBox()
        Me.cbxRandomFileName = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cbxCompress = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cbxAutoKeySelect = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.tpLO2 = New System.Windows.Forms.TabPage()
        Me.pnlLO2 = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.gbxFolderEncDec = New System.Windows.Forms.GroupBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.rdoSelfFolder = New System.Windows.Forms.RadioButton()
        Me.rdoSelfFile = New System.Windows.Forms.RadioButton()
        Me.rdoPackFile = New System.Windows.Forms.RadioButton()
        Me.cbxFolderProc = New System.Windows.Forms.CheckBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.tpLO3 = New System.Windows.Forms.TabPage()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.pnlMultiProcessB = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.numFileSizeThreashhold = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlMultiProcessA = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblProcesserNum = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.grpThreadSelect = New System.Windows.Forms.GroupBox()
        Me.rdo4 = New System.Windows.Forms.RadioButton()
        Me.rdo2 = New System.Windows.Forms.RadioButton()
        Me.rdo1 = New System.Windows.Forms.RadioButton()
        Me.rdoAuto = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tpArciver = New System.Windows.Forms.TabPage()
        Me.pnlArchive = New System.Windows.Forms.Panel()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.dgvArcList = New System.Windows.Forms.DataGridView()
        Me.btnJSUse = New System.Windows.Forms.Button()
        Me.btnArcAdd = New System.Windows.Forms.Button()
        Me.lblSelectArcName = New System.Windows.Forms.Label()
        Me.btnArcSelect = New System.Windows.Forms.Button()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtArcPassword = New System.Windows.Forms.TextBox()
        Me.btnAddArcPass = New System.Windows.Forms.Button()
        Me.btnUseArcPass = New System.Windows.Forms.Button()
        Me.dgvArcPassList = New System.Windows.Forms.DataGridView()
        Me.btnMakeArcPAss = New System.Windows.Forms.Button()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.btnSaveArcPass = New System.Windows.Forms.Button()
        Me.nudArcPassLength = New System.Windows.Forms.NumericUpDown()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.tpLicense = New System.Windows.Forms.TabPage()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pbxLinkShareRegLink = New System.Windows.Forms.PictureBox()
        Me.btnLicenseInstall = New System.Windows.Forms.Button()
        Me.ttpConfig = New System.Windows.Forms.ToolTip(Me.components)
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ofdFileSelect = New System.Windows.Forms.OpenFileDialog()
        Me.btnArcPassInport = New System.Windows.Forms.Button()
        Me.btnArcPassExport = New System.Windows.Forms.Button()
        Me.tabKeys.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.pnlPrivate.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnlGroupKey.SuspendLayout()
        Me.tabConfig.SuspendLayout()
        Me.tpKey.SuspendLayout()
        Me.tpPassword.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tpDBMentenance.SuspendLayout()
        Me.pnlDBConvert.SuspendLayout()
        Me.tpCustom.SuspendLayout()
        Me.tabCustom.SuspendLayout()
        Me.tpKeyOption.SuspendLayout()
        Me.pnlPerform.SuspendLayout()
        Me.pnlKeyLength.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudGenerateNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFixKeyList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.trbKeyLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOperation.SuspendLayout()
        Me.gbxFileOutput.SuspendLayout()
        Me.tpPerform.SuspendLayout()
        Me.gbxDirectMode.SuspendLayout()
        Me.tpLO1.SuspendLayout()
        Me.pnlLO1.SuspendLayout()
        Me.tpLO2.SuspendLayout()
        Me.pnlLO2.SuspendLayout()
        Me.gbxFolderEncDec.SuspendLayout()
        Me.tpLO3.SuspendLayout()
        Me.pnlMultiProcessB.SuspendLayout()
        CType(Me.numFileSizeThreashhold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMultiProcessA.SuspendLayout()
        Me.grpThreadSelect.SuspendLayout()
        Me.tpArciver.SuspendLayout()
        Me.pnlArchive.SuspendLayout()
        CType(Me.dgvArcList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvArcPassList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArcPassLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLicense.SuspendLayout()
        CType(Me.pbxLinkShareRegLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(527, 407)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 24)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "保存せず終了"
        Me.ttpConfig.SetToolTip(Me.Cancel_Button, "画面内で、個別に保存したもの以外の設定変更を無効にして終了します。")
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'tabKeys
        '
        Me.tabKeys.Controls.Add(Me.TabPage1)
        Me.tabKeys.Controls.Add(Me.TabPage2)
        Me.tabKeys.Controls.Add(Me.TabPage3)
        Me.tabKeys.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabKeys.Location = New System.Drawing.Point(1, 3)
        Me.tabKeys.Name = "tabKeys"
        Me.tabKeys.SelectedIndex = 0
        Me.tabKeys.Size = New System.Drawing.Size(606, 365)
        Me.tabKeys.TabIndex = 21
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage1.Controls.Add(Me.btnSecret)
        Me.TabPage1.Controls.Add(Me.lblPublic)
        Me.TabPage1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(598, 339)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "共用鍵について"
        Me.TabPage1.ToolTipText = "この鍵は、ユーザによる編集はできません。"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnSecret
        '
        Me.btnSecret.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSecret.Location = New System.Drawing.Point(7, 113)
        Me.btnSecret.Name = "btnSecret"
        Me.btnSecret.Size = New System.Drawing.Size(75, 23)
        Me.btnSecret.TabIndex = 21
        Me.btnSecret.Text = "隠しボタン"
        Me.btnSecret.UseVisualStyleBackColor = True
        Me.btnSecret.Visible = False
        '
        'lblPublic
        '
        Me.lblPublic.AutoSize = True
        Me.lblPublic.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPublic.Location = New System.Drawing.Point(5, 5)
        Me.lblPublic.Name = "lblPublic"
        Me.lblPublic.Size = New System.Drawing.Size(461, 60)
        Me.lblPublic.TabIndex = 20
        Me.lblPublic.Text = "この鍵は、ツール使用者全てが暗号化・復号化できる鍵です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変更はできません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) &
            Global.Microsoft.VisualBasic.ChrW(10) & "ツール" &
            "使用者間で、公開鍵を受け渡しすることなく、暗号文のやり取りができます。"
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage2.Controls.Add(Me.cbxUsePersonal)
        Me.TabPage2.Controls.Add(Me.pnlPrivate)
        Me.TabPage2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(598, 339)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "個人用鍵の生成と配布"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'cbxUsePersonal
        '
        Me.cbxUsePersonal.AutoSize = True
        Me.cbxUsePersonal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbxUsePersonal.Location = New System.Drawing.Point(3, 6)
        Me.cbxUsePersonal.Name = "cbxUsePersonal"
        Me.cbxUsePersonal.Size = New System.Drawing.Size(132, 16)
        Me.cbxUsePersonal.TabIndex = 1
        Me.cbxUsePersonal.Text = "個人用鍵を使用する"
        Me.ttpConfig.SetToolTip(Me.cbxUsePersonal, "個人用鍵を鍵を使用する場合にチェックします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックをはずすと、鍵を削除します。")
        Me.cbxUsePersonal.UseVisualStyleBackColor = True
        '
        'pnlPrivate
        '
        Me.pnlPrivate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlPrivate.Controls.Add(Me.cbxSecretExport)
        Me.pnlPrivate.Controls.Add(Me.lblKeyLengthP)
        Me.pnlPrivate.Controls.Add(Me.GroupBox2)
        Me.pnlPrivate.Controls.Add(Me.Label44)
        Me.pnlPrivate.Controls.Add(Me.btnMakeSecKey)
        Me.pnlPrivate.Controls.Add(Me.Label3)
        Me.pnlPrivate.Controls.Add(Me.btnExport)
        Me.pnlPrivate.Controls.Add(Me.Label1)
        Me.pnlPrivate.Controls.Add(Me.Label2)
        Me.pnlPrivate.Location = New System.Drawing.Point(3, 28)
        Me.pnlPrivate.Name = "pnlPrivate"
        Me.pnlPrivate.Size = New System.Drawing.Size(590, 305)
        Me.pnlPrivate.TabIndex = 21
        '
        'cbxSecretExport
        '
        Me.cbxSecretExport.AutoSize = True
        Me.cbxSecretExport.Location = New System.Drawing.Point(335, 185)
        Me.cbxSecretExport.Name = "cbxSecretExport"
        Me.cbxSecretExport.Size = New System.Drawing.Size(144, 16)
        Me.cbxSecretExport.TabIndex = 24
        Me.cbxSecretExport.Text = "秘密鍵もエクスポート"
        Me.cbxSecretExport.UseVisualStyleBackColor = True
        '
        'lblKeyLengthP
        '
        Me.lblKeyLengthP.AutoSize = True
        Me.lblKeyLengthP.Location = New System.Drawing.Point(435, 275)
        Me.lblKeyLengthP.Name = "lblKeyLengthP"
        Me.lblKeyLengthP.Size = New System.Drawing.Size(29, 12)
        Me.lblKeyLengthP.TabIndex = 23
        Me.lblKeyLengthP.Text = "2048"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.rdoDPAPI)
        Me.GroupBox2.Controls.Add(Me.rdoAES)
        Me.GroupBox2.Location = New System.Drawing.Point(321, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(239, 64)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "保存時の暗号方式"
        Me.ttpConfig.SetToolTip(Me.GroupBox2, "・AESで保存した場合、鍵を生成したPC以外のPCでインポートして継続使用できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　ラ" &
                "イセンスキーが無い場合は、データベースファイルをコピーして継続使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・DPAPIで保存した場合は、生成したPCでのみ使用で" &
                "きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　ライセンスキーが無い場合は、他のPCで継続使用す" &
                "ることができません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(69, 39)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(149, 12)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "生成したPCでのみ使用する"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(105, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(113, 12)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "他のPCでも使用する"
        '
        'rdoDPAPI
        '
        Me.rdoDPAPI.AutoSize = True
        Me.rdoDPAPI.Location = New System.Drawing.Point(6, 37)
        Me.rdoDPAPI.Name = "rdoDPAPI"
        Me.rdoDPAPI.Size = New System.Drawing.Size(53, 16)
        Me.rdoDPAPI.TabIndex = 1
        Me.rdoDPAPI.TabStop = True
        Me.rdoDPAPI.Text = "DPAPI"
        Me.rdoDPAPI.UseVisualStyleBackColor = True
        '
        'rdoAES
        '
        Me.rdoAES.AutoSize = True
        Me.rdoAES.Location = New System.Drawing.Point(6, 18)
        Me.rdoAES.Name = "rdoAES"
        Me.rdoAES.Size = New System.Drawing.Size(41, 16)
        Me.rdoAES.TabIndex = 0
        Me.rdoAES.TabStop = True
        Me.rdoAES.Text = "AES"
        Me.rdoAES.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(333, 263)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(245, 24)
        Me.Label44.TabIndex = 22
        Me.Label44.Text = "※鍵長は、<カスタマイズ><動作オプション>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "で設定。現在値＝"
        '
        'btnMakeSecKey
        '
        Me.btnMakeSecKey.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnMakeSecKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMakeSecKey.Location = New System.Drawing.Point(321, 101)
        Me.btnMakeSecKey.Name = "btnMakeSecKey"
        Me.btnMakeSecKey.Size = New System.Drawing.Size(239, 36)
        Me.btnMakeSecKey.TabIndex = 2
        Me.btnMakeSecKey.Text = "生成 / 再生成"
        Me.ttpConfig.SetToolTip(Me.btnMakeSecKey, "クリックするたびに鍵を生成します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "作成後に、【保存して終了】することで確定します。")
        Me.btnMakeSecKey.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(333, 204)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(221, 48)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "エクスポートした公開鍵を、相手に渡し" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "暗号化に使用してもらいます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "相手側は、" &
            "この鍵をインポートします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（相手側は、暗号化のみできます）"
        '
        'btnExport
        '
        Me.btnExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnExport.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExport.Image = My.Resources.Resources.folder01open_011
        Me.btnExport.Location = New System.Drawing.Point(321, 143)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(239, 36)
        Me.btnExport.TabIndex = 3
        Me.btnExport.Text = "個人用公開鍵を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "エクスポート"
        Me.btnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnExport, "作成した公開鍵をエクスポートします。")
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "この鍵は、自分だけが復号化できる鍵です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変更可能です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(3, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(245, 173)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'TabPage3
        '
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage3.Controls.Add(Me.Label60)
        Me.TabPage3.Controls.Add(Me.pnlGroupKey)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(598, 339)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "グループ用鍵の生成と配布"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Red
        Me.Label60.Location = New System.Drawing.Point(5, 5)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(356, 12)
        Me.Label60.TabIndex = 40
        Me.Label60.Text = "※以下の機能を使用するには、ライセンスキーが必要です。"
        '
        'pnlGroupKey
        '
        Me.pnlGroupKey.Controls.Add(Me.Label62)
        Me.pnlGroupKey.Controls.Add(Me.lblKeyLengthG)
        Me.pnlGroupKey.Controls.Add(Me.Label41)
        Me.pnlGroupKey.Controls.Add(Me.btnCreat)
        Me.pnlGroupKey.Controls.Add(Me.rtxLog)
        Me.pnlGroupKey.Controls.Add(Me.btnReExport)
        Me.pnlGroupKey.Controls.Add(Me.ecmbGrpPrivate)
        Me.pnlGroupKey.Location = New System.Drawing.Point(5, 101)
        Me.pnlGroupKey.Name = "pnlGroupKey"
        Me.pnlGroupKey.Size = New System.Drawing.Size(586, 235)
        Me.pnlGroupKey.TabIndex = 18
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(262, 140)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(317, 24)
        Me.Label62.TabIndex = 20
        Me.Label62.Text = "※生成した鍵は、＜ファイル＞→＜グループ用鍵管理＞で" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "　使用する鍵を選択してください。"
        '
        'lblKeyLengthG
        '
        Me.lblKeyLengthG.AutoSize = True
        Me.lblKeyLengthG.Location = New System.Drawing.Point(412, 9)
        Me.lblKeyLengthG.Name = "lblKeyLengthG"
        Me.lblKeyLengthG.Size = New System.Drawing.Size(29, 12)
        Me.lblKeyLengthG.TabIndex = 19
        Me.lblKeyLengthG.Text = "2048"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(68, 9)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(341, 12)
        Me.Label41.TabIndex = 18
        Me.Label41.Text = "※鍵長は、<カスタマイズ><暗号方式と強度>で設定。現在値＝"
        '
        'btnCreat
        '
        Me.btnCreat.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCreat.Image = My.Resources.Resources.pc007FDs1
        Me.btnCreat.Location = New System.Drawing.Point(264, 33)
        Me.btnCreat.Name = "btnCreat"
        Me.btnCreat.Size = New System.Drawing.Size(140, 38)
        Me.btnCreat.TabIndex = 1
        Me.btnCreat.Text = "生成 ＆" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "エクスポート"
        Me.btnCreat.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnCreat, "新たに鍵を生成・保存し、同時にエクスポートします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "エクスポート時、ダイアログが開くので" &
                "出力先を選択してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "保存は、【保存して終了】【保存せず終了】に関連せず必ず保存します。")
        Me.btnCreat.UseVisualStyleBackColor = True
        '
        'rtxLog
        '
        Me.rtxLog.Location = New System.Drawing.Point(47, 87)
        Me.rtxLog.Name = "rtxLog"
        Me.rtxLog.ReadOnly = True
        Me.rtxLog.Size = New System.Drawing.Size(140, 145)
        Me.rtxLog.TabIndex = 17
        Me.rtxLog.TabStop = False
        Me.rtxLog.Text = ""
        Me.ttpConfig.SetToolTip(Me.rtxLog, "生成処理のログ画面です。")
        Me.rtxLog.Visible = False
        '
        'btnReExport
        '
        Me.btnReExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnReExport.Image = My.Resources.Resources.folder01open_011
        Me.btnReExport.Location = New System.Drawing.Point(264, 87)
        Me.btnReExport.Name = "btnReExport"
        Me.btnReExport.Size = New System.Drawing.Size(140, 38)
        Me.btnReExport.TabIndex = 3
        Me.btnReExport.Text = "再エクスポート"
        Me.btnReExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnReExport, "コンボボックスから選択した鍵を、エクスポートします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ダイアログが開くので、出力先を選択し" &
                "てください。")
        Me.btnReExport.UseVisualStyleBackColor = True
        '
        'ecmbGrpPrivate
        '
        Me.ecmbGrpPrivate.ItemList = CType(resources.GetObject("ecmbGrpPrivate.ItemList"), System.Collections.ArrayList)
        Me.ecmbGrpPrivate.Location = New System.Drawing.Point(47, 42)
        Me.ecmbGrpPrivate.Margin = New System.Windows.Forms.Padding(0)
        Me.ecmbGrpPrivate.Name = "ecmbGrpPrivate"
        Me.ecmbGrpPrivate.SelectedIndex = -1
        Me.ecmbGrpPrivate.SelectedItem = Nothing
        Me.ecmbGrpPrivate.SelectedValue = Nothing
        Me.ecmbGrpPrivate.Size = New System.Drawing.Size(214, 19)
        Me.ecmbGrpPrivate.TabIndex = 2
        Me.ttpConfig.SetToolTip(Me.ecmbGrpPrivate, "生成済みのグループ鍵のリストです。")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(449, 60)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "グループ用の鍵を生成します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "公開鍵・秘密鍵を作成し同時にエクスポ" &
            "ートします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "鍵作成者以外も、秘密鍵をインポートすれば、復号できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "従って、秘密鍵の扱いには十分御" &
            "注意ください。(配布時には一緒に配布しない等)"
        '
        'cbxPrvExport
        '
        Me.cbxPrvExport.AutoSize = True
        Me.cbxPrvExport.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbxPrvExport.Location = New System.Drawing.Point(91, 332)
        Me.cbxPrvExport.Name = "cbxPrvExport"
        Me.cbxPrvExport.Size = New System.Drawing.Size(168, 16)
        Me.cbxPrvExport.TabIndex = 13
        Me.cbxPrvExport.Text = "秘密鍵もエクスポートする"
        Me.cbxPrvExport.UseVisualStyleBackColor = True
        Me.cbxPrvExport.Visible = False
        '
        'btnCopyToClip
        '
        Me.btnCopyToClip.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCopyToClip.Location = New System.Drawing.Point(7, 321)
        Me.btnCopyToClip.Name = "btnCopyToClip"
        Me.btnCopyToClip.Size = New System.Drawing.Size(158, 36)
        Me.btnCopyToClip.TabIndex = 11
        Me.btnCopyToClip.Text = "現在の個人用公開鍵を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クリップボードに取得する"
        Me.btnCopyToClip.UseVisualStyleBackColor = True
        Me.btnCopyToClip.Visible = False
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.tpKey)
        Me.tabConfig.Controls.Add(Me.tpPassword)
        Me.tabConfig.Controls.Add(Me.tpDBMentenance)
        Me.tabConfig.Controls.Add(Me.tpCustom)
        Me.tabConfig.Controls.Add(Me.tpArciver)
        Me.tabConfig.Controls.Add(Me.tpLicense)
        Me.tabConfig.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabConfig.Location = New System.Drawing.Point(7, 2)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.SelectedIndex = 0
        Me.tabConfig.Size = New System.Drawing.Size(620, 399)
        Me.tabConfig.TabIndex = 19
        '
        'tpKey
        '
        Me.tpKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpKey.Controls.Add(Me.tabKeys)
        Me.tpKey.Location = New System.Drawing.Point(4, 22)
        Me.tpKey.Name = "tpKey"
        Me.tpKey.Padding = New System.Windows.Forms.Padding(3)
        Me.tpKey.Size = New System.Drawing.Size(612, 373)
        Me.tpKey.TabIndex = 0
        Me.tpKey.Text = "自分の鍵の設定"
        Me.tpKey.UseVisualStyleBackColor = True
        '
        'tpPassword
        '
        Me.tpPassword.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpPassword.Controls.Add(Me.Label25)
        Me.tpPassword.Controls.Add(Me.GroupBox1)
        Me.tpPassword.Controls.Add(Me.Label6)
        Me.tpPassword.Controls.Add(Me.Label5)
        Me.tpPassword.Controls.Add(Me.txtPassword)
        Me.tpPassword.Controls.Add(Me.btnSet)
        Me.tpPassword.Location = New System.Drawing.Point(4, 22)
        Me.tpPassword.Name = "tpPassword"
        Me.tpPassword.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPassword.Size = New System.Drawing.Size(612, 373)
        Me.tpPassword.TabIndex = 1
        Me.tpPassword.Text = "起動パスワード設定"
        Me.tpPassword.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(6, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(281, 12)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "・本ツールの起動用に、パスワードを設定します。"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.ecmbLevel)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(20, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(573, 114)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "パスワード強度の選択"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(202, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(365, 12)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "＊低・中の強度は、必須文字パターン以外の文字を混在可能です。"
        '
        'ecmbLevel
        '
        Me.ecmbLevel.BackColor = System.Drawing.SystemColors.Control
        Me.ecmbLevel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ecmbLevel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ecmbLevel.ItemList = CType(resources.GetObject("ecmbLevel.ItemList"), System.Collections.ArrayList)
        Me.ecmbLevel.Location = New System.Drawing.Point(8, 48)
        Me.ecmbLevel.Margin = New System.Windows.Forms.Padding(0)
        Me.ecmbLevel.Name = "ecmbLevel"
        Me.ecmbLevel.SelectedIndex = -1
        Me.ecmbLevel.SelectedItem = Nothing
        Me.ecmbLevel.SelectedValue = Nothing
        Me.ecmbLevel.Size = New System.Drawing.Size(227, 21)
        Me.ecmbLevel.TabIndex = 11
        Me.ttpConfig.SetToolTip(Me.ecmbLevel, "パスワードの強度を選択します。")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(521, 24)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "入力するパスワードの強度レベル(必須文字パターン)を選択します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "強度に応じた、パスワードの妥当性を検査し許容範囲であれば、そのパスワードで登録します。"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(449, 36)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "※空白のまま【設定】を押すと消去します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　空白のまま、【保存して終了】しても設定済みのパスワードは消去されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　パスワードは、【設定】ボタ" &
            "ンでのみ更新します。"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(257, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "新しいパスワード（6文字以上、255文字まで）"
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(20, 177)
        Me.txtPassword.MaxLength = 255
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(492, 19)
        Me.txtPassword.TabIndex = 0
        Me.ttpConfig.SetToolTip(Me.txtPassword, "下のコンボボックスから選択した強度に適合するパスワードを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "記号は、半角文字です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "!""#$%&'()=-~^|\@`{[+" &
                ";*:}]<,>.?/_　")
        '
        'btnSet
        '
        Me.btnSet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSet.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSet.Image = My.Resources.Resources.pc007FDs1
        Me.btnSet.Location = New System.Drawing.Point(518, 174)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(75, 24)
        Me.btnSet.TabIndex = 1
        Me.btnSet.Text = "設定"
        Me.btnSet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnSet, "パスワードを設定し保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "空白の場合は、パスワードを消去します。")
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'tpDBMentenance
        '
        Me.tpDBMentenance.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpDBMentenance.Controls.Add(Me.Label61)
        Me.tpDBMentenance.Controls.Add(Me.pnlDBConvert)
        Me.tpDBMentenance.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tpDBMentenance.Location = New System.Drawing.Point(4, 22)
        Me.tpDBMentenance.Name = "tpDBMentenance"
        Me.tpDBMentenance.Size = New System.Drawing.Size(612, 373)
        Me.tpDBMentenance.TabIndex = 2
        Me.tpDBMentenance.Text = "データベース管理"
        Me.tpDBMentenance.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Red
        Me.Label61.Location = New System.Drawing.Point(5, 5)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(356, 12)
        Me.Label61.TabIndex = 40
        Me.Label61.Text = "※以下の機能を使用するには、ライセンスキーが必要です。"
        '
        'pnlDBConvert
        '
        Me.pnlDBConvert.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDBConvert.Controls.Add(Me.Label65)
        Me.pnlDBConvert.Controls.Add(Me.btnDBBackup)
        Me.pnlDBConvert.Controls.Add(Me.Label63)
        Me.pnlDBConvert.Controls.Add(Me.txtBackupFolder)
        Me.pnlDBConvert.Controls.Add(Me.Label64)
        Me.pnlDBConvert.Controls.Add(Me.btnOpenBackupFolder)
        Me.pnlDBConvert.Controls.Add(Me.Label9)
        Me.pnlDBConvert.Controls.Add(Me.txtDBFile)
        Me.pnlDBConvert.Controls.Add(Me.Label26)
        Me.pnlDBConvert.Controls.Add(Me.Label10)
        Me.pnlDBConvert.Controls.Add(Me.btnSelect)
        Me.pnlDBConvert.Controls.Add(Me.btnImport)
        Me.pnlDBConvert.Location = New System.Drawing.Point(3, 44)
        Me.pnlDBConvert.Name = "pnlDBConvert"
        Me.pnlDBConvert.Size = New System.Drawing.Size(602, 322)
        Me.pnlDBConvert.TabIndex = 6
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label65.Location = New System.Drawing.Point(19, 245)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(521, 60)
        Me.Label65.TabIndex = 11
        Me.Label65.Text = "データベースをバックアップします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ライセンスキーがインストールされている場合、ライセンスキーをアンインス" &
            "トールした状態で" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "バックします。従って、バックアップファイルは他のPCでも使用できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "リストア後、ライセンスキーを再インストールし" &
            "てください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "但し、起動用パスワードは設定のままなので、予めAESで保存しておく必要があります。"
        '
        'btnDBBackup
        '
        Me.btnDBBackup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDBBackup.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDBBackup.Image = My.Resources.Resources.pc007FDs1
        Me.btnDBBackup.Location = New System.Drawing.Point(514, 218)
        Me.btnDBBackup.Name = "btnDBBackup"
        Me.btnDBBackup.Size = New System.Drawing.Size(75, 23)
        Me.btnDBBackup.TabIndex = 10
        Me.btnDBBackup.Text = "保存"
        Me.btnDBBackup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnDBBackup, "バックアップを実行します。")
        Me.btnDBBackup.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label63.Location = New System.Drawing.Point(19, 201)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(305, 12)
        Me.Label63.TabIndex = 6
        Me.Label63.Text = "バックアップ先フォルダの選択(上書き保存になります)"
        '
        'txtBackupFolder
        '
        Me.txtBackupFolder.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBackupFolder.Location = New System.Drawing.Point(21, 220)
        Me.txtBackupFolder.Name = "txtBackupFolder"
        Me.txtBackupFolder.Size = New System.Drawing.Size(406, 19)
        Me.txtBackupFolder.TabIndex = 7
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label64.Location = New System.Drawing.Point(5, 182)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(89, 12)
        Me.Label64.TabIndex = 9
        Me.Label64.Text = "・バックアップ"
        '
        'btnOpenBackupFolder
        '
        Me.btnOpenBackupFolder.BackColor = System.Drawing.Color.Transparent
        Me.btnOpenBackupFolder.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnOpenBackupFolder.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpenBackupFolder.Image = My.Resources.Resources.folder01open_011
        Me.btnOpenBackupFolder.Location = New System.Drawing.Point(433, 218)
        Me.btnOpenBackupFolder.Name = "btnOpenBackupFolder"
        Me.btnOpenBackupFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenBackupFolder.TabIndex = 8
        Me.btnOpenBackupFolder.Text = "選択"
        Me.btnOpenBackupFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnOpenBackupFolder, "バックアップ先のフォルダを選択します。")
        Me.btnOpenBackupFolder.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(19, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "取込元データベースの選択"
        '
        'txtDBFile
        '
        Me.txtDBFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDBFile.Location = New System.Drawing.Point(21, 43)
        Me.txtDBFile.Name = "txtDBFile"
        Me.txtDBFile.Size = New System.Drawing.Size(406, 19)
        Me.txtDBFile.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(5, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(113, 12)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "・データコンバート"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(19, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(509, 84)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "※同じ版(TEDDB_XXXX.sdfのXXXXが同じ)のデータベースの場合は、ファイルごと差し替えても" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　問題ありません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) &
            Global.Microsoft.VisualBasic.ChrW(10) & "　起動用パスワードが設定されていれば、不正入手による取込防止に役に立ちます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　取込元のデー" &
            "タで上書きされるので、個人用公開鍵(秘密鍵)が違う場合は、上書き前の鍵で" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　暗号化したものは復" &
            "号できなくなるのでご注意ください。"
        '
        'btnSelect
        '
        Me.btnSelect.BackColor = System.Drawing.Color.Transparent
        Me.btnSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSelect.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSelect.Image = My.Resources.Resources.ecalic023_047s
        Me.btnSelect.Location = New System.Drawing.Point(433, 41)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 2
        Me.btnSelect.Text = "選択"
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnSelect, "取込元のデータベースファイルを選択します。")
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnImport
        '
        Me.btnImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnImport.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnImport.Image = My.Resources.Resources.pc007FDs1
        Me.btnImport.Location = New System.Drawing.Point(514, 41)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 3
        Me.btnImport.Text = "取込"
        Me.btnImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnImport, "取込元から、取込先へ、データを転送します。")
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'tpCustom
        '
        Me.tpCustom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpCustom.Controls.Add(Me.tabCustom)
        Me.tpCustom.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tpCustom.Location = New System.Drawing.Point(4, 22)
        Me.tpCustom.Name = "tpCustom"
        Me.tpCustom.Size = New System.Drawing.Size(612, 373)
        Me.tpCustom.TabIndex = 4
        Me.tpCustom.Text = "カスタマイズ"
        Me.tpCustom.UseVisualStyleBackColor = True
        '
        'tabCustom
        '
        Me.tabCustom.Controls.Add(Me.tpKeyOption)
        Me.tabCustom.Controls.Add(Me.tpOperation)
        Me.tabCustom.Controls.Add(Me.tpPerform)
        Me.tabCustom.Controls.Add(Me.tpLO1)
        Me.tabCustom.Controls.Add(Me.tpLO2)
        Me.tabCustom.Controls.Add(Me.tpLO3)
        Me.tabCustom.Location = New System.Drawing.Point(3, 3)
        Me.tabCustom.Name = "tabCustom"
        Me.tabCustom.SelectedIndex = 0
        Me.tabCustom.Size = New System.Drawing.Size(602, 363)
        Me.tabCustom.TabIndex = 8
        '
        'tpKeyOption
        '
        Me.tpKeyOption.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpKeyOption.Controls.Add(Me.pnlPerform)
        Me.tpKeyOption.Location = New System.Drawing.Point(4, 22)
        Me.tpKeyOption.Name = "tpKeyOption"
        Me.tpKeyOption.Size = New System.Drawing.Size(594, 337)
        Me.tpKeyOption.TabIndex = 2
        Me.tpKeyOption.Text = "暗号方式と強度"
        Me.tpKeyOption.UseVisualStyleBackColor = True
        '
        'pnlPerform
        '
        Me.pnlPerform.Controls.Add(Me.pnlKeyLength)
        Me.pnlPerform.Location = New System.Drawing.Point(3, 3)
        Me.pnlPerform.Name = "pnlPerform"
        Me.pnlPerform.Size = New System.Drawing.Size(584, 327)
        Me.pnlPerform.TabIndex = 1
        '
        'pnlKeyLength
        '
        Me.pnlKeyLength.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKeyLength.Controls.Add(Me.Panel2)
        Me.pnlKeyLength.Controls.Add(Me.Label58)
        Me.pnlKeyLength.Controls.Add(Me.Panel1)
        Me.pnlKeyLength.Controls.Add(Me.btnNowSet)
        Me.pnlKeyLength.Location = New System.Drawing.Point(5, 3)
        Me.pnlKeyLength.Name = "pnlKeyLength"
        Me.pnlKeyLength.Size = New System.Drawing.Size(576, 321)
        Me.pnlKeyLength.TabIndex = 10
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.btnInportFixPass)
        Me.Panel2.Controls.Add(Me.btnExportFixPass)
        Me.Panel2.Controls.Add(Me.Label36)
        Me.Panel2.Controls.Add(Me.txtFixFilePassword)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.btnFixPassSelect)
        Me.Panel2.Controls.Add(Me.btnGeneratePassword)
        Me.Panel2.Controls.Add(Me.Label68)
        Me.Panel2.Controls.Add(Me.nudGenerateNum)
        Me.Panel2.Controls.Add(Me.btnSaveFixKeyList)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.dgvFixKeyList)
        Me.Panel2.Controls.Add(Me.btnAddFixPass)
        Me.Panel2.Location = New System.Drawing.Point(201, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(370, 292)
        Me.Panel2.TabIndex = 47
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label57)
        Me.GroupBox3.Controls.Add(Me.Label39)
        Me.GroupBox3.Controls.Add(Me.rdoAesMethod)
        Me.GroupBox3.Controls.Add(Me.rdo3DesMethod)
        Me.GroupBox3.Controls.Add(Me.rdoDesMethod)
        Me.GroupBox3.Controls.Add(Me.rdoPublicKeyMethod)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(336, 40)
        Me.GroupBox3.TabIndex = 32
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "共通鍵(パスワード)暗号方式"
        Me.ttpConfig.SetToolTip(Me.GroupBox3, "共通鍵暗号方式はパスワードを暗号鍵に使用します。")
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(475, 41)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(89, 12)
        Me.Label57.TabIndex = 26
        Me.Label57.Text = "公開鍵暗号方式"
        Me.Label57.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(399, 19)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(161, 12)
        Me.Label39.TabIndex = 25
        Me.Label39.Text = "共通鍵(パスワード)暗号方式"
        Me.Label39.Visible = False
        '
        'rdoAesMethod
        '
        Me.rdoAesMethod.AutoSize = True
        Me.rdoAesMethod.Location = New System.Drawing.Point(9, 15)
        Me.rdoAesMethod.Name = "rdoAesMethod"
        Me.rdoAesMethod.Size = New System.Drawing.Size(113, 16)
        Me.rdoAesMethod.TabIndex = 2
        Me.rdoAesMethod.TabStop = True
        Me.rdoAesMethod.Text = "AES(デフォルト)"
        Me.rdoAesMethod.UseVisualStyleBackColor = True
        '
        'rdo3DesMethod
        '
        Me.rdo3DesMethod.AutoSize = True
        Me.rdo3DesMethod.Location = New System.Drawing.Point(131, 15)
        Me.rdo3DesMethod.Name = "rdo3DesMethod"
        Me.rdo3DesMethod.Size = New System.Drawing.Size(47, 16)
        Me.rdo3DesMethod.TabIndex = 3
        Me.rdo3DesMethod.TabStop = True
        Me.rdo3DesMethod.Text = "3DES"
        Me.rdo3DesMethod.UseVisualStyleBackColor = True
        '
        'rdoDesMethod
        '
        Me.rdoDesMethod.AutoSize = True
        Me.rdoDesMethod.Location = New System.Drawing.Point(188, 15)
        Me.rdoDesMethod.Name = "rdoDesMethod"
        Me.rdoDesMethod.Size = New System.Drawing.Size(41, 16)
        Me.rdoDesMethod.TabIndex = 4
        Me.rdoDesMethod.TabStop = True
        Me.rdoDesMethod.Text = "DES"
        Me.rdoDesMethod.UseVisualStyleBackColor = True
        '
        'rdoPublicKeyMethod
        '
        Me.rdoPublicKeyMethod.AutoSize = True
        Me.rdoPublicKeyMethod.Location = New System.Drawing.Point(520, 13)
        Me.rdoPublicKeyMethod.Name = "rdoPublicKeyMethod"
        Me.rdoPublicKeyMethod.Size = New System.Drawing.Size(41, 16)
        Me.rdoPublicKeyMethod.TabIndex = 1
        Me.rdoPublicKeyMethod.TabStop = True
        Me.rdoPublicKeyMethod.Text = "RSA"
        Me.rdoPublicKeyMethod.UseVisualStyleBackColor = True
        Me.rdoPublicKeyMethod.Visible = False
        '
        'btnInportFixPass
        '
        Me.btnInportFixPass.Image = My.Resources.Resources.pc007FDs
        Me.btnInportFixPass.Location = New System.Drawing.Point(271, 203)
        Me.btnInportFixPass.Name = "btnInportFixPass"
        Me.btnInportFixPass.Size = New System.Drawing.Size(75, 23)
        Me.btnInportFixPass.TabIndex = 47
        Me.btnInportFixPass.Text = "取込"
        Me.btnInportFixPass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnInportFixPass, "クリップボードから、暗号化されたパスワード情報を取込みます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(【発行】で作成した暗号化パスワード情報" &
                ")" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnInportFixPass.UseVisualStyleBackColor = True
        '
        'btnExportFixPass
        '
        Me.btnExportFixPass.Location = New System.Drawing.Point(271, 174)
        Me.btnExportFixPass.Name = "btnExportFixPass"
        Me.btnExportFixPass.Size = New System.Drawing.Size(75, 23)
        Me.btnExportFixPass.TabIndex = 46
        Me.btnExportFixPass.Text = "発行"
        Me.btnExportFixPass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnExportFixPass, "リストで選択したパスワード・コメントを、グループ鍵で暗号処理し" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クリップボードへ発行(テキスト)します。")
        Me.btnExportFixPass.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 55)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(209, 12)
        Me.Label36.TabIndex = 34
        Me.Label36.Text = "・共通鍵暗号方式の、固定パスワード"
        '
        'txtFixFilePassword
        '
        Me.txtFixFilePassword.Location = New System.Drawing.Point(24, 90)
        Me.txtFixFilePassword.MaxLength = 64
        Me.txtFixFilePassword.Name = "txtFixFilePassword"
        Me.txtFixFilePassword.Size = New System.Drawing.Size(240, 19)
        Me.txtFixFilePassword.TabIndex = 12
        Me.ttpConfig.SetToolTip(Me.txtFixFilePassword, "登録しておくと、共通鍵暗号化の都度のパスワード要求を省略します。")
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(20, 73)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(281, 12)
        Me.Label45.TabIndex = 36
        Me.Label45.Text = "最長、半角64文字。長いほうが強度が高まります。"
        '
        'btnFixPassSelect
        '
        Me.btnFixPassSelect.Location = New System.Drawing.Point(271, 145)
        Me.btnFixPassSelect.Name = "btnFixPassSelect"
        Me.btnFixPassSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnFixPassSelect.TabIndex = 16
        Me.btnFixPassSelect.Text = "選択"
        Me.btnFixPassSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnFixPassSelect, "リストで選択したパスワードを使用するように設定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【保存して終了】で選択を確定します。")
        Me.btnFixPassSelect.UseVisualStyleBackColor = True
        '
        'btnGeneratePassword
        '
        Me.btnGeneratePassword.Location = New System.Drawing.Point(24, 116)
        Me.btnGeneratePassword.Name = "btnGeneratePassword"
        Me.btnGeneratePassword.Size = New System.Drawing.Size(185, 23)
        Me.btnGeneratePassword.TabIndex = 14
        Me.btnGeneratePassword.Text = "パスワード生成"
        Me.ttpConfig.SetToolTip(Me.btnGeneratePassword, "ランダム文字列でパスワードを生成します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "保存しないでワンタイムパスワード的なご利用にも。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(暗号化毎" &
                "に、パスワードを要求する設定の場合に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "予めいくつか生成し、暗号化時に任意に使用)")
        Me.btnGeneratePassword.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(270, 235)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(83, 24)
        Me.Label68.TabIndex = 45
        Me.Label68.Text = "行選択後" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELキーで削除"
        '
        'nudGenerateNum
        '
        Me.nudGenerateNum.Location = New System.Drawing.Point(215, 119)
        Me.nudGenerateNum.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.nudGenerateNum.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudGenerateNum.Name = "nudGenerateNum"
        Me.nudGenerateNum.Size = New System.Drawing.Size(49, 19)
        Me.nudGenerateNum.TabIndex = 15
        Me.nudGenerateNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGenerateNum.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'btnSaveFixKeyList
        '
        Me.btnSaveFixKeyList.Image = My.Resources.Resources.pc007FDs
        Me.btnSaveFixKeyList.Location = New System.Drawing.Point(271, 262)
        Me.btnSaveFixKeyList.Name = "btnSaveFixKeyList"
        Me.btnSaveFixKeyList.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveFixKeyList.TabIndex = 17
        Me.btnSaveFixKeyList.Text = "保存"
        Me.btnSaveFixKeyList.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnSaveFixKeyList, "リストを保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【保存して終了】では保存されません。")
        Me.btnSaveFixKeyList.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(270, 126)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(65, 12)
        Me.Label46.TabIndex = 39
        Me.Label46.Text = "文字で生成"
        '
        'dgvFixKeyList
        '
        Me.dgvFixKeyList.AllowUserToAddRows = False
        Me.dgvFixKeyList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFixKeyList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFixKeyList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFixKeyList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvFixKeyList.Location = New System.Drawing.Point(24, 145)
        Me.dgvFixKeyList.Name = "dgvFixKeyList"
        Me.dgvFixKeyList.RowTemplate.Height = 21
        Me.dgvFixKeyList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFixKeyList.Size = New System.Drawing.Size(240, 140)
        Me.dgvFixKeyList.TabIndex = 43
        Me.dgvFixKeyList.TabStop = False
        '
        'btnAddFixPass
        '
        Me.btnAddFixPass.Location = New System.Drawing.Point(271, 88)
        Me.btnAddFixPass.Name = "btnAddFixPass"
        Me.btnAddFixPass.Size = New System.Drawing.Size(75, 23)
        Me.btnAddFixPass.TabIndex = 13
        Me.btnAddFixPass.Text = "リスト追加"
        Me.btnAddFixPass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnAddFixPass, "リストに追加します。")
        Me.btnAddFixPass.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(3, 6)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(77, 12)
        Me.Label58.TabIndex = 41
        Me.Label58.Text = "鍵の強度設定"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblKeyLength)
        Me.Panel1.Controls.Add(Me.trbKeyLength)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.Label56)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Location = New System.Drawing.Point(3, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 292)
        Me.Panel1.TabIndex = 46
        '
        'lblKeyLength
        '
        Me.lblKeyLength.AutoSize = True
        Me.lblKeyLength.Location = New System.Drawing.Point(98, 90)
        Me.lblKeyLength.Name = "lblKeyLength"
        Me.lblKeyLength.Size = New System.Drawing.Size(29, 12)
        Me.lblKeyLength.TabIndex = 28
        Me.lblKeyLength.Text = "2048"
        Me.lblKeyLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trbKeyLength
        '
        Me.trbKeyLength.LargeChange = 256
        Me.trbKeyLength.Location = New System.Drawing.Point(17, 38)
        Me.trbKeyLength.Maximum = 4096
        Me.trbKeyLength.Minimum = 1024
        Me.trbKeyLength.Name = "trbKeyLength"
        Me.trbKeyLength.Size = New System.Drawing.Size(151, 45)
        Me.trbKeyLength.SmallChange = 256
        Me.trbKeyLength.TabIndex = 11
        Me.trbKeyLength.TickFrequency = 512
        Me.trbKeyLength.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trbKeyLength.Value = 2048
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(117, 64)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(41, 12)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "強度高"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(133, 90)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(41, 12)
        Me.Label33.TabIndex = 24
        Me.Label33.Text = "ビット"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 10)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(185, 12)
        Me.Label34.TabIndex = 26
        Me.Label34.Text = "・公開鍵暗号方式の、鍵のサイズ"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(24, 64)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(41, 12)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "強度低"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(15, 90)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(77, 12)
        Me.Label56.TabIndex = 40
        Me.Label56.Text = "現在の鍵長は"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(15, 120)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(149, 72)
        Me.Label38.TabIndex = 31
        Me.Label38.Text = "強度を高めると、比例的に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイル処理時処理時間が" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "増加します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "暗号強度は高いですが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "実用的な" &
            "ファイル処理には" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "共通鍵方式を推奨します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnNowSet
        '
        Me.btnNowSet.Location = New System.Drawing.Point(534, 6)
        Me.btnNowSet.Name = "btnNowSet"
        Me.btnNowSet.Size = New System.Drawing.Size(25, 23)
        Me.btnNowSet.TabIndex = 25
        Me.btnNowSet.TabStop = False
        Me.btnNowSet.Text = "即適用"
        Me.ttpConfig.SetToolTip(Me.btnNowSet, "設定画面を閉じずに鍵生成を行う場合にクリックします。")
        Me.btnNowSet.UseVisualStyleBackColor = True
        Me.btnNowSet.Visible = False
        '
        'tpOperation
        '
        Me.tpOperation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpOperation.Controls.Add(Me.txtTempDirPath)
        Me.tpOperation.Controls.Add(Me.btnTempPathGet)
        Me.tpOperation.Controls.Add(Me.Label76)
        Me.tpOperation.Controls.Add(Me.gbxFileOutput)
        Me.tpOperation.Controls.Add(Me.cbxNotRequestPass)
        Me.tpOperation.Controls.Add(Me.Label24)
        Me.tpOperation.Controls.Add(Me.cbxIsdelSrcFile)
        Me.tpOperation.Controls.Add(Me.Label18)
        Me.tpOperation.Controls.Add(Me.cbxIsUseSendTo)
        Me.tpOperation.Location = New System.Drawing.Point(4, 22)
        Me.tpOperation.Name = "tpOperation"
        Me.tpOperation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOperation.Size = New System.Drawing.Size(594, 337)
        Me.tpOperation.TabIndex = 0
        Me.tpOperation.Text = "基本"
        Me.tpOperation.UseVisualStyleBackColor = True
        '
        'txtTempDirPath
        '
        Me.txtTempDirPath.Location = New System.Drawing.Point(40, 129)
        Me.txtTempDirPath.Name = "txtTempDirPath"
        Me.txtTempDirPath.Size = New System.Drawing.Size(413, 19)
        Me.txtTempDirPath.TabIndex = 4
        '
        'btnTempPathGet
        '
        Me.btnTempPathGet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnTempPathGet.Image = My.Resources.Resources.folder01open_011
        Me.btnTempPathGet.Location = New System.Drawing.Point(462, 127)
        Me.btnTempPathGet.Name = "btnTempPathGet"
        Me.btnTempPathGet.Size = New System.Drawing.Size(121, 23)
        Me.btnTempPathGet.TabIndex = 5
        Me.btnTempPathGet.Text = "選択"
        Me.btnTempPathGet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnTempPathGet, "デフォルトのパス(起動パス\TEMP)の、読み取り属性の変更ができない場合に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変更します。")
        Me.btnTempPathGet.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label76.Location = New System.Drawing.Point(5, 114)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(173, 12)
        Me.Label76.TabIndex = 11
        Me.Label76.Text = "・テンポラリ作業フォルダパス"
        '
        'gbxFileOutput
        '
        Me.gbxFileOutput.Controls.Add(Me.rdoFixOutput)
        Me.gbxFileOutput.Controls.Add(Me.rdoEvlyOutput)
        Me.gbxFileOutput.Controls.Add(Me.rdoSameOutput)
        Me.gbxFileOutput.Controls.Add(Me.Label20)
        Me.gbxFileOutput.Controls.Add(Me.txtEncFilePath)
        Me.gbxFileOutput.Controls.Add(Me.btnEncDecSamePath)
        Me.gbxFileOutput.Controls.Add(Me.Label21)
        Me.gbxFileOutput.Controls.Add(Me.txtDecFilePath)
        Me.gbxFileOutput.Controls.Add(Me.btnDecPathGet)
        Me.gbxFileOutput.Controls.Add(Me.btnEncPathGet)
        Me.gbxFileOutput.Location = New System.Drawing.Point(7, 163)
        Me.gbxFileOutput.Name = "gbxFileOutput"
        Me.gbxFileOutput.Size = New System.Drawing.Size(582, 157)
        Me.gbxFileOutput.TabIndex = 10
        Me.gbxFileOutput.TabStop = False
        Me.gbxFileOutput.Text = "・ファイルの出力先"
        '
        'rdoFixOutput
        '
        Me.rdoFixOutput.AutoSize = True
        Me.rdoFixOutput.Location = New System.Drawing.Point(14, 18)
        Me.rdoFixOutput.Name = "rdoFixOutput"
        Me.rdoFixOutput.Size = New System.Drawing.Size(83, 16)
        Me.rdoFixOutput.TabIndex = 11
        Me.rdoFixOutput.TabStop = True
        Me.rdoFixOutput.Text = "固定(下記)"
        Me.rdoFixOutput.UseVisualStyleBackColor = True
        '
        'rdoEvlyOutput
        '
        Me.rdoEvlyOutput.AutoSize = True
        Me.rdoEvlyOutput.Location = New System.Drawing.Point(264, 18)
        Me.rdoEvlyOutput.Name = "rdoEvlyOutput"
        Me.rdoEvlyOutput.Size = New System.Drawing.Size(71, 16)
        Me.rdoEvlyOutput.TabIndex = 13
        Me.rdoEvlyOutput.TabStop = True
        Me.rdoEvlyOutput.Text = "毎回変更"
        Me.rdoEvlyOutput.UseVisualStyleBackColor = True
        '
        'rdoSameOutput
        '
        Me.rdoSameOutput.AutoSize = True
        Me.rdoSameOutput.Location = New System.Drawing.Point(103, 18)
        Me.rdoSameOutput.Name = "rdoSameOutput"
        Me.rdoSameOutput.Size = New System.Drawing.Size(155, 16)
        Me.rdoSameOutput.TabIndex = 12
        Me.rdoSameOutput.TabStop = True
        Me.rdoSameOutput.Text = "元のファイルと同じ場所"
        Me.rdoSameOutput.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(31, 44)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(233, 12)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "暗号化したファイルの出力先(固定の場合)"
        '
        'txtEncFilePath
        '
        Me.txtEncFilePath.Location = New System.Drawing.Point(33, 59)
        Me.txtEncFilePath.Name = "txtEncFilePath"
        Me.txtEncFilePath.Size = New System.Drawing.Size(413, 19)
        Me.txtEncFilePath.TabIndex = 14
        '
        'btnEncDecSamePath
        '
        Me.btnEncDecSamePath.Location = New System.Drawing.Point(455, 125)
        Me.btnEncDecSamePath.Name = "btnEncDecSamePath"
        Me.btnEncDecSamePath.Size = New System.Drawing.Size(121, 22)
        Me.btnEncDecSamePath.TabIndex = 16
        Me.btnEncDecSamePath.Text = "暗号化と同じにする"
        Me.btnEncDecSamePath.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(31, 81)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(233, 12)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "復号化したファイルの出力先(固定の場合)"
        '
        'txtDecFilePath
        '
        Me.txtDecFilePath.Location = New System.Drawing.Point(33, 97)
        Me.txtDecFilePath.Name = "txtDecFilePath"
        Me.txtDecFilePath.Size = New System.Drawing.Size(413, 19)
        Me.txtDecFilePath.TabIndex = 17
        '
        'btnDecPathGet
        '
        Me.btnDecPathGet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDecPathGet.Image = My.Resources.Resources.folder01open_011
        Me.btnDecPathGet.Location = New System.Drawing.Point(455, 95)
        Me.btnDecPathGet.Name = "btnDecPathGet"
        Me.btnDecPathGet.Size = New System.Drawing.Size(121, 23)
        Me.btnDecPathGet.TabIndex = 18
        Me.btnDecPathGet.Text = "選択"
        Me.btnDecPathGet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDecPathGet.UseVisualStyleBackColor = True
        '
        'btnEncPathGet
        '
        Me.btnEncPathGet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnEncPathGet.Image = My.Resources.Resources.folder01open_011
        Me.btnEncPathGet.Location = New System.Drawing.Point(455, 57)
        Me.btnEncPathGet.Name = "btnEncPathGet"
        Me.btnEncPathGet.Size = New System.Drawing.Size(121, 23)
        Me.btnEncPathGet.TabIndex = 15
        Me.btnEncPathGet.Text = "選択"
        Me.btnEncPathGet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEncPathGet.UseVisualStyleBackColor = True
        '
        'cbxNotRequestPass
        '
        Me.cbxNotRequestPass.AutoSize = True
        Me.cbxNotRequestPass.Location = New System.Drawing.Point(69, 42)
        Me.cbxNotRequestPass.Name = "cbxNotRequestPass"
        Me.cbxNotRequestPass.Size = New System.Drawing.Size(372, 16)
        Me.cbxNotRequestPass.TabIndex = 2
        Me.cbxNotRequestPass.Text = "'使用する'場合に、変換の都度 '起動パスワード' を要求しない"
        Me.ttpConfig.SetToolTip(Me.cbxNotRequestPass, "離席中に復号される可能性があるのでお勧めはしません。")
        Me.cbxNotRequestPass.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(5, 70)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(125, 12)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "・元のファイルの扱い"
        '
        'cbxIsdelSrcFile
        '
        Me.cbxIsdelSrcFile.AutoSize = True
        Me.cbxIsdelSrcFile.Location = New System.Drawing.Point(40, 85)
        Me.cbxIsdelSrcFile.Name = "cbxIsdelSrcFile"
        Me.cbxIsdelSrcFile.Size = New System.Drawing.Size(240, 16)
        Me.cbxIsdelSrcFile.TabIndex = 3
        Me.cbxIsdelSrcFile.Text = "暗号化・復号化前のファイルを削除する"
        Me.cbxIsdelSrcFile.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(5, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(485, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "・右クリック時の[送る]メニューに【暗号化】【復号化】【暗号化P】【復号化P】を追加"
        '
        'cbxIsUseSendTo
        '
        Me.cbxIsUseSendTo.AutoSize = True
        Me.cbxIsUseSendTo.Location = New System.Drawing.Point(40, 20)
        Me.cbxIsUseSendTo.Name = "cbxIsUseSendTo"
        Me.cbxIsUseSendTo.Size = New System.Drawing.Size(72, 16)
        Me.cbxIsUseSendTo.TabIndex = 1
        Me.cbxIsUseSendTo.Text = "使用する"
        Me.cbxIsUseSendTo.UseVisualStyleBackColor = True
        '
        'tpPerform
        '
        Me.tpPerform.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpPerform.Controls.Add(Me.Label69)
        Me.tpPerform.Controls.Add(Me.cbxNotRequestPassCB)
        Me.tpPerform.Controls.Add(Me.Label19)
        Me.tpPerform.Controls.Add(Me.Label42)
        Me.tpPerform.Controls.Add(Me.gbxDirectMode)
        Me.tpPerform.Controls.Add(Me.cbxOnTaskTray)
        Me.tpPerform.Controls.Add(Me.Label43)
        Me.tpPerform.Controls.Add(Me.btnDelStartup)
        Me.tpPerform.Controls.Add(Me.btnRegStartup)
        Me.tpPerform.Location = New System.Drawing.Point(4, 22)
        Me.tpPerform.Name = "tpPerform"
        Me.tpPerform.Size = New System.Drawing.Size(594, 337)
        Me.tpPerform.TabIndex = 4
        Me.tpPerform.Text = "便利"
        Me.tpPerform.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(6, 82)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(65, 12)
        Me.Label69.TabIndex = 49
        Me.Label69.Text = "・常駐設定" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cbxNotRequestPassCB
        '
        Me.cbxNotRequestPassCB.AutoSize = True
        Me.cbxNotRequestPassCB.Enabled = False
        Me.cbxNotRequestPassCB.Location = New System.Drawing.Point(39, 128)
        Me.cbxNotRequestPassCB.Name = "cbxNotRequestPassCB"
        Me.cbxNotRequestPassCB.Size = New System.Drawing.Size(348, 16)
        Me.cbxNotRequestPassCB.TabIndex = 47
        Me.cbxNotRequestPassCB.Text = "'常駐'の場合、変換の都度、'起動パスワード'を要求しない"
        Me.cbxNotRequestPassCB.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(437, 36)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "・スタートアップ登録/削除" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　スタートアップに登録して、パソコ" &
            "ンの起動直後から使える状態にできます。"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(186, 107)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(401, 12)
        Me.Label42.TabIndex = 45
        Me.Label42.Text = "※常駐の場合、タスクトレイでの【アプリ終了】以外では終了しません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'gbxDirectMode
        '
        Me.gbxDirectMode.Controls.Add(Me.Label55)
        Me.gbxDirectMode.Controls.Add(Me.cbxIsCBDirect_FileCopy)
        Me.gbxDirectMode.Controls.Add(Me.rdoModeAutoDec)
        Me.gbxDirectMode.Controls.Add(Me.rdoModeAutoEnc)
        Me.gbxDirectMode.Controls.Add(Me.rdoModeIdle)
        Me.gbxDirectMode.Location = New System.Drawing.Point(19, 230)
        Me.gbxDirectMode.Name = "gbxDirectMode"
        Me.gbxDirectMode.Size = New System.Drawing.Size(568, 89)
        Me.gbxDirectMode.TabIndex = 10
        Me.gbxDirectMode.TabStop = False
        Me.gbxDirectMode.Text = "アプリ起動時のCBダイレクト動作モードのデフォルト設定"
        Me.ttpConfig.SetToolTip(Me.gbxDirectMode, "毎回の起動時の、デフォルトの動作モードを設定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(52, 39)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(503, 24)
        Me.Label55.TabIndex = 49
        Me.Label55.Text = "※入力テキストの随所、ファイル変換後の保存先変更等を連続して暗号化/復号化する場合に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　自動XX化にすると操作が楽です。"
        '
        'cbxIsCBDirect_FileCopy
        '
        Me.cbxIsCBDirect_FileCopy.AutoSize = True
        Me.cbxIsCBDirect_FileCopy.Location = New System.Drawing.Point(20, 69)
        Me.cbxIsCBDirect_FileCopy.Name = "cbxIsCBDirect_FileCopy"
        Me.cbxIsCBDirect_FileCopy.Size = New System.Drawing.Size(252, 16)
        Me.cbxIsCBDirect_FileCopy.TabIndex = 48
        Me.cbxIsCBDirect_FileCopy.Text = "対象がファイルの場合、CBダイレクトする"
        Me.ttpConfig.SetToolTip(Me.cbxIsCBDirect_FileCopy, "しない(デフォルト)場合は、出力先に保存するのみ")
        Me.cbxIsCBDirect_FileCopy.UseVisualStyleBackColor = True
        '
        'rdoModeAutoDec
        '
        Me.rdoModeAutoDec.AutoSize = True
        Me.rdoModeAutoDec.Location = New System.Drawing.Point(222, 19)
        Me.rdoModeAutoDec.Name = "rdoModeAutoDec"
        Me.rdoModeAutoDec.Size = New System.Drawing.Size(107, 16)
        Me.rdoModeAutoDec.TabIndex = 13
        Me.rdoModeAutoDec.TabStop = True
        Me.rdoModeAutoDec.Text = "常に自動復号化"
        Me.ttpConfig.SetToolTip(Me.rdoModeAutoDec, "常に、テキストを暗号文として復号化します。")
        Me.rdoModeAutoDec.UseVisualStyleBackColor = True
        '
        'rdoModeAutoEnc
        '
        Me.rdoModeAutoEnc.AutoSize = True
        Me.rdoModeAutoEnc.Location = New System.Drawing.Point(109, 19)
        Me.rdoModeAutoEnc.Name = "rdoModeAutoEnc"
        Me.rdoModeAutoEnc.Size = New System.Drawing.Size(107, 16)
        Me.rdoModeAutoEnc.TabIndex = 12
        Me.rdoModeAutoEnc.TabStop = True
        Me.rdoModeAutoEnc.Text = "常に自動暗号化"
        Me.ttpConfig.SetToolTip(Me.rdoModeAutoEnc, "常に、テキストを平文として暗号化します。")
        Me.rdoModeAutoEnc.UseVisualStyleBackColor = True
        '
        'rdoModeIdle
        '
        Me.rdoModeIdle.AutoSize = True
        Me.rdoModeIdle.Location = New System.Drawing.Point(20, 19)
        Me.rdoModeIdle.Name = "rdoModeIdle"
        Me.rdoModeIdle.Size = New System.Drawing.Size(83, 16)
        Me.rdoModeIdle.TabIndex = 11
        Me.rdoModeIdle.TabStop = True
        Me.rdoModeIdle.Text = "何もしない"
        Me.ttpConfig.SetToolTip(Me.rdoModeIdle, "暗号化・復号化は自動で行いません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "各サブメニューから、手動で行えます。")
        Me.rdoModeIdle.UseVisualStyleBackColor = True
        '
        'cbxOnTaskTray
        '
        Me.cbxOnTaskTray.AutoSize = True
        Me.cbxOnTaskTray.Enabled = False
        Me.cbxOnTaskTray.Location = New System.Drawing.Point(19, 106)
        Me.cbxOnTaskTray.Name = "cbxOnTaskTray"
        Me.cbxOnTaskTray.Size = New System.Drawing.Size(72, 16)
        Me.cbxOnTaskTray.TabIndex = 3
        Me.cbxOnTaskTray.Text = "常駐する" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cbxOnTaskTray.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(6, 158)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(557, 60)
        Me.Label43.TabIndex = 42
        Me.Label43.Text = "・クリップボードダイレクト(CBダイレクト)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　コピー(Ctrl+Cやマウス選択な" &
            "ど)したテキスト・ファイルを自動で変換してクリップボードの中身を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　置き換えます。(常駐が必要なため、スタートアッ" &
            "プへ登録する方が利便性がよいです)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　通常のコピー＆ペースト動作へは、タスクトレイメニューで随時切替え" &
            "られます。"
        '
        'btnDelStartup
        '
        Me.btnDelStartup.Image = My.Resources.Resources.pict01_05x
        Me.btnDelStartup.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDelStartup.Location = New System.Drawing.Point(188, 45)
        Me.btnDelStartup.Name = "btnDelStartup"
        Me.btnDelStartup.Size = New System.Drawing.Size(172, 23)
        Me.btnDelStartup.TabIndex = 2
        Me.btnDelStartup.Text = "　スタートアップから削除"
        Me.btnDelStartup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDelStartup.UseVisualStyleBackColor = True
        '
        'btnRegStartup
        '
        Me.btnRegStartup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnRegStartup.Image = My.Resources.Resources.pc007FDs1
        Me.btnRegStartup.Location = New System.Drawing.Point(19, 45)
        Me.btnRegStartup.Name = "btnRegStartup"
        Me.btnRegStartup.Size = New System.Drawing.Size(163, 23)
        Me.btnRegStartup.TabIndex = 1
        Me.btnRegStartup.Text = "　スタートアップに登録"
        Me.btnRegStartup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRegStartup.UseVisualStyleBackColor = True
        '
        'tpLO1
        '
        Me.tpLO1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpLO1.Controls.Add(Me.Label40)
        Me.tpLO1.Controls.Add(Me.pnlLO1)
        Me.tpLO1.Location = New System.Drawing.Point(4, 22)
        Me.tpLO1.Name = "tpLO1"
        Me.tpLO1.Size = New System.Drawing.Size(594, 337)
        Me.tpLO1.TabIndex = 3
        Me.tpLO1.Text = "更に便利"
        Me.tpLO1.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Red
        Me.Label40.Location = New System.Drawing.Point(5, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(356, 12)
        Me.Label40.TabIndex = 34
        Me.Label40.Text = "※以下の機能を使用するには、ライセンスキーが必要です。"
        '
        'pnlLO1
        '
        Me.pnlLO1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLO1.Controls.Add(Me.Label67)
        Me.pnlLO1.Controls.Add(Me.Label30)
        Me.pnlLO1.Controls.Add(Me.Label48)
        Me.pnlLO1.Controls.Add(Me.cbxDeCompress)
        Me.pnlLO1.Controls.Add(Me.cbxRandomFileName)
        Me.pnlLO1.Controls.Add(Me.Label47)
        Me.pnlLO1.Controls.Add(Me.cbxCompress)
        Me.pnlLO1.Controls.Add(Me.Label29)
        Me.pnlLO1.Controls.Add(Me.cbxAutoKeySelect)
        Me.pnlLO1.Controls.Add(Me.Label37)
        Me.pnlLO1.Location = New System.Drawing.Point(3, 30)
        Me.pnlLO1.Name = "pnlLO1"
        Me.pnlLO1.Size = New System.Drawing.Size(584, 300)
        Me.pnlLO1.TabIndex = 33
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(82, 220)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(437, 24)
        Me.Label67.TabIndex = 40
        Me.Label67.Text = "※１　チェックを外すと、次タブの「複数ファイル選択時の暗号化」の選択が、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　①のみに制限されます。"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(82, 272)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(245, 12)
        Me.Label30.TabIndex = 39
        Me.Label30.Text = "※３　XXXXは、ランダム文字列が入ります。"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(82, 252)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(491, 12)
        Me.Label48.TabIndex = 38
        Me.Label48.Text = "※２　自動解凍としない場合、外部アーカイバ(OS標準機能・Lhaplus等)で解凍できます。"
        '
        'cbxDeCompress
        '
        Me.cbxDeCompress.AutoSize = True
        Me.cbxDeCompress.Location = New System.Drawing.Point(21, 126)
        Me.cbxDeCompress.Name = "cbxDeCompress"
        Me.cbxDeCompress.Size = New System.Drawing.Size(252, 16)
        Me.cbxDeCompress.TabIndex = 3
        Me.cbxDeCompress.Text = "復号化後に圧縮ファイルを解凍する　※２"
        Me.cbxDeCompress.UseVisualStyleBackColor = True
        '
        'cbxRandomFileName
        '
        Me.cbxRandomFileName.AutoSize = True
        Me.cbxRandomFileName.Location = New System.Drawing.Point(21, 190)
        Me.cbxRandomFileName.Name = "cbxRandomFileName"
        Me.cbxRandomFileName.Size = New System.Drawing.Size(390, 16)
        Me.cbxRandomFileName.TabIndex = 4
        Me.cbxRandomFileName.Text = "ファイル名を定型文字列にする(TFILE_yyyyMMddHHmmss_XXXX)　※３"
        Me.cbxRandomFileName.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 166)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(209, 12)
        Me.Label47.TabIndex = 36
        Me.Label47.Text = "・ファイル名変更(圧縮を利用します)"
        '
        'cbxCompress
        '
        Me.cbxCompress.AutoSize = True
        Me.cbxCompress.Location = New System.Drawing.Point(21, 95)
        Me.cbxCompress.Name = "cbxCompress"
        Me.cbxCompress.Size = New System.Drawing.Size(228, 16)
        Me.cbxCompress.TabIndex = 2
        Me.cbxCompress.Text = "暗号化前にファイルを圧縮する　※１"
        Me.cbxCompress.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(3, 70)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(167, 12)
        Me.Label29.TabIndex = 34
        Me.Label29.Text = "・ファイル圧縮機能(ZIP形式)"
        '
        'cbxAutoKeySelect
        '
        Me.cbxAutoKeySelect.AutoSize = True
        Me.cbxAutoKeySelect.Location = New System.Drawing.Point(21, 30)
        Me.cbxAutoKeySelect.Name = "cbxAutoKeySelect"
        Me.cbxAutoKeySelect.Size = New System.Drawing.Size(396, 16)
        Me.cbxAutoKeySelect.TabIndex = 1
        Me.cbxAutoKeySelect.Text = "設定中のグループ鍵で復号失敗時、自動で他のグループ鍵を選択する"
        Me.cbxAutoKeySelect.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(149, 12)
        Me.Label37.TabIndex = 32
        Me.Label37.Text = "・オートキーセレクト機能"
        '
        'tpLO2
        '
        Me.tpLO2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpLO2.Controls.Add(Me.pnlLO2)
        Me.tpLO2.Controls.Add(Me.Label50)
        Me.tpLO2.Location = New System.Drawing.Point(4, 22)
        Me.tpLO2.Name = "tpLO2"
        Me.tpLO2.Size = New System.Drawing.Size(594, 337)
        Me.tpLO2.TabIndex = 5
        Me.tpLO2.Text = "暗号化対象・単位の拡張"
        Me.tpLO2.UseVisualStyleBackColor = True
        '
        'pnlLO2
        '
        Me.pnlLO2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLO2.Controls.Add(Me.Label51)
        Me.pnlLO2.Controls.Add(Me.Label49)
        Me.pnlLO2.Controls.Add(Me.gbxFolderEncDec)
        Me.pnlLO2.Controls.Add(Me.cbxFolderProc)
        Me.pnlLO2.Location = New System.Drawing.Point(3, 30)
        Me.pnlLO2.Name = "pnlLO2"
        Me.pnlLO2.Size = New System.Drawing.Size(588, 300)
        Me.pnlLO2.TabIndex = 40
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(45, 219)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(485, 60)
        Me.Label51.TabIndex = 39
        Me.Label51.Text = "※１　このオプションを使用しない場合、フォルダを選択(ドラッグ＆ドロップ含)しても" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　そのフォルダ(及びその中のファイ" &
            "ル)は処理しません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　従って、ライセンスキーが無い場合は、ファイルのみが処理対象" &
            "になります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　また、上記②③の選択は、フォルダを処理しないため、同じ結果になります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　(ファイ" &
            "ルをまとめるだけ)"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(5, 6)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(185, 12)
        Me.Label49.TabIndex = 38
        Me.Label49.Text = "・複数ファイルとフォルダの扱い"
        '
        'gbxFolderEncDec
        '
        Me.gbxFolderEncDec.Controls.Add(Me.Label66)
        Me.gbxFolderEncDec.Controls.Add(Me.Label52)
        Me.gbxFolderEncDec.Controls.Add(Me.Label28)
        Me.gbxFolderEncDec.Controls.Add(Me.rdoSelfFolder)
        Me.gbxFolderEncDec.Controls.Add(Me.rdoSelfFile)
        Me.gbxFolderEncDec.Controls.Add(Me.rdoPackFile)
        Me.gbxFolderEncDec.Location = New System.Drawing.Point(17, 32)
        Me.gbxFolderEncDec.Name = "gbxFolderEncDec"
        Me.gbxFolderEncDec.Size = New System.Drawing.Size(563, 152)
        Me.gbxFolderEncDec.TabIndex = 11
        Me.gbxFolderEncDec.TabStop = False
        Me.gbxFolderEncDec.Text = "複数ファイル選択時の暗号化"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(28, 132)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(197, 12)
        Me.Label66.TabIndex = 41
        Me.Label66.Text = "(TPACK_yyyyMMddHHmmss・圧縮利用)"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(28, 46)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(425, 12)
        Me.Label52.TabIndex = 40
        Me.Label52.Text = "(【フォルダも許可する】の場合、フォルダ・サブフォルダ内のファイル全て)"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(28, 89)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(419, 12)
        Me.Label28.TabIndex = 39
        Me.Label28.Text = "(【フォルダも許可する】の場合、TPACK_yyyyMMddHHmmss_フォルダ名・圧縮)"
        '
        'rdoSelfFolder
        '
        Me.rdoSelfFolder.AutoSize = True
        Me.rdoSelfFolder.Enabled = False
        Me.rdoSelfFolder.Location = New System.Drawing.Point(6, 70)
        Me.rdoSelfFolder.Name = "rdoSelfFolder"
        Me.rdoSelfFolder.Size = New System.Drawing.Size(371, 16)
        Me.rdoSelfFolder.TabIndex = 13
        Me.rdoSelfFolder.TabStop = True
        Me.rdoSelfFolder.Text = "②フォルダ単位にファイルをまとめて暗号化(要圧縮オプション)"
        Me.ttpConfig.SetToolTip(Me.rdoSelfFolder, "【フォルダも許可する】がチェックされていない場合は、処理対象になりません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "同階層のファイルのみ処理し" &
                "ます。(ファイル単位と同じ扱い)")
        Me.rdoSelfFolder.UseVisualStyleBackColor = True
        '
        'rdoSelfFile
        '
        Me.rdoSelfFile.AutoSize = True
        Me.rdoSelfFile.Location = New System.Drawing.Point(6, 27)
        Me.rdoSelfFile.Name = "rdoSelfFile"
        Me.rdoSelfFile.Size = New System.Drawing.Size(419, 16)
        Me.rdoSelfFile.TabIndex = 12
        Me.rdoSelfFile.TabStop = True
        Me.rdoSelfFile.Text = "①ファイル単位に暗号化(デフォルト：ファイル名変更オプションに基く)"
        Me.rdoSelfFile.UseVisualStyleBackColor = True
        '
        'rdoPackFile
        '
        Me.rdoPackFile.AutoSize = True
        Me.rdoPackFile.Enabled = False
        Me.rdoPackFile.Location = New System.Drawing.Point(6, 113)
        Me.rdoPackFile.Name = "rdoPackFile"
        Me.rdoPackFile.Size = New System.Drawing.Size(395, 16)
        Me.rdoPackFile.TabIndex = 14
        Me.rdoPackFile.TabStop = True
        Me.rdoPackFile.Text = "③選択したファイル・フォルダをまとめて暗号化(要圧縮オプション)"
        Me.ttpConfig.SetToolTip(Me.rdoPackFile, "選択ファイルを全て圧縮し、一つのファイルとして暗号化します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この場合も、【フォルダも許可する】が" &
                "チェックされていないと" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "同階層のファイルだけをまとめた処理になります。")
        Me.rdoPackFile.UseVisualStyleBackColor = True
        '
        'cbxFolderProc
        '
        Me.cbxFolderProc.AutoSize = True
        Me.cbxFolderProc.Location = New System.Drawing.Point(7, 200)
        Me.cbxFolderProc.Name = "cbxFolderProc"
        Me.cbxFolderProc.Size = New System.Drawing.Size(294, 16)
        Me.cbxFolderProc.TabIndex = 20
        Me.cbxFolderProc.Text = "フォルダも許可する(サブフォルダも含む) 　※１"
        Me.cbxFolderProc.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Red
        Me.Label50.Location = New System.Drawing.Point(5, 5)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(356, 12)
        Me.Label50.TabIndex = 39
        Me.Label50.Text = "※以下の機能を使用するには、ライセンスキーが必要です。"
        '
        'tpLO3
        '
        Me.tpLO3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpLO3.Controls.Add(Me.Label59)
        Me.tpLO3.Controls.Add(Me.pnlMultiProcessB)
        Me.tpLO3.Controls.Add(Me.pnlMultiProcessA)
        Me.tpLO3.Controls.Add(Me.Label11)
        Me.tpLO3.Location = New System.Drawing.Point(4, 22)
        Me.tpLO3.Name = "tpLO3"
        Me.tpLO3.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLO3.Size = New System.Drawing.Size(594, 337)
        Me.tpLO3.TabIndex = 1
        Me.tpLO3.Text = "公開鍵暗号方式の利便性向上"
        Me.tpLO3.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(23, 25)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(401, 12)
        Me.Label59.TabIndex = 11
        Me.Label59.Text = "公開鍵暗号方式でファイルを処理する場合の、並列処理数を選択します。"
        '
        'pnlMultiProcessB
        '
        Me.pnlMultiProcessB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMultiProcessB.Controls.Add(Me.Label17)
        Me.pnlMultiProcessB.Controls.Add(Me.Label16)
        Me.pnlMultiProcessB.Controls.Add(Me.Label15)
        Me.pnlMultiProcessB.Controls.Add(Me.numFileSizeThreashhold)
        Me.pnlMultiProcessB.Controls.Add(Me.Label14)
        Me.pnlMultiProcessB.Location = New System.Drawing.Point(1, 145)
        Me.pnlMultiProcessB.Name = "pnlMultiProcessB"
        Me.pnlMultiProcessB.Size = New System.Drawing.Size(589, 132)
        Me.pnlMultiProcessB.TabIndex = 20
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(108, 95)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(407, 24)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "※参考（復号化)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CPU 2GHz動作：サイ" &
            "ズ１MB(1024KB)程度・鍵長1024bit：無並列　約24秒。"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(22, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(443, 24)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "並列で処理する、対象のファイルサイズを指定します。(256KB～4194304KB(4GB))" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "小さすぎると、オー" &
            "バヘッド分でかえって遅くなるかもしれません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(108, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(317, 12)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "KB(キロバイト)以上なら並列処理(1KB=1024バイトで計算)"
        '
        'numFileSizeThreashhold
        '
        Me.numFileSizeThreashhold.Location = New System.Drawing.Point(24, 65)
        Me.numFileSizeThreashhold.Name = "numFileSizeThreashhold"
        Me.numFileSizeThreashhold.Size = New System.Drawing.Size(78, 19)
        Me.numFileSizeThreashhold.TabIndex = 21
        Me.numFileSizeThreashhold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ttpConfig.SetToolTip(Me.numFileSizeThreashhold, "並列処理対象とするファイルのサイズを設定します。")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(173, 12)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "並列化対象ファイルサイズ閾値"
        '
        'pnlMultiProcessA
        '
        Me.pnlMultiProcessA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMultiProcessA.Controls.Add(Me.Label12)
        Me.pnlMultiProcessA.Controls.Add(Me.lblProcesserNum)
        Me.pnlMultiProcessA.Controls.Add(Me.Label13)
        Me.pnlMultiProcessA.Controls.Add(Me.grpThreadSelect)
        Me.pnlMultiProcessA.Location = New System.Drawing.Point(1, 49)
        Me.pnlMultiProcessA.Name = "pnlMultiProcessA"
        Me.pnlMultiProcessA.Size = New System.Drawing.Size(588, 90)
        Me.pnlMultiProcessA.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(149, 12)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "現在のプロセッサ数(論理)"
        '
        'lblProcesserNum
        '
        Me.lblProcesserNum.AutoSize = True
        Me.lblProcesserNum.Location = New System.Drawing.Point(200, 7)
        Me.lblProcesserNum.Name = "lblProcesserNum"
        Me.lblProcesserNum.Size = New System.Drawing.Size(17, 12)
        Me.lblProcesserNum.TabIndex = 2
        Me.lblProcesserNum.Text = "個"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(372, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(209, 24)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "※自動　は、搭載プロセッサ数または" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　本アプリの最大(4)" &
            "です。"
        '
        'grpThreadSelect
        '
        Me.grpThreadSelect.Controls.Add(Me.rdo4)
        Me.grpThreadSelect.Controls.Add(Me.rdo2)
        Me.grpThreadSelect.Controls.Add(Me.rdo1)
        Me.grpThreadSelect.Controls.Add(Me.rdoAuto)
        Me.grpThreadSelect.Location = New System.Drawing.Point(24, 34)
        Me.grpThreadSelect.Name = "grpThreadSelect"
        Me.grpThreadSelect.Size = New System.Drawing.Size(324, 40)
        Me.grpThreadSelect.TabIndex = 3
        Me.grpThreadSelect.TabStop = False
        Me.grpThreadSelect.Text = "並列数の選択"
        Me.ttpConfig.SetToolTip(Me.grpThreadSelect, "並列処理数を選択します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "プロセッサ数以上は選択できません。")
        '
        'rdo4
        '
        Me.rdo4.AutoSize = True
        Me.rdo4.Location = New System.Drawing.Point(244, 18)
        Me.rdo4.Name = "rdo4"
        Me.rdo4.Size = New System.Drawing.Size(59, 16)
        Me.rdo4.TabIndex = 3
        Me.rdo4.TabStop = True
        Me.rdo4.Text = "４固定"
        Me.rdo4.UseVisualStyleBackColor = True
        '
        'rdo2
        '
        Me.rdo2.AutoSize = True
        Me.rdo2.Location = New System.Drawing.Point(162, 18)
        Me.rdo2.Name = "rdo2"
        Me.rdo2.Size = New System.Drawing.Size(59, 16)
        Me.rdo2.TabIndex = 2
        Me.rdo2.TabStop = True
        Me.rdo2.Text = "２固定"
        Me.rdo2.UseVisualStyleBackColor = True
        '
        'rdo1
        '
        Me.rdo1.AutoSize = True
        Me.rdo1.Location = New System.Drawing.Point(84, 18)
        Me.rdo1.Name = "rdo1"
        Me.rdo1.Size = New System.Drawing.Size(59, 16)
        Me.rdo1.TabIndex = 1
        Me.rdo1.TabStop = True
        Me.rdo1.Text = "１固定"
        Me.rdo1.UseVisualStyleBackColor = True
        '
        'rdoAuto
        '
        Me.rdoAuto.AutoSize = True
        Me.rdoAuto.Location = New System.Drawing.Point(18, 18)
        Me.rdoAuto.Name = "rdoAuto"
        Me.rdoAuto.Size = New System.Drawing.Size(47, 16)
        Me.rdoAuto.TabIndex = 0
        Me.rdoAuto.TabStop = True
        Me.rdoAuto.Text = "自動"
        Me.rdoAuto.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(5, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(356, 12)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "※以下の機能を使用するには、ライセンスキーが必要です。"
        '
        'tpArciver
        '
        Me.tpArciver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpArciver.Controls.Add(Me.pnlArchive)
        Me.tpArciver.Controls.Add(Me.Label75)
        Me.tpArciver.Controls.Add(Me.Label74)
        Me.tpArciver.Location = New System.Drawing.Point(4, 22)
        Me.tpArciver.Name = "tpArciver"
        Me.tpArciver.Size = New System.Drawing.Size(612, 373)
        Me.tpArciver.TabIndex = 6
        Me.tpArciver.Text = "アーカイバ管理"
        Me.tpArciver.UseVisualStyleBackColor = True
        '
        'pnlArchive
        '
        Me.pnlArchive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlArchive.Controls.Add(Me.btnArcPassInport)
        Me.pnlArchive.Controls.Add(Me.btnArcPassExport)
        Me.pnlArchive.Controls.Add(Me.Label70)
        Me.pnlArchive.Controls.Add(Me.dgvArcList)
        Me.pnlArchive.Controls.Add(Me.btnJSUse)
        Me.pnlArchive.Controls.Add(Me.btnArcAdd)
        Me.pnlArchive.Controls.Add(Me.lblSelectArcName)
        Me.pnlArchive.Controls.Add(Me.btnArcSelect)
        Me.pnlArchive.Controls.Add(Me.Label71)
        Me.pnlArchive.Controls.Add(Me.txtArcPassword)
        Me.pnlArchive.Controls.Add(Me.btnAddArcPass)
        Me.pnlArchive.Controls.Add(Me.btnUseArcPass)
        Me.pnlArchive.Controls.Add(Me.dgvArcPassList)
        Me.pnlArchive.Controls.Add(Me.btnMakeArcPAss)
        Me.pnlArchive.Controls.Add(Me.Label73)
        Me.pnlArchive.Controls.Add(Me.Label72)
        Me.pnlArchive.Controls.Add(Me.btnSaveArcPass)
        Me.pnlArchive.Controls.Add(Me.nudArcPassLength)
        Me.pnlArchive.Location = New System.Drawing.Point(7, 89)
        Me.pnlArchive.Name = "pnlArchive"
        Me.pnlArchive.Size = New System.Drawing.Size(598, 277)
        Me.pnlArchive.TabIndex = 59
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(3, 6)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(101, 12)
        Me.Label70.TabIndex = 0
        Me.Label70.Text = "アーカイバリスト"
        '
        'dgvArcList
        '
        Me.dgvArcList.AllowUserToAddRows = False
        Me.dgvArcList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvArcList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArcList.Location = New System.Drawing.Point(5, 81)
        Me.dgvArcList.MultiSelect = False
        Me.dgvArcList.Name = "dgvArcList"
        Me.dgvArcList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvArcList.RowTemplate.Height = 21
        Me.dgvArcList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvArcList.Size = New System.Drawing.Size(240, 140)
        Me.dgvArcList.TabIndex = 0
        Me.dgvArcList.TabStop = False
        '
        'btnJSUse
        '
        Me.btnJSUse.Location = New System.Drawing.Point(152, 26)
        Me.btnJSUse.Name = "btnJSUse"
        Me.btnJSUse.Size = New System.Drawing.Size(93, 23)
        Me.btnJSUse.TabIndex = 57
        Me.btnJSUse.Text = "J#に切替"
        Me.ttpConfig.SetToolTip(Me.btnJSUse, "統合アーカイバの選択を解除し、J#のアーカイブを使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "切替を保存する場合は、【保存して終了】を" &
                "クリック。")
        Me.btnJSUse.UseVisualStyleBackColor = True
        '
        'btnArcAdd
        '
        Me.btnArcAdd.Image = My.Resources.Resources.folder01open_011
        Me.btnArcAdd.Location = New System.Drawing.Point(5, 24)
        Me.btnArcAdd.Name = "btnArcAdd"
        Me.btnArcAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnArcAdd.TabIndex = 2
        Me.btnArcAdd.Text = "DLL追加"
        Me.btnArcAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnArcAdd, "他の統合アーカイバ対応のDLLを追加します。")
        Me.btnArcAdd.UseVisualStyleBackColor = True
        '
        'lblSelectArcName
        '
        Me.lblSelectArcName.Location = New System.Drawing.Point(3, 57)
        Me.lblSelectArcName.Name = "lblSelectArcName"
        Me.lblSelectArcName.Size = New System.Drawing.Size(125, 12)
        Me.lblSelectArcName.TabIndex = 56
        Me.lblSelectArcName.Text = "AAAAAAAAAAAAAAAAAAAA"
        Me.lblSelectArcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ttpConfig.SetToolTip(Me.lblSelectArcName, "この設定を有効にするには、【保存して終了】をクリック")
        '
        'btnArcSelect
        '
        Me.btnArcSelect.Image = My.Resources.Resources.pc007FDs
        Me.btnArcSelect.Location = New System.Drawing.Point(152, 52)
        Me.btnArcSelect.Name = "btnArcSelect"
        Me.btnArcSelect.Size = New System.Drawing.Size(93, 23)
        Me.btnArcSelect.TabIndex = 3
        Me.btnArcSelect.Text = "選択・保存"
        Me.btnArcSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnArcSelect, "リストを更新し、選択行のアーカイバを選択とします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(リストを保存する場合も、この" &
                "ボタン：選択行に注意)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択を保存する場合は、【保存して終了】を" &
                "クリック。")
        Me.btnArcSelect.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(261, 6)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(125, 12)
        Me.Label71.TabIndex = 5
        Me.Label71.Text = "アーカイバパスワード"
        '
        'txtArcPassword
        '
        Me.txtArcPassword.Location = New System.Drawing.Point(263, 26)
        Me.txtArcPassword.MaxLength = 64
        Me.txtArcPassword.Name = "txtArcPassword"
        Me.txtArcPassword.Size = New System.Drawing.Size(240, 19)
        Me.txtArcPassword.TabIndex = 21
        Me.ttpConfig.SetToolTip(Me.txtArcPassword, "登録しておくと、ZIPパスワードの入力が不要になります。")
        '
        'btnAddArcPass
        '
        Me.btnAddArcPass.Location = New System.Drawing.Point(510, 24)
        Me.btnAddArcPass.Name = "btnAddArcPass"
        Me.btnAddArcPass.Size = New System.Drawing.Size(75, 23)
        Me.btnAddArcPass.TabIndex = 22
        Me.btnAddArcPass.Text = "リスト追加"
        Me.btnAddArcPass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnAddArcPass, "リストに追加します。")
        Me.btnAddArcPass.UseVisualStyleBackColor = True
        '
        'btnUseArcPass
        '
        Me.btnUseArcPass.Location = New System.Drawing.Point(510, 81)
        Me.btnUseArcPass.Name = "btnUseArcPass"
        Me.btnUseArcPass.Size = New System.Drawing.Size(75, 23)
        Me.btnUseArcPass.TabIndex = 25
        Me.btnUseArcPass.Text = "選択"
        Me.btnUseArcPass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnUseArcPass, "リストで選択したパスワードをデフォルトで使用するように設定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【保存して終了】で選択を確定します。" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "解除時は、オートパスワードセレクトをおこないます。")
        Me.btnUseArcPass.UseVisualStyleBackColor = True
        '
        'dgvArcPassList
        '
        Me.dgvArcPassList.AllowUserToAddRows = False
        Me.dgvArcPassList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvArcPassList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvArcPassList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArcPassList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvArcPassList.Location = New System.Drawing.Point(263, 81)
        Me.dgvArcPassList.Name = "dgvArcPassList"
        Me.dgvArcPassList.RowTemplate.Height = 21
        Me.dgvArcPassList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvArcPassList.Size = New System.Drawing.Size(240, 140)
        Me.dgvArcPassList.TabIndex = 53
        Me.dgvArcPassList.TabStop = False
        '
        'btnMakeArcPAss
        '
        Me.btnMakeArcPAss.Location = New System.Drawing.Point(263, 52)
        Me.btnMakeArcPAss.Name = "btnMakeArcPAss"
        Me.btnMakeArcPAss.Size = New System.Drawing.Size(185, 23)
        Me.btnMakeArcPAss.TabIndex = 23
        Me.btnMakeArcPAss.Text = "パスワード生成"
        Me.ttpConfig.SetToolTip(Me.btnMakeArcPAss, "ランダム文字列でパスワードを生成します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "保存しないでワンタイムパスワード的なご利用にも。")
        Me.btnMakeArcPAss.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(509, 62)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(65, 12)
        Me.Label73.TabIndex = 52
        Me.Label73.Text = "文字で生成"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(509, 171)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(83, 24)
        Me.Label72.TabIndex = 54
        Me.Label72.Text = "行選択後" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELキーで削除"
        '
        'btnSaveArcPass
        '
        Me.btnSaveArcPass.Image = My.Resources.Resources.pc007FDs
        Me.btnSaveArcPass.Location = New System.Drawing.Point(510, 198)
        Me.btnSaveArcPass.Name = "btnSaveArcPass"
        Me.btnSaveArcPass.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveArcPass.TabIndex = 26
        Me.btnSaveArcPass.Text = "保存"
        Me.btnSaveArcPass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnSaveArcPass, "リストを保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【保存して終了】では保存されません。")
        Me.btnSaveArcPass.UseVisualStyleBackColor = True
        '
        'nudArcPassLength
        '
        Me.nudArcPassLength.Location = New System.Drawing.Point(454, 55)
        Me.nudArcPassLength.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.nudArcPassLength.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudArcPassLength.Name = "nudArcPassLength"
        Me.nudArcPassLength.Size = New System.Drawing.Size(49, 19)
        Me.nudArcPassLength.TabIndex = 24
        Me.nudArcPassLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudArcPassLength.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Red
        Me.Label75.Location = New System.Drawing.Point(5, 5)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(356, 12)
        Me.Label75.TabIndex = 58
        Me.Label75.Text = "※以下の機能を使用するには、ライセンスキーが必要です。"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(3, 26)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(533, 48)
        Me.Label74.TabIndex = 55
        Me.Label74.Text = "・統合アーカイバの選択とパスワード管理をします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　任意のフォルダにインストール/配置し" &
            "ているアーカイバを【DLL追加】でリストに追加します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　(ZIPに対応しているアーカイバのみ使用できます。)"
        '
        'tpLicense
        '
        Me.tpLicense.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpLicense.Controls.Add(Me.Label53)
        Me.tpLicense.Controls.Add(Me.Label54)
        Me.tpLicense.Controls.Add(Me.txtLicense)
        Me.tpLicense.Controls.Add(Me.Label31)
        Me.tpLicense.Controls.Add(Me.Label27)
        Me.tpLicense.Controls.Add(Me.pbxLinkShareRegLink)
        Me.tpLicense.Controls.Add(Me.btnLicenseInstall)
        Me.tpLicense.Location = New System.Drawing.Point(4, 22)
        Me.tpLicense.Name = "tpLicense"
        Me.tpLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLicense.Size = New System.Drawing.Size(612, 373)
        Me.tpLicense.TabIndex = 5
        Me.tpLicense.Text = "ライセンス管理"
        Me.tpLicense.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(86, 69)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(425, 12)
        Me.Label53.TabIndex = 10
        Me.Label53.Text = "空欄にして【インストール】をクリックするとアンインストールになります。"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(43, 109)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(533, 12)
        Me.Label54.TabIndex = 8
        Me.Label54.Text = "ライセンスキーをインストール後にご利用になれる機能についてはマニュアルをご参照ください。"
        '
        'txtLicense
        '
        Me.txtLicense.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLicense.Font = New System.Drawing.Font("SimSun", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicense.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtLicense.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLicense.Location = New System.Drawing.Point(211, 28)
        Me.txtLicense.MaxLength = 15
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(145, 26)
        Me.txtLicense.TabIndex = 1
        Me.txtLicense.Text = "ABCD_efgh_12345"
        Me.txtLicense.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ttpConfig.SetToolTip(Me.txtLicense, "入手したライセンスキーを入力します。")
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(116, 35)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(89, 12)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "ライセンスキー"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 6)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(269, 12)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "取得したライセンスキーをインストールします。"
        '
        'pbxLinkShareRegLink
        '
        Me.pbxLinkShareRegLink.BackgroundImage = My.Resources.Resources.ecalic023s_035
        Me.pbxLinkShareRegLink.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbxLinkShareRegLink.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbxLinkShareRegLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbxLinkShareRegLink.Location = New System.Drawing.Point(88, 32)
        Me.pbxLinkShareRegLink.Name = "pbxLinkShareRegLink"
        Me.pbxLinkShareRegLink.Size = New System.Drawing.Size(22, 22)
        Me.pbxLinkShareRegLink.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxLinkShareRegLink.TabIndex = 9
        Me.pbxLinkShareRegLink.TabStop = False
        Me.ttpConfig.SetToolTip(Me.pbxLinkShareRegLink, "ライセンスキーのお求めは、Vectorのレジサービスをご利用ください。")
        '
        'btnLicenseInstall
        '
        Me.btnLicenseInstall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLicenseInstall.Image = My.Resources.Resources.pc007FDs
        Me.btnLicenseInstall.Location = New System.Drawing.Point(362, 28)
        Me.btnLicenseInstall.Name = "btnLicenseInstall"
        Me.btnLicenseInstall.Size = New System.Drawing.Size(110, 26)
        Me.btnLicenseInstall.TabIndex = 2
        Me.btnLicenseInstall.Text = "インストール"
        Me.btnLicenseInstall.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnLicenseInstall, "ライセンスキーをデータベースへ登録します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インストール後は、全ての機能をご利用いただけま" &
                "す。")
        Me.btnLicenseInstall.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.Control
        Me.OK_Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.OK_Button.Image = My.Resources.Resources.pc007FDs1
        Me.OK_Button.Location = New System.Drawing.Point(415, 407)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 24)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "保存して終了"
        Me.OK_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.OK_Button, "画面内で個別に保存処理を行わない設定を、保存して終了します。")
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'ofdFileSelect
        '
        Me.ofdFileSelect.Title = "取込データベースの選択"
        '
        'btnArcPassInport
        '
        Me.btnArcPassInport.Image = My.Resources.Resources.pc007FDs
        Me.btnArcPassInport.Location = New System.Drawing.Point(511, 140)
        Me.btnArcPassInport.Name = "btnArcPassInport"
        Me.btnArcPassInport.Size = New System.Drawing.Size(75, 23)
        Me.btnArcPassInport.TabIndex = 59
        Me.btnArcPassInport.Text = "取込"
        Me.btnArcPassInport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnArcPassInport, "クリップボードから、暗号化されたパスワード情報を取込みます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(【発行】で作成した暗号化パスワード情報)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnArcPassInport.UseVisualStyleBackColor = True
        '
        'btnArcPassExport
        '
        Me.btnArcPassExport.Location = New System.Drawing.Point(511, 111)
        Me.btnArcPassExport.Name = "btnArcPassExport"
        Me.btnArcPassExport.Size = New System.Drawing.Size(75, 23)
        Me.btnArcPassExport.TabIndex = 58
        Me.btnArcPassExport.Text = "発行"
        Me.btnArcPassExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpConfig.SetToolTip(Me.btnArcPassExport, "リストで選択したパスワード・コメントを、グループ鍵で暗号処理し" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クリップボードへ発行(テキスト)します。")
        Me.btnArcPassExport.UseVisualStyleBackColor = True
        '
        'D_EditConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 433)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.tabConfig)
        Me.Controls.Add(Me.cbxPrvExport)
        Me.Controls.Add(Me.btnCopyToClip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "D_EditConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "環境設定"
        Me.tabKeys.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.pnlPrivate.ResumeLayout(False)
        Me.pnlPrivate.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.pnlGroupKey.ResumeLayout(False)
        Me.pnlGroupKey.PerformLayout()
        Me.tabConfig.ResumeLayout(False)
        Me.tpKey.ResumeLayout(False)
        Me.tpPassword.ResumeLayout(False)
        Me.tpPassword.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpDBMentenance.ResumeLayout(False)
        Me.tpDBMentenance.PerformLayout()
        Me.pnlDBConvert.ResumeLayout(False)
        Me.pnlDBConvert.PerformLayout()
        Me.tpCustom.ResumeLayout(False)
        Me.tabCustom.ResumeLayout(False)
        Me.tpKeyOption.ResumeLayout(False)
        Me.pnlPerform.ResumeLayout(False)
        Me.pnlKeyLength.ResumeLayout(False)
        Me.pnlKeyLength.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudGenerateNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFixKeyList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.trbKeyLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOperation.ResumeLayout(False)
        Me.tpOperation.PerformLayout()
        Me.gbxFileOutput.ResumeLayout(False)
        Me.gbxFileOutput.PerformLayout()
        Me.tpPerform.ResumeLayout(False)
        Me.tpPerform.PerformLayout()
        Me.gbxDirectMode.ResumeLayout(False)
        Me.gbxDirectMode.PerformLayout()
        Me.tpLO1.ResumeLayout(False)
        Me.tpLO1.PerformLayout()
        Me.pnlLO1.ResumeLayout(False)
        Me.pnlLO1.PerformLayout()
        Me.tpLO2.ResumeLayout(False)
        Me.tpLO2.PerformLayout()
        Me.pnlLO2.ResumeLayout(False)
        Me.pnlLO2.PerformLayout()
        Me.gbxFolderEncDec.ResumeLayout(False)
        Me.gbxFolderEncDec.PerformLayout()
        Me.tpLO3.ResumeLayout(False)
        Me.tpLO3.PerformLayout()
        Me.pnlMultiProcessB.ResumeLayout(False)
        Me.pnlMultiProcessB.PerformLayout()
        CType(Me.numFileSizeThreashhold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMultiProcessA.ResumeLayout(False)
        Me.pnlMultiProcessA.PerformLayout()
        Me.grpThreadSelect.ResumeLayout(False)
        Me.grpThreadSelect.PerformLayout()
        Me.tpArciver.ResumeLayout(False)
        Me.tpArciver.PerformLayout()
        Me.pnlArchive.ResumeLayout(False)
        Me.pnlArchive.PerformLayout()
        CType(Me.dgvArcList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvArcPassList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArcPassLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLicense.ResumeLayout(False)
        Me.tpLicense.PerformLayout()
        CType(Me.pbxLinkShareRegLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tabKeys As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnSecret As System.Windows.Forms.Button
    Friend WithEvents lblPublic As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cbxUsePersonal As System.Windows.Forms.CheckBox
    Friend WithEvents pnlPrivate As System.Windows.Forms.Panel
    Friend WithEvents btnMakeSecKey As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnCreat As System.Windows.Forms.Button
    Friend WithEvents rtxLog As System.Windows.Forms.RichTextBox
    Friend WithEvents btnReExport As System.Windows.Forms.Button
    Friend WithEvents ecmbGrpPrivate As GarvaNex.Common.TcUserControl.ExComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxPrvExport As System.Windows.Forms.CheckBox
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnCopyToClip As System.Windows.Forms.Button
    Friend WithEvents fbdFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tabConfig As System.Windows.Forms.TabControl
    Friend WithEvents tpKey As System.Windows.Forms.TabPage
    Friend WithEvents tpPassword As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ecmbLevel As GarvaNex.Common.TcUserControl.ExComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents tpDBMentenance As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents tpCustom As System.Windows.Forms.TabPage
    Friend WithEvents tabCustom As System.Windows.Forms.TabControl
    Friend WithEvents btnInportFixPass As System.Windows.Forms.Button
    Friend WithEvents btnExportFixPass As System.Windows.Forms.Button
    Friend WithEvents tpOperation As System.Windows.Forms.TabPage
    Friend WithEvents txtTempDirPath As System.Windows.Forms.TextBox
    Friend WithEvents btnTempPathGet As System.Windows.Forms.Button
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtEncFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnEncDecSamePath As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtDecFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnDecPathGet As System.Windows.Forms.Button
    Friend WithEvents btnEncPathGet As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cbxIsUseSendTo As System.Windows.Forms.CheckBox
    Friend WithEvents tpLO3 As System.Windows.Forms.TabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents numFileSizeThreashhold As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblProcesserNum As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents grpThreadSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rdo4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents ttpConfig As System.Windows.Forms.ToolTip
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ofdFileSelect As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnArcPassInport As System.Windows.Forms.Button
    Friend WithEvents btnArcPassExport As System.Windows.Forms.Button
End Class
