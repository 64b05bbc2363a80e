' On load, the dialog shows the version, the company name and a licence label, and its link opens
' a support page.
Option Explicit On
Public Class F_Version

    Private Sub F_Version_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        lblVersion.Text = My.Application.Info.Version.ToString(3)

        lblManufact.Text = "製作・著作　" + My.Application.Info.CompanyName

        Dim _config As New C_config
        ' Any non-empty LICENSEKEY counts as the licensed edition.
        If _config.LICENSEKEY <> "" Then
            'ライセンス版の場合、表示を上書き
            lblLicense.Text = "ライセンス版"
        Else
            'フリー版の場合
            lblLicense.Text = "フリー版"
        End If

    End Sub

    Private Sub lnkSaport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSaport.LinkClicked
        'サポートページ
        Try
            System.Diagnostics.Process.Start("http://support.example/wiki/index.cgi?LaBo%2fTextEncDec")
        Catch ex As Exception
            MessageBox.Show("ブラウザの起動に失敗しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

End Class
