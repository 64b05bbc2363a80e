<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_EncZipViewer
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_EncZipViewer))
        Me.lvFilesInZip = New System.Windows.Forms.ListView()
        Me.txtSelectFile = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvDiskSystem = New System.Windows.Forms.TreeView()
        Me.iltIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnGroup = New System.Windows.Forms.Button()
        Me.cmbCommon = New System.Windows.Forms.ComboBox()
        Me.btnCommon = New System.Windows.Forms.Button()
        Me.btnPublic = New System.Windows.Forms.Button()
        Me.btnPersonal = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ecmbListCash = New GarvaNex.Common.TcUserControl.ExComboBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.msViewMenu = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmListMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmUnzip = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssListView1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmLVAplSend = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstxtDefaultApl = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstxtIndicateApl = New System.Windows.Forms.ToolStripTextBox()
        Me.tssMenu1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExplore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFileEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOptionIsFixedPass = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmOptionAplReg = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelpOperationGuid = New System.Windows.Forms.ToolStripMenuItem()
        Me.sstStatusbar = New System.Windows.Forms.StatusStrip()
        Me.tslText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmsTreeView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmTreeViewExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.fbdOutput = New System.Windows.Forms.FolderBrowserDialog()
        Me.ttpEZView = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.msViewMenu.SuspendLayout()
        Me.cmsListView.SuspendLayout()
        Me.sstStatusbar.SuspendLayout()
        Me.cmsTreeView.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvFilesInZip
        '
        Me.lvFilesInZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFilesInZip.Location = New System.Drawing.Point(0, 0)
        Me.lvFilesInZip.Name = "lvFilesInZip"
        Me.lvFilesInZip.Size = New System.Drawing.Size(538, 335)
        Me.lvFilesInZip.TabIndex = 2
        Me.ttpEZView.SetToolTip(Me.lvFilesInZip, "暗号化ファイル・圧縮ファイル(.ZIP)を表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "各ファイルが複数のファイルを保管してる場合は、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "中身一覧を表示します。")
        Me.lvFilesInZip.UseCompatibleStateImageBehavior = False
        '
        'txtSelectFile
        '
        Me.txtSelectFile.Location = New System.Drawing.Point(0, 269)
        Me.txtSelectFile.Name = "txtSelectFile"
        Me.txtSelectFile.Size = New System.Drawing.Size(566, 19)
        Me.txtSelectFile.TabIndex = 3
        Me.txtSelectFile.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 59)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvDiskSystem)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvFilesInZip)
        Me.SplitContainer1.Size = New System.Drawing.Size(718, 339)
        Me.SplitContainer1.SplitterDistance = 175
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 4
        Me.SplitContainer1.TabStop = False
        '
        'tvDiskSystem
        '
        Me.tvDiskSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDiskSystem.Location = New System.Drawing.Point(0, 0)
        Me.tvDiskSystem.Name = "tvDiskSystem"
        Me.tvDiskSystem.ShowPlusMinus = False
        Me.tvDiskSystem.ShowRootLines = False
        Me.tvDiskSystem.Size = New System.Drawing.Size(171, 335)
        Me.tvDiskSystem.TabIndex = 0
        Me.ttpEZView.SetToolTip(Me.tvDiskSystem, "ドライブ・フォルダの一覧です。")
        '
        'iltIcons
        '
        Me.iltIcons.ImageStream = CType(resources.GetObject("iltIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iltIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.iltIcons.Images.SetKeyName(0, "HDD080.gif")
        Me.iltIcons.Images.SetKeyName(1, "CD101.gif")
        Me.iltIcons.Images.SetKeyName(2, "folder01close-001.gif")
        Me.iltIcons.Images.SetKeyName(3, "folder01open-011.gif")
        Me.iltIcons.Images.SetKeyName(4, "pc-flashclose.m-16silver.gif")
        Me.iltIcons.Images.SetKeyName(5, "pc-flashopen.m-16silver.a.gif")
        Me.iltIcons.Images.SetKeyName(6, "ecalic023_037.gif")
        Me.iltIcons.Images.SetKeyName(7, "ecalic023_046.gif")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Controls.Add(Me.msViewMenu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(724, 423)
        Me.Panel1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(724, 30)
        Me.Panel2.TabIndex = 9
        Me.ttpEZView.SetToolTip(Me.Panel2, "鍵を切替えます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ボタンを押すと各方式に切替わります。")
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnGroup)
        Me.Panel4.Controls.Add(Me.cmbCommon)
        Me.Panel4.Controls.Add(Me.btnCommon)
        Me.Panel4.Controls.Add(Me.btnPublic)
        Me.Panel4.Controls.Add(Me.btnPersonal)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(335, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(389, 30)
        Me.Panel4.TabIndex = 6
        '
        'btnGroup
        '
        Me.btnGroup.FlatAppearance.BorderSize = 0
        Me.btnGroup.Location = New System.Drawing.Point(133, 4)
        Me.btnGroup.Name = "btnGroup"
        Me.btnGroup.Size = New System.Drawing.Size(65, 23)
        Me.btnGroup.TabIndex = 63
        Me.btnGroup.Text = "グループ"
        Me.ttpEZView.SetToolTip(Me.btnGroup, "グループ鍵に切替えます。")
        Me.btnGroup.UseVisualStyleBackColor = True
        '
        'cmbCommon
        '
        Me.cmbCommon.FormattingEnabled = True
        Me.cmbCommon.Items.AddRange(New Object() {"環境設定値", "AES", "3DES", "DES"})
        Me.cmbCommon.Location = New System.Drawing.Point(265, 6)
        Me.cmbCommon.Name = "cmbCommon"
        Me.cmbCommon.Size = New System.Drawing.Size(121, 20)
        Me.cmbCommon.TabIndex = 65
        Me.ttpEZView.SetToolTip(Me.cmbCommon, "共通鍵方式を選択します。(自動切換えはありません)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "デフォルトは、環境設定で選択した方式です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'btnCommon
        '
        Me.btnCommon.FlatAppearance.BorderSize = 0
        Me.btnCommon.Location = New System.Drawing.Point(198, 4)
        Me.btnCommon.Name = "btnCommon"
        Me.btnCommon.Size = New System.Drawing.Size(65, 23)
        Me.btnCommon.TabIndex = 64
        Me.btnCommon.Text = "共通"
        Me.ttpEZView.SetToolTip(Me.btnCommon, "共通鍵に切替えます。")
        Me.btnCommon.UseVisualStyleBackColor = True
        '
        'btnPublic
        '
        Me.btnPublic.FlatAppearance.BorderSize = 0
        Me.btnPublic.Location = New System.Drawing.Point(3, 4)
        Me.btnPublic.Name = "btnPublic"
        Me.btnPublic.Size = New System.Drawing.Size(65, 23)
        Me.btnPublic.TabIndex = 61
        Me.btnPublic.Text = "共用"
        Me.ttpEZView.SetToolTip(Me.btnPublic, "共用鍵に切替えます。")
        Me.btnPublic.UseVisualStyleBackColor = True
        '
        'btnPersonal
        '
        Me.btnPersonal.FlatAppearance.BorderSize = 0
        Me.btnPersonal.Location = New System.Drawing.Point(68, 4)
        Me.btnPersonal.Name = "btnPersonal"
        Me.btnPersonal.Size = New System.Drawing.Size(65, 23)
        Me.btnPersonal.TabIndex = 62
        Me.btnPersonal.Text = "個人"
        Me.ttpEZView.SetToolTip(Me.btnPersonal, "個人鍵に切替えます。")
        Me.btnPersonal.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ecmbListCash)
        Me.Panel3.Controls.Add(Me.btnNext)
        Me.Panel3.Controls.Add(Me.btnPrev)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(329, 30)
        Me.Panel3.TabIndex = 5
        '
        'ecmbListCash
        '
        Me.ecmbListCash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ecmbListCash.ItemList = CType(resources.GetObject("ecmbListCash.ItemList"), System.Collections.ArrayList)
        Me.ecmbListCash.Location = New System.Drawing.Point(51, 5)
        Me.ecmbListCash.Margin = New System.Windows.Forms.Padding(0)
        Me.ecmbListCash.Name = "ecmbListCash"
        Me.ecmbListCash.SelectedIndex = -1
        Me.ecmbListCash.SelectedItem = Nothing
        Me.ecmbListCash.SelectedValue = Nothing
        Me.ecmbListCash.Size = New System.Drawing.Size(268, 19)
        Me.ecmbListCash.TabIndex = 53
        Me.ttpEZView.SetToolTip(Me.ecmbListCash, "右ペインのリストに表示した履歴です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "再表示の動作が軽減します。")
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.Window
        Me.btnNext.Image = My.Resources.Resources.arrow20_045right
        Me.btnNext.Location = New System.Drawing.Point(26, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(24, 24)
        Me.btnNext.TabIndex = 52
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpEZView.SetToolTip(Me.btnNext, "一つ後の履歴を表示します。")
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.SystemColors.Window
        Me.btnPrev.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrev.Image = My.Resources.Resources.arrow20_065left
        Me.btnPrev.Location = New System.Drawing.Point(2, 3)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(24, 24)
        Me.btnPrev.TabIndex = 51
        Me.btnPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpEZView.SetToolTip(Me.btnPrev, "一つ前の履歴を表示します。")
        Me.btnPrev.UseVisualStyleBackColor = False
        '
        'msViewMenu
        '
        Me.msViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmOption, Me.tsmHelp})
        Me.msViewMenu.Location = New System.Drawing.Point(0, 0)
        Me.msViewMenu.Name = "msViewMenu"
        Me.msViewMenu.Size = New System.Drawing.Size(724, 26)
        Me.msViewMenu.TabIndex = 8
        Me.msViewMenu.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmListMenu, Me.tssMenu1, Me.tsmExplore, Me.ToolStripSeparator4, Me.tsmFileEnd})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmFile.Text = "ファイル(&F)"
        '
        'tsmListMenu
        '
        Me.tsmListMenu.DropDown = Me.cmsListView
        Me.tsmListMenu.Image = My.Resources.Resources.ecalic023_030
        Me.tsmListMenu.Name = "tsmListMenu"
        Me.tsmListMenu.Size = New System.Drawing.Size(268, 22)
        Me.tsmListMenu.Text = "リストメニュー"
        '
        'cmsListView
        '
        Me.cmsListView.BackColor = System.Drawing.SystemColors.Window
        Me.cmsListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmUnzip, Me.tsmView, Me.tssListView1, Me.tsmLVAplSend, Me.ToolStripSeparator2, Me.tstxtDefaultApl, Me.ToolStripMenuItem4, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripSeparator1, Me.tstxtIndicateApl})
        Me.cmsListView.Name = "cmsListView"
        Me.cmsListView.OwnerItem = Me.tsmListMenu
        Me.cmsListView.Size = New System.Drawing.Size(197, 223)
        Me.cmsListView.Text = "起動アプリ選択メニュー"
        '
        'tsmUnzip
        '
        Me.tsmUnzip.BackColor = System.Drawing.SystemColors.Window
        Me.tsmUnzip.Image = My.Resources.Resources.folder01open_011
        Me.tsmUnzip.Name = "tsmUnzip"
        Me.tsmUnzip.Size = New System.Drawing.Size(196, 22)
        Me.tsmUnzip.Text = "出力先フォルダへ取出"
        '
        'tsmView
        '
        Me.tsmView.Image = CType(resources.GetObject("tsmView.Image"), System.Drawing.Image)
        Me.tsmView.Name = "tsmView"
        Me.tsmView.Size = New System.Drawing.Size(196, 22)
        Me.tsmView.Text = "復号"
        Me.tsmView.ToolTipText = "復号します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "単独ファイルであれば、既定アプリで開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "圧" & _
            "縮ファイルかつ、複数ファイルであれば、リストを表示します。"
        '
        'tssListView1
        '
        Me.tssListView1.Name = "tssListView1"
        Me.tssListView1.Size = New System.Drawing.Size(193, 6)
        '
        'tsmLVAplSend
        '
        Me.tsmLVAplSend.BackColor = System.Drawing.SystemColors.Window
        Me.tsmLVAplSend.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tsmLVAplSend.Image = My.Resources.Resources.ecalic023dd_0621
        Me.tsmLVAplSend.Name = "tsmLVAplSend"
        Me.tsmLVAplSend.Size = New System.Drawing.Size(196, 22)
        Me.tsmLVAplSend.Text = "関連付アプリで起動"
        Me.tsmLVAplSend.ToolTipText = "拡張子に関連付きしているアプリケーションで起動します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'tstxtDefaultApl
        '
        Me.tstxtDefaultApl.BackColor = System.Drawing.SystemColors.Window
        Me.tstxtDefaultApl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tstxtDefaultApl.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tstxtDefaultApl.Name = "tstxtDefaultApl"
        Me.tstxtDefaultApl.ReadOnly = True
        Me.tstxtDefaultApl.Size = New System.Drawing.Size(100, 18)
        Me.tstxtDefaultApl.Text = "標準アプリ"
        Me.tstxtDefaultApl.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tstxtDefaultApl.ToolTipText = "Windows標準のアプリケーションで起動します。"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.BackColor = System.Drawing.SystemColors.Window
        Me.ToolStripMenuItem4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem4.Tag = "iexplore.exe"
        Me.ToolStripMenuItem4.Text = "IE"
        Me.ToolStripMenuItem4.ToolTipText = "ブラウザ"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.Window
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem1.Tag = "notepad.exe"
        Me.ToolStripMenuItem1.Text = "メモ帳"
        Me.ToolStripMenuItem1.ToolTipText = "テキストエディタ"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackColor = System.Drawing.SystemColors.Window
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem2.Tag = "wmplayer.exe"
        Me.ToolStripMenuItem2.Text = "メディアプレイヤー"
        Me.ToolStripMenuItem2.ToolTipText = "動画・音声再生"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.BackColor = System.Drawing.SystemColors.Window
        Me.ToolStripMenuItem3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem3.Tag = "mspaint.exe"
        Me.ToolStripMenuItem3.Text = "ペイント"
        Me.ToolStripMenuItem3.ToolTipText = "静止画編集"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(193, 6)
        '
        'tstxtIndicateApl
        '
        Me.tstxtIndicateApl.BackColor = System.Drawing.SystemColors.Window
        Me.tstxtIndicateApl.Name = "tstxtIndicateApl"
        Me.tstxtIndicateApl.ReadOnly = True
        Me.tstxtIndicateApl.Size = New System.Drawing.Size(100, 25)
        Me.tstxtIndicateApl.Text = "指定アプリ"
        Me.tstxtIndicateApl.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tstxtIndicateApl.ToolTipText = "ユーザ指定のアプリケーションで起動します。"
        '
        'tssMenu1
        '
        Me.tssMenu1.Name = "tssMenu1"
        Me.tssMenu1.Size = New System.Drawing.Size(265, 6)
        '
        'tsmExplore
        '
        Me.tsmExplore.Image = My.Resources.Resources.folder01open_011
        Me.tsmExplore.Name = "tsmExplore"
        Me.tsmExplore.Size = New System.Drawing.Size(268, 22)
        Me.tsmExplore.Text = "選択ツリーをエクスプローラで開く"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(265, 6)
        '
        'tsmFileEnd
        '
        Me.tsmFileEnd.Name = "tsmFileEnd"
        Me.tsmFileEnd.Size = New System.Drawing.Size(268, 22)
        Me.tsmFileEnd.Text = "終了(&X)"
        Me.tsmFileEnd.ToolTipText = "ビューワを閉じます。"
        '
        'tsmOption
        '
        Me.tsmOption.CheckOnClick = True
        Me.tsmOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmOptionIsFixedPass, Me.ToolStripSeparator3, Me.tsmOptionAplReg})
        Me.tsmOption.Name = "tsmOption"
        Me.tsmOption.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmOption.Size = New System.Drawing.Size(99, 22)
        Me.tsmOption.Text = "オプション(&O)"
        '
        'tsmOptionIsFixedPass
        '
        Me.tsmOptionIsFixedPass.CheckOnClick = True
        Me.tsmOptionIsFixedPass.Name = "tsmOptionIsFixedPass"
        Me.tsmOptionIsFixedPass.Size = New System.Drawing.Size(304, 22)
        Me.tsmOptionIsFixedPass.Text = "共通鍵の場合、固定パスワードを使用する"
        Me.tsmOptionIsFixedPass.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(301, 6)
        '
        'tsmOptionAplReg
        '
        Me.tsmOptionAplReg.Image = My.Resources.Resources.ecalic023_023
        Me.tsmOptionAplReg.Name = "tsmOptionAplReg"
        Me.tsmOptionAplReg.Size = New System.Drawing.Size(304, 22)
        Me.tsmOptionAplReg.Text = "起動指定アプリ登録(&R)"
        Me.tsmOptionAplReg.ToolTipText = "右クリックメニューに表示する起動アプリケーションの、登録画面を開きます。"
        '
        'tsmHelp
        '
        Me.tsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmHelpOperationGuid})
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.tsmHelp.Size = New System.Drawing.Size(75, 22)
        Me.tsmHelp.Text = "ヘルプ(&H)"
        '
        'tsmHelpOperationGuid
        '
        Me.tsmHelpOperationGuid.Image = My.Resources.Resources.ecalic023_036
        Me.tsmHelpOperationGuid.Name = "tsmHelpOperationGuid"
        Me.tsmHelpOperationGuid.Size = New System.Drawing.Size(143, 22)
        Me.tsmHelpOperationGuid.Text = "操作説明(&G)"
        '
        'sstStatusbar
        '
        Me.sstStatusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslText})
        Me.sstStatusbar.Location = New System.Drawing.Point(0, 401)
        Me.sstStatusbar.Name = "sstStatusbar"
        Me.sstStatusbar.Size = New System.Drawing.Size(724, 22)
        Me.sstStatusbar.TabIndex = 7
        Me.sstStatusbar.Text = "StatusStrip1"
        '
        'tslText
        '
        Me.tslText.Name = "tslText"
        Me.tslText.Size = New System.Drawing.Size(0, 17)
        '
        'cmsTreeView
        '
        Me.cmsTreeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTreeViewExplorer})
        Me.cmsTreeView.Name = "cmsTreeView"
        Me.cmsTreeView.Size = New System.Drawing.Size(197, 26)
        '
        'tsmTreeViewExplorer
        '
        Me.tsmTreeViewExplorer.Image = My.Resources.Resources.folder01open_011
        Me.tsmTreeViewExplorer.Name = "tsmTreeViewExplorer"
        Me.tsmTreeViewExplorer.Size = New System.Drawing.Size(196, 22)
        Me.tsmTreeViewExplorer.Text = "エクスプローラで開く"
        '
        'F_EncZipViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 423)
        Me.Controls.Add(Me.sstStatusbar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtSelectFile)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msViewMenu
        Me.Name = "F_EncZipViewer"
        Me.Text = "圧縮暗号化ファイルビューワ"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.msViewMenu.ResumeLayout(False)
        Me.msViewMenu.PerformLayout()
        Me.cmsListView.ResumeLayout(False)
        Me.cmsListView.PerformLayout()
        Me.sstStatusbar.ResumeLayout(False)
        Me.sstStatusbar.PerformLayout()
        Me.cmsTreeView.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvFilesInZip As System.Windows.Forms.ListView
    Friend WithEvents txtSelectFile As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvDiskSystem As System.Windows.Forms.TreeView
    Friend WithEvents iltIcons As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents msViewMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFileEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelpOperationGuid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOptionIsFixedPass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sstStatusbar As System.Windows.Forms.StatusStrip
    Friend WithEvents tslText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmsListView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmLVAplSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmOptionAplReg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstxtDefaultApl As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstxtIndicateApl As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmListMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExplore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssMenu1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsTreeView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmTreeViewExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUnzip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssListView1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fbdOutput As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCommon As System.Windows.Forms.Button
    Friend WithEvents btnGroup As System.Windows.Forms.Button
    Friend WithEvents btnPersonal As System.Windows.Forms.Button
    Friend WithEvents btnPublic As System.Windows.Forms.Button
    Friend WithEvents cmbCommon As System.Windows.Forms.ComboBox
    Friend WithEvents ttpEZView As System.Windows.Forms.ToolTip
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ecmbListCash As GarvaNex.Common.TcUserControl.ExComboBox
    Friend WithEvents tsmView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
End Class
