''' <summary>
''' 共通定義モジュール
''' </summary>
''' <remarks>
''' The database file and its connection string, and the program's own fixed passwords. The
''' passwords are part of the data format: text, keys and files written with them are read back
''' with the same values, so they must never change.
''' </remarks>
Module M_common

    ''' <summary>現行バージョンのDBファイル名</summary>
    Private Const DBFILENAME As String = "TEDDB_0005.sdf"

    ''' <summary>
    ''' 固定パスワード・解凍パスワードの保存用暗号キー
    ''' </summary>
    ''' <remarks>C_FixPassList / C_ArcPassList store their passwords encrypted with this.</remarks>
    Public Const DEF_PASS As String = "jGIgmp+nsXI1HIT1ijZnK88ym5ou4G0a"

    ''' <summary>
    ''' RSA暗号文・暗号ファイルの外側に掛けるAES暗号キー
    ''' </summary>
    Public Const DEF_PASS_RSA As String = "7b2FskO5Uj7AXkvufGaeajfgka3jSZpF"

    ''' <summary>
    ''' 鍵ファイル・鍵レコード用の暗号キー
    ''' </summary>
    ''' <remarks>Group key rows add the licence key to it (SECRET_PASSWORD &amp; LICENSEKEY).</remarks>
    Public Const SECRET_PASSWORD As String = "SKMU0nD4NgSkX+sz9oH/YhNdV0OhcrK4"

    ''' <summary>
    ''' 現在のDBファイルのフルパス
    ''' </summary>
    ''' <remarks>TEDDB_0005.sdf in the folder of My.Settings.DataBasePath.</remarks>
    Public ReadOnly Property NOWDBFILE() As String
        Get
            Return System.IO.Path.Combine(If(My.Settings.DataBasePath, "").Trim, DBFILENAME)
        End Get
    End Property

    ''' <summary>
    ''' 現在のDBへの接続文字列
    ''' </summary>
    ''' <remarks>
    ''' NOWDBFILE appears in it exactly once and as it is, so CONNECTION_STRING.Replace(NOWDBFILE,
    ''' otherPath) gives the connection string of another database file.
    ''' </remarks>
    Public ReadOnly Property CONNECTION_STRING() As String
        Get
            Return "Data Source=" & NOWDBFILE & ";Persist Security Info=False;"
        End Get
    End Property

End Module
