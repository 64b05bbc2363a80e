Imports System.IO
Imports GarvaNex.Common

Public Class C_Security
    ''' <summary>
    ''' Provides ED_FIXEDPASSWORD, which is used when prompting is not required every time.
    ''' </summary>
    Dim _config As New C_config

    ''' <summary>
    ''' セキュア文字列生成
    ''' </summary>
    Public Shared Function GenaratePassword() As String
        Dim dtNow() As String = Now.ToString("yyyy-MM-dd-HH-mm-ss").Split("-")
        Return ""
    End Function

    ''' <summary>
    ''' 暗号化開始時毎回パスワード入力の場合、_config.EDPASSWORD 無視
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPasswordKey(ByVal isEvryTime As Boolean, ByVal fileName As String, ByVal owner As Form) As String
        ''オーナーがヌルだったら空文字リターン
        If owner Is Nothing Then
            ' With no owner, no dialog is shown and an empty string, not Nothing, is returned.
            Return ""
        End If
        ''パスワード入力画面クラスインスタンス
        Dim dlg As New D_RequestPassword
        ''ファイル存在確認でパス分割して入力値に設定
        If File.Exists(fileName) Then
            ' An existing path is shown by file name only; otherwise the argument is shown as
            ' given.
            dlg.FILENAME = Path.GetFileName(fileName)
        Else
            dlg.FILENAME = fileName
        End If
        ''中央に表示
        dlg.StartPosition = FormStartPosition.CenterScreen

        ' Every-time mode always prompts. Otherwise a non-empty configured fixed password is
        ' returned without prompting, and the dialog appears only when none is set. In both
        ' prompting paths, Nothing means the dialog did not end with OK.
        If isEvryTime Then
            ''毎回入力の場合
            dlg.ShowDialog(owner)
            If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
                ''OKが押下された場合のみパスぇ得取得
                Return dlg.PASSWORD
            Else
                Return Nothing
            End If
        Else
            If _config.ED_FIXEDPASSWORD <> "" Then
                ''設定ファイルにパスワードが設定されていればそれを返す
                Return _config.ED_FIXEDPASSWORD
            Else
                ''固定パスワード未設定の場合
                dlg.ShowDialog(owner)
                If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
                    ''OKが押下された場合のみパスぇ得取得
                    Return dlg.PASSWORD
                Else
                    Return Nothing
                End If
            End If
        End If
    End Function
End Class
