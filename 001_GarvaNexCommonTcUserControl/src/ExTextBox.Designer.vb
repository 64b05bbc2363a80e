<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExTextBox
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
        Me.uconTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'uconTextBox
        '
        Me.uconTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uconTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uconTextBox.Location = New System.Drawing.Point(0, 0)
        Me.uconTextBox.Name = "uconTextBox"
        Me.uconTextBox.Size = New System.Drawing.Size(150, 19)
        Me.uconTextBox.TabIndex = 0
        '
        'ExTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.uconTextBox)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "ExTextBox"
        Me.Size = New System.Drawing.Size(150, 19)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uconTextBox As System.Windows.Forms.TextBox

End Class
