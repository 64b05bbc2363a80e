''' <summary>
''' Shows a fixed disclaimer in a dialog and records the answer: OK returns DialogResult.OK, Cancel
''' returns DialogResult.Cancel, and the checkbox, filled from My.Settings.IsShowReadme on load, is
''' written back to that setting whenever the form closes.
''' </summary>
Public Class DL_Readme

    ''' <summary>免責事項</summary>
    Private Const DISCLAIMER As String = _
        "【免責事項】" & vbCrLf & vbCrLf & _
        "本ソフトウェア(TextEncDec)は、現状のままで提供されます。" & vbCrLf & _
        "本ソフトウェアの使用、または使用できなかったことにより生じたいかなる損害" & vbCrLf & _
        "(データの消失、暗号化したファイル・テキストを復号できなくなったこと等を含む)" & vbCrLf & _
        "についても、作者は一切の責任を負いません。" & vbCrLf & vbCrLf & _
        "・パスワードや鍵を失った場合、暗号化したデータは復号できません。" & vbCrLf & _
        "　パスワード・鍵は大切に保管してください。" & vbCrLf & _
        "・重要なデータは、暗号化する前にバックアップを取ってください。" & vbCrLf & vbCrLf & _
        "以上に同意して使用する場合は【はい】を、同意しない場合は【いいえ】を押してください。" & vbCrLf & _
        "【いいえ】の場合、本ソフトウェアは終了します。"

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        ' Declining forces the checkbox on, so FormClosing stores True in IsShowReadme whatever
        ' the user ticked.
        Me.cbxIsNextRead.Checked = True

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub DL_Readme_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path, including the title-bar close button.
        My.Settings.IsShowReadme = Me.cbxIsNextRead.Checked
    End Sub

    Private Sub DL_Readme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Caps the maximum at the size on opening, so the dialog cannot be enlarged.
        MyBase.MaximumSize = MyBase.Size
        Me.txtReadme.Text = DISCLAIMER
        Me.cbxIsNextRead.Checked = My.Settings.IsShowReadme
    End Sub
End Class
