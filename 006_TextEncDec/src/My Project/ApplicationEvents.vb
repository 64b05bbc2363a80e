Namespace My

    ' 次のイベントは MyApplication に対して利用できます:
    ' Startup: アプリケーションが開始されたとき、スタートアップ フォームが作成される前に発生します。
    Partial Friend Class MyApplication

        ''' <summary>起動時処理</summary>
        ''' <remarks>
        ''' Runs before F_Main is created (F_Main reads the database as it loads). When the database
        ''' file is missing, D_DataBaseCreate installs it; while IsShowReadme, DL_Readme shows the
        ''' disclaimer. Cancel on either ends the program.
        ''' </remarks>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            'データベースの設置
            If Not System.IO.File.Exists(M_common.NOWDBFILE) Then
                Dim dlgDB As D_DataBaseCreate = New D_DataBaseCreate
                dlgDB.StartPosition = FormStartPosition.CenterScreen
                If dlgDB.ShowDialog() <> DialogResult.OK Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            '免責事項(Readme)
            If My.Settings.IsShowReadme Then
                Dim dlgReadme As DL_Readme = New DL_Readme
                dlgReadme.StartPosition = FormStartPosition.CenterScreen
                Dim ret As DialogResult = dlgReadme.ShowDialog()
                ' A cancelled start never reaches Shutdown, where the settings are saved.
                My.Settings.Save()
                If ret <> DialogResult.OK Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End Sub

    End Class

End Namespace
