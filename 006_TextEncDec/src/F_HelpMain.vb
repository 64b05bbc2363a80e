''' <summary>ヘルプ</summary>
Public Class F_HelpMain

    ''' <summary>はじめに</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each click builds a new form, so repeated clicks open separate windows.
        Dim frm As F_FirstImpression = New F_FirstImpression
        ' Passing Me makes this help form the owner, and the call returns at once without waiting.
        frm.Show(Me)
    End Sub

    ''' <summary>個人鍵の使い方</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Same owned, modeless pattern as above.
        Dim frm As F_PersonalSetting = New F_PersonalSetting
        frm.Show(Me)
    End Sub

    ''' <summary>基本的な使い方</summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Again a new owned window per click.
        Dim frm As F_BasicEncDec = New F_BasicEncDec
        frm.Show(Me)
    End Sub
End Class
