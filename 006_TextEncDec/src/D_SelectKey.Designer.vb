<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class D_SelectKey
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.lblText = New System.Windows.Forms.Label
        Me.dgvList = New System.Windows.Forms.DataGridView
        Me.PlidDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PlcommentDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PlpublickeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TPASSLISTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.D_TEDDB = New TextEncDec.D_TEDDB
        Me.grpSelect = New System.Windows.Forms.GroupBox
        Me.rdoPersonal = New System.Windows.Forms.RadioButton
        Me.rdoImportKey = New System.Windows.Forms.RadioButton
        Me.rdoCommonKey = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.ttpSelect = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPASSLISTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.D_TEDDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(223, 240)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 90
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Location = New System.Drawing.Point(10, 54)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(130, 12)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "リストから選択してください。"
        '
        'dgvList
        '
        Me.dgvList.AllowUserToAddRows = False
        Me.dgvList.AllowUserToDeleteRows = False
        Me.dgvList.AutoGenerateColumns = False
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PlidDataGridViewTextBoxColumn, Me.PlcommentDataGridViewTextBoxColumn, Me.PlpublickeyDataGridViewTextBoxColumn})
        Me.dgvList.DataSource = Me.TPASSLISTBindingSource
        Me.dgvList.Location = New System.Drawing.Point(6, 69)
        Me.dgvList.MultiSelect = False
        Me.dgvList.Name = "dgvList"
        Me.dgvList.ReadOnly = True
        Me.dgvList.RowHeadersVisible = False
        Me.dgvList.RowTemplate.Height = 21
        Me.dgvList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvList.Size = New System.Drawing.Size(369, 154)
        Me.dgvList.TabIndex = 2
        Me.dgvList.TabStop = False
        '
        'PlidDataGridViewTextBoxColumn
        '
        Me.PlidDataGridViewTextBoxColumn.DataPropertyName = "pl_id"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.PlidDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.PlidDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.PlidDataGridViewTextBoxColumn.Name = "PlidDataGridViewTextBoxColumn"
        Me.PlidDataGridViewTextBoxColumn.ReadOnly = True
        Me.PlidDataGridViewTextBoxColumn.Width = 50
        '
        'PlcommentDataGridViewTextBoxColumn
        '
        Me.PlcommentDataGridViewTextBoxColumn.DataPropertyName = "pl_comment"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.PlcommentDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.PlcommentDataGridViewTextBoxColumn.HeaderText = "説　明"
        Me.PlcommentDataGridViewTextBoxColumn.Name = "PlcommentDataGridViewTextBoxColumn"
        Me.PlcommentDataGridViewTextBoxColumn.ReadOnly = True
        Me.PlcommentDataGridViewTextBoxColumn.Width = 300
        '
        'PlpublickeyDataGridViewTextBoxColumn
        '
        Me.PlpublickeyDataGridViewTextBoxColumn.DataPropertyName = "pl_public_key"
        Me.PlpublickeyDataGridViewTextBoxColumn.HeaderText = "pl_public_key"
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
        'grpSelect
        '
        Me.grpSelect.Controls.Add(Me.rdoPersonal)
        Me.grpSelect.Controls.Add(Me.rdoImportKey)
        Me.grpSelect.Controls.Add(Me.dgvList)
        Me.grpSelect.Controls.Add(Me.rdoCommonKey)
        Me.grpSelect.Controls.Add(Me.lblText)
        Me.grpSelect.Location = New System.Drawing.Point(0, 6)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(381, 231)
        Me.grpSelect.TabIndex = 3
        Me.grpSelect.TabStop = False
        Me.grpSelect.Text = "公開鍵の選択"
        Me.ttpSelect.SetToolTip(Me.grpSelect, "共用鍵　　　　共用の鍵を使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "個人用鍵　　　個人用の鍵を使用します。未作" & _
                "成の場合は表示しません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インポート鍵　インポート又はグループ用の鍵を使用します。未作成の場" & _
                "合は表示しません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "　　　　　　　選択時は、リストから鍵も選択してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　　　　　このカテゴリ" & _
                "の鍵がない場合は、リストも表示しません。")
        '
        'rdoPersonal
        '
        Me.rdoPersonal.AutoSize = True
        Me.rdoPersonal.Location = New System.Drawing.Point(92, 19)
        Me.rdoPersonal.Name = "rdoPersonal"
        Me.rdoPersonal.Size = New System.Drawing.Size(71, 16)
        Me.rdoPersonal.TabIndex = 1
        Me.rdoPersonal.TabStop = True
        Me.rdoPersonal.Text = "個人用鍵"
        Me.rdoPersonal.UseVisualStyleBackColor = True
        '
        'rdoImportKey
        '
        Me.rdoImportKey.AutoSize = True
        Me.rdoImportKey.Location = New System.Drawing.Point(181, 19)
        Me.rdoImportKey.Name = "rdoImportKey"
        Me.rdoImportKey.Size = New System.Drawing.Size(161, 16)
        Me.rdoImportKey.TabIndex = 2
        Me.rdoImportKey.TabStop = True
        Me.rdoImportKey.Text = "インポート鍵(含むグループ用)"
        Me.rdoImportKey.UseVisualStyleBackColor = True
        '
        'rdoCommonKey
        '
        Me.rdoCommonKey.AutoSize = True
        Me.rdoCommonKey.Location = New System.Drawing.Point(12, 19)
        Me.rdoCommonKey.Name = "rdoCommonKey"
        Me.rdoCommonKey.Size = New System.Drawing.Size(59, 16)
        Me.rdoCommonKey.TabIndex = 0
        Me.rdoCommonKey.TabStop = True
        Me.rdoCommonKey.Text = "共用鍵"
        Me.rdoCommonKey.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(130, 247)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "OKで選択を確定"
        '
        'D_SelectKey
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(381, 278)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpSelect)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "D_SelectKey"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "暗号化用　公開鍵の選択"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TPASSLISTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.D_TEDDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents dgvList As System.Windows.Forms.DataGridView
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rdoImportKey As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCommonKey As System.Windows.Forms.RadioButton
    Friend WithEvents TPASSLISTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents D_TEDDB As TextEncDec.D_TEDDB
    Friend WithEvents PlidDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlcommentDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlpublickeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rdoPersonal As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ttpSelect As System.Windows.Forms.ToolTip

End Class
