<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExComboBox
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.uconComboBox = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'uconComboBox
        '
        Me.uconComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uconComboBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uconComboBox.FormattingEnabled = True
        Me.uconComboBox.Location = New System.Drawing.Point(0, 0)
        Me.uconComboBox.Margin = New System.Windows.Forms.Padding(0)
        Me.uconComboBox.Name = "uconComboBox"
        Me.uconComboBox.Size = New System.Drawing.Size(138, 20)
        Me.uconComboBox.TabIndex = 0
        '
        'ExComboBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uconComboBox)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ExComboBox"
        Me.Size = New System.Drawing.Size(138, 19)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uconComboBox As System.Windows.Forms.ComboBox

End Class
