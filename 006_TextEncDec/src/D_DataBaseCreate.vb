' Lets the user choose a folder, installs a template database file there or keeps one already
' present, and saves that folder as the database path setting. The OK handler chooses between
' reusing and copying, records which one happened in IsNew, and closes with OK only after it
' succeeds. Any failure shows an error and leaves the dialog open. On load the path box is filled
' from the saved setting, and the browse button replaces its text.
Imports System.IO

Public Class D_DataBaseCreate

    ''' <summary>
    ''' True when the template was copied in and False when an existing file was kept; callers read
    ''' it through IsNew after the dialog closes.
    ''' </summary>
    Private _IsNew As Boolean

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return _IsNew
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            Dim strOrgDBName As String
            Dim strCopyDBName As String

            ' The template is found beside the program, whatever the working directory. If it is
            ' missing, File.Copy throws and the catch block keeps the dialog open.
            strOrgDBName = Path.Combine(Application.StartupPath, "DATA\TEDDB_0005.sdf")
            strCopyDBName = Path.Combine(txtDatabasePath.Text.Trim, "TEDDB_0005.sdf")


            ' Set before the existence check, so every route except answering Yes reports a new
            ' database.
            _IsNew = True
            If File.Exists(strCopyDBName) Then
                If MessageBox.Show("選択したフォルダにはDBファイルがあります。" _
                    & vbCrLf & "既存のファイルを使用しますか？" & vbCrLf _
                    & "「いいえ」の場合、新しいファイルで上書きします。", "処理確認", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    _IsNew = False
                    My.Settings.DataBasePath = txtDatabasePath.Text.Trim
                    My.Settings.Save()
                    DialogResult = Windows.Forms.DialogResult.OK
                    ' Jumps past the copy straight to NormalEnd, which sets OK and closes.
                    GoTo NormalEnd
                End If

            End If

            Cursor = Cursors.WaitCursor

            ' The overwrite flag is True, so answering No replaces the existing file.
            File.Copy(strOrgDBName, strCopyDBName, True)

            ' A copy that returns without the file in place stops here, and the setting is left
            ' unchanged.
            If Not File.Exists(strCopyDBName) Then
                Cursor = Cursors.Default
                MessageBox.Show("DB設置失敗。", "障害発生",
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            Cursor = Cursors.Default
            My.Settings.DataBasePath = txtDatabasePath.Text.Trim
            My.Settings.Save()

            Dim fmMSG As New F_AutoCloseMessage

            fmMSG.lblMessage.Text = "DB設置完了。"
            fmMSG.StartPosition = FormStartPosition.CenterParent
            fmMSG.ShowDialog(Me)


        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "障害発生",
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Leaving here skips NormalEnd, so the dialog stays open for another attempt.
            Exit Sub
        End Try
NormalEnd:
        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub D_DataBaseCreate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtDatabasePath.Text = My.Settings.DataBasePath
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        fbdDataBase.Description = "データベース設置先の選択"
        ' The folder browser opens at the folder already typed, if that folder exists.
        fbdDataBase.SelectedPath = txtDatabasePath.Text.Trim
        fbdDataBase.ShowNewFolderButton = True
        If fbdDataBase.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        txtDatabasePath.Text = fbdDataBase.SelectedPath.Trim
    End Sub


End Class
