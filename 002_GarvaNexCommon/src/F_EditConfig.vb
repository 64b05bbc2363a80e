''' <summary>
''' Form that edits two connection strings kept in application settings. Loading copies them into
''' text boxes, and saving writes them back, persists them and closes the form.
''' </summary>
Public Class F_EditConfig

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        My.settings.connection = Me.txtDbConnectinfo.Text
        My.Settings.connectionTrouble = Me.txtConTrouble.Text
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub F_EditConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtDbConnectinfo.Text = My.Settings.connection
        Me.txtConTrouble.Text = My.Settings.connectionTrouble
    End Sub
End Class
