<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class D_KeyManager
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
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(D_KeyManager))
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tabKeyContrl = New System.Windows.Forms.TabControl()
        Me.tp1 = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSelectedID = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnUseKey = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.dgvList = New System.Windows.Forms.DataGridView()
        Me.PlidDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlcommentDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PlpublickeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TPASSLISTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.D_TEDDB = New TextEncDec.D_TEDDB()
        Me.tp2 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFileDrop = New System.Windows.Forms.Label()
        Me.btnFileSelect = New System.Windows.Forms.Button()
        Me.txtComent = New System.Windows.Forms.TextBox()
        Me.btnFromFile = New System.Windows.Forms.Button()
        Me.txtEncrypted = New System.Windows.Forms.TextBox()
        Me.btnFromText = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ofdInport = New System.Windows.Forms.OpenFileDialog()
        Me.ttpText = New System.Windows.Forms.ToolTip(Me.components)
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.tabKeyContrl.SuspendLayout()
        Me.tp1.SuspendLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPASSLISTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.D_TEDDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(458, 353)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 26)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "閉じる"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'tabKeyContrl
        '
        Me.tabKeyContrl.Controls.Add(Me.tp1)
        Me.tabKeyContrl.Controls.Add(Me.tp2)
        Me.tabKeyContrl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabKeyContrl.Location = New System.Drawing.Point(-1, -2)
        Me.tabKeyContrl.Name = "tabKeyContrl"
        Me.tabKeyContrl.SelectedIndex = 0
        Me.tabKeyContrl.Size = New System.Drawing.Size(526, 349)
        Me.tabKeyContrl.TabIndex = 1
        '
        'tp1
        '
        Me.tp1.Controls.Add(Me.Label5)
        Me.tp1.Controls.Add(Me.lblSelectedID)
        Me.tp1.Controls.Add(Me.Label4)
        Me.tp1.Controls.Add(Me.btnUseKey)
        Me.tp1.Controls.Add(Me.btnDelete)
        Me.tp1.Controls.Add(Me.dgvList)
        Me.tp1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tp1.Location = New System.Drawing.Point(4, 22)
        Me.tp1.Name = "tp1"
        Me.tp1.Padding = New System.Windows.Forms.Padding(3)
        Me.tp1.Size = New System.Drawing.Size(518, 323)
        Me.tp1.TabIndex = 0
        Me.tp1.Text = "適用・削除"
        Me.tp1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(317, 24)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "適用又は削除する鍵をリストから選択してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "その後、【適用】・【削除】ボタンで確定してください。"
        '
        'lblSelectedID
        '
        Me.lblSelectedID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelectedID.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelectedID.Location = New System.Drawing.Point(433, 30)
        Me.lblSelectedID.Name = "lblSelectedID"
        Me.lblSelectedID.Size = New System.Drawing.Size(75, 18)
        Me.lblSelectedID.TabIndex = 5
        Me.lblSelectedID.Text = "999"
        Me.lblSelectedID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(350, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "適用中の鍵ID"
        '
        'btnUseKey
        '
        Me.btnUseKey.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnUseKey.Image = Global.TextEncDec.My.Resources.Resources.ico07_003pin
        Me.btnUseKey.Location = New System.Drawing.Point(352, 297)
        Me.btnUseKey.Name = "btnUseKey"
        Me.btnUseKey.Size = New System.Drawing.Size(75, 23)
        Me.btnUseKey.TabIndex = 3
        Me.btnUseKey.Text = "適用"
        Me.btnUseKey.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUseKey.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDelete.Image = Global.TextEncDec.My.Resources.Resources.pict01_05x
        Me.btnDelete.Location = New System.Drawing.Point(433, 297)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "削除"
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'dgvList
        '
        Me.dgvList.AllowUserToAddRows = False
        Me.dgvList.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PlidDataGridViewTextBoxColumn, Me.PlcommentDataGridViewTextBoxColumn, Me.PlpublickeyDataGridViewTextBoxColumn})
        Me.dgvList.DataSource = Me.TPASSLISTBindingSource
        Me.dgvList.Location = New System.Drawing.Point(9, 51)
        Me.dgvList.Name = "dgvList"
        Me.dgvList.ReadOnly = True
        Me.dgvList.RowHeadersVisible = False
        Me.dgvList.RowHeadersWidth = 4
        Me.dgvList.RowTemplate.Height = 21
        Me.dgvList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvList.Size = New System.Drawing.Size(499, 240)
        Me.dgvList.TabIndex = 2
        Me.dgvList.TabStop = False
        Me.ttpText.SetToolTip(Me.dgvList, "インポート済みの鍵の一覧です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "生成したグループ鍵も含みます。")
        '
        'PlidDataGridViewTextBoxColumn
        '
        Me.PlidDataGridViewTextBoxColumn.DataPropertyName = "pl_id"
        Me.PlidDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.PlidDataGridViewTextBoxColumn.Name = "PlidDataGridViewTextBoxColumn"
        Me.PlidDataGridViewTextBoxColumn.ReadOnly = True
        Me.PlidDataGridViewTextBoxColumn.Width = 50
        '
        'PlcommentDataGridViewTextBoxColumn
        '
        Me.PlcommentDataGridViewTextBoxColumn.DataPropertyName = "pl_comment"
        Me.PlcommentDataGridViewTextBoxColumn.HeaderText = "説　　　明"
        Me.PlcommentDataGridViewTextBoxColumn.Name = "PlcommentDataGridViewTextBoxColumn"
        Me.PlcommentDataGridViewTextBoxColumn.ReadOnly = True
        Me.PlcommentDataGridViewTextBoxColumn.Width = 429
        '
        'PlpublickeyDataGridViewTextBoxColumn
        '
        Me.PlpublickeyDataGridViewTextBoxColumn.DataPropertyName = "pl_public_key"
        Me.PlpublickeyDataGridViewTextBoxColumn.HeaderText = "鍵"
        Me.PlpublickeyDataGridViewTextBoxColumn.Name = "PlpublickeyDataGridViewTextBoxColumn"
        Me.PlpublickeyDataGridViewTextBoxColumn.ReadOnly = True
        Me.PlpublickeyDataGridViewTextBoxColumn.Visible = False
        '
        'TPASSLISTBindingSource
        '
        Me.TPASSLISTBindingSource.DataMember = "T_PASSLIST"
        Me.TPASSLISTBindingSource.DataSource = Me.D_TEDDB
        '
        'D_TEDDB
        '
        Me.D_TEDDB.DataSetName = "D_TEDDB"
        Me.D_TEDDB.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'tp2
        '
        Me.tp2.Controls.Add(Me.Panel1)
        Me.tp2.Controls.Add(Me.Label1)
        Me.tp2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tp2.Location = New System.Drawing.Point(4, 22)
        Me.tp2.Name = "tp2"
        Me.tp2.Padding = New System.Windows.Forms.Padding(3)
        Me.tp2.Size = New System.Drawing.Size(518, 323)
        Me.tp2.TabIndex = 1
        Me.tp2.Text = "インポート"
        Me.tp2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblFileDrop)
        Me.Panel1.Controls.Add(Me.btnFileSelect)
        Me.Panel1.Controls.Add(Me.txtComent)
        Me.Panel1.Controls.Add(Me.btnFromFile)
        Me.Panel1.Controls.Add(Me.txtEncrypted)
        Me.Panel1.Controls.Add(Me.btnFromText)
        Me.Panel1.Controls.Add(Me.txtFileName)
        Me.Panel1.Location = New System.Drawing.Point(4, 117)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(509, 200)
        Me.Panel1.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "公開鍵ファイル"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "鍵の用途説明"
        '
        'lblFileDrop
        '
        Me.lblFileDrop.AllowDrop = True
        Me.lblFileDrop.BackColor = System.Drawing.Color.Teal
        Me.lblFileDrop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileDrop.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFileDrop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFileDrop.Location = New System.Drawing.Point(5, 56)
        Me.lblFileDrop.Name = "lblFileDrop"
        Me.lblFileDrop.Size = New System.Drawing.Size(501, 135)
        Me.lblFileDrop.TabIndex = 9
        Me.lblFileDrop.Text = "ここに公開鍵ファイルをドロップしても" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インポートできます。"
        Me.lblFileDrop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFileSelect
        '
        Me.btnFileSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnFileSelect.Image = Global.TextEncDec.My.Resources.Resources.ecalic023_047s
        Me.btnFileSelect.Location = New System.Drawing.Point(333, 30)
        Me.btnFileSelect.Name = "btnFileSelect"
        Me.btnFileSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnFileSelect.TabIndex = 3
        Me.btnFileSelect.Text = "検索"
        Me.btnFileSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpText.SetToolTip(Me.btnFileSelect, "受け取った鍵ファイルを選択します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイルダイアログが開きます。")
        Me.btnFileSelect.UseVisualStyleBackColor = True
        '
        'txtComent
        '
        Me.txtComent.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtComent.Location = New System.Drawing.Point(98, 7)
        Me.txtComent.MaxLength = 512
        Me.txtComent.Name = "txtComent"
        Me.txtComent.Size = New System.Drawing.Size(408, 19)
        Me.txtComent.TabIndex = 1
        Me.ttpText.SetToolTip(Me.txtComent, "鍵の用途を入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択時に、鍵の判別ができるような" & _
                "内容を入力してください。")
        '
        'btnFromFile
        '
        Me.btnFromFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnFromFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFromFile.Image = Global.TextEncDec.My.Resources.Resources.pc007FDs
        Me.btnFromFile.Location = New System.Drawing.Point(414, 30)
        Me.btnFromFile.Name = "btnFromFile"
        Me.btnFromFile.Size = New System.Drawing.Size(92, 23)
        Me.btnFromFile.TabIndex = 4
        Me.btnFromFile.Text = "インポート"
        Me.btnFromFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ttpText.SetToolTip(Me.btnFromFile, "選択した鍵をインポートします。")
        Me.btnFromFile.UseVisualStyleBackColor = True
        '
        'txtEncrypted
        '
        Me.txtEncrypted.AllowDrop = True
        Me.txtEncrypted.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEncrypted.Location = New System.Drawing.Point(5, 141)
        Me.txtEncrypted.MaxLength = 4000
        Me.txtEncrypted.Multiline = True
        Me.txtEncrypted.Name = "txtEncrypted"
        Me.txtEncrypted.Size = New System.Drawing.Size(34, 25)
        Me.txtEncrypted.TabIndex = 3
        Me.txtEncrypted.TabStop = False
        Me.txtEncrypted.Text = "０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９"
        Me.ttpText.SetToolTip(Me.txtEncrypted, "鍵をメールなどで、文字列として受け取った場合に入力します。")
        Me.txtEncrypted.Visible = False
        '
        'btnFromText
        '
        Me.btnFromText.Location = New System.Drawing.Point(5, 112)
        Me.btnFromText.Name = "btnFromText"
        Me.btnFromText.Size = New System.Drawing.Size(34, 23)
        Me.btnFromText.TabIndex = 5
        Me.btnFromText.TabStop = False
        Me.btnFromText.Text = "テキストでインポート"
        Me.btnFromText.UseVisualStyleBackColor = True
        Me.btnFromText.Visible = False
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(98, 32)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(229, 19)
        Me.txtFileName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(511, 110)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'ofdInport
        '
        Me.ofdInport.FileName = "TEDPublicKey"
        Me.ofdInport.Filter = "鍵ファイル|*.xml"
        '
        'ttpText
        '
        '
        'OK_Button
        '
        Me.OK_Button.BackColor = System.Drawing.SystemColors.Control
        Me.OK_Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.OK_Button.Location = New System.Drawing.Point(385, 353)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 26)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        Me.OK_Button.Visible = False
        '
        'D_KeyManager
        '
        Me.AcceptButton = Me.Cancel_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(528, 380)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.tabKeyContrl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "D_KeyManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "グループ用鍵の管理"
        Me.tabKeyContrl.ResumeLayout(False)
        Me.tp1.ResumeLayout(False)
        Me.tp1.PerformLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TPASSLISTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.D_TEDDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tabKeyContrl As System.Windows.Forms.TabControl
    Friend WithEvents tp1 As System.Windows.Forms.TabPage
    Friend WithEvents tp2 As System.Windows.Forms.TabPage
    Friend WithEvents dgvList As System.Windows.Forms.DataGridView
    Friend WithEvents btnFromText As System.Windows.Forms.Button
    Friend WithEvents txtEncrypted As System.Windows.Forms.TextBox
    Friend WithEvents ofdInport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnFromFile As System.Windows.Forms.Button
    Friend WithEvents lblFileDrop As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnFileSelect As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtComent As System.Windows.Forms.TextBox
    Friend WithEvents ttpText As System.Windows.Forms.ToolTip
    Friend WithEvents TPASSLISTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents D_TEDDB As TextEncDec.D_TEDDB
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnUseKey As System.Windows.Forms.Button
    Friend WithEvents lblSelectedID As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PlidDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlcommentDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlpublickeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
