''' <summary>
''' パスワード入力
''' </summary>
''' <remarks>C_Security.GetPasswordKey が表示する。OK の場合のみ PASSWORD を参照する。</remarks>
Public Class D_RequestPassword

    ''' <summary>対象ファイル名(表示のみ)</summary>
    Public Property FILENAME() As String
        Get
            ' The file name is shown in the label only; nothing reads it back to pick or open a
            ' file.
            Return lblFileName.Text
        End Get
        Set(ByVal value As String)
            lblFileName.Text = value
        End Set
    End Property

    ''' <summary>入力されたパスワード</summary>
    Public ReadOnly Property PASSWORD() As String
        Get
            ' Read straight from the text box, so it still holds whatever was typed after the
            ' dialog closes.
            Return txtPassword.Text
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' ShowDialog then returns Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
