''' <summary>
''' 圧縮暗号化ファイルビューワの操作説明
''' </summary>
''' <remarks>F_EncZipViewer のヘルプメニューから、モードレスで表示する。</remarks>
Public Class F_EncZipViewHelp

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closes only this modeless help window, not the viewer behind it.
        Me.Close()
    End Sub

End Class
