<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class D_GroupKeySelect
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(D_GroupKeySelect))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.ecmbGroupKey = New GarvaNex.Common.TcUserControl.ExComboBox
        Me.cbxIsUsePersonalKey = New System.Windows.Forms.CheckBox
        Me.ttpGKSelect = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(39, 61)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.ttpGKSelect.SetToolTip(Me.OK_Button, "選択鍵で実行する場合はクリック。")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        Me.ttpGKSelect.SetToolTip(Me.Cancel_Button, "実行しない場合はクリック。")
        '
        'ecmbGroupKey
        '
        Me.ecmbGroupKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ecmbGroupKey.ItemList = CType(resources.GetObject("ecmbGroupKey.ItemList"), System.Collections.ArrayList)
        Me.ecmbGroupKey.Location = New System.Drawing.Point(3, 4)
        Me.ecmbGroupKey.Margin = New System.Windows.Forms.Padding(0)
        Me.ecmbGroupKey.Name = "ecmbGroupKey"
        Me.ecmbGroupKey.SelectedIndex = -1
        Me.ecmbGroupKey.SelectedItem = Nothing
        Me.ecmbGroupKey.SelectedValue = Nothing
        Me.ecmbGroupKey.Size = New System.Drawing.Size(182, 19)
        Me.ecmbGroupKey.TabIndex = 1
        Me.ttpGKSelect.SetToolTip(Me.ecmbGroupKey, "グループ鍵で復号する場合は、選択。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(オートキーセレクト対応)")
        '
        'cbxIsUsePersonalKey
        '
        Me.cbxIsUsePersonalKey.AutoSize = True
        Me.cbxIsUsePersonalKey.Location = New System.Drawing.Point(5, 34)
        Me.cbxIsUsePersonalKey.Name = "cbxIsUsePersonalKey"
        Me.cbxIsUsePersonalKey.Size = New System.Drawing.Size(185, 16)
        Me.cbxIsUsePersonalKey.TabIndex = 2
        Me.cbxIsUsePersonalKey.Text = "個人鍵を使う　(取込時のみ表示)"
        Me.ttpGKSelect.SetToolTip(Me.cbxIsUsePersonalKey, "個人鍵で復号する場合は、チェック。")
        Me.cbxIsUsePersonalKey.UseVisualStyleBackColor = True
        '
        'D_GroupKeySelect
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(189, 91)
        Me.Controls.Add(Me.cbxIsUsePersonalKey)
        Me.Controls.Add(Me.ecmbGroupKey)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "D_GroupKeySelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "鍵の選択"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ecmbGroupKey As GarvaNex.Common.TcUserControl.ExComboBox
    Friend WithEvents cbxIsUsePersonalKey As System.Windows.Forms.CheckBox
    Friend WithEvents ttpGKSelect As System.Windows.Forms.ToolTip

End Class
