Public Class DL_Readme

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        ' Declining forces the readme to show again at the next start.
        Me.cbxIsNextRead.Checked = True

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub DL_Readme_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including Esc, so the checkbox state is always stored.
        My.Settings.IsShowReadme = Me.cbxIsNextRead.Checked
    End Sub

    Private Sub DL_Readme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fixes the dialog at its loaded size.
        MyBase.MaximumSize = MyBase.Size
    End Sub
End Class
