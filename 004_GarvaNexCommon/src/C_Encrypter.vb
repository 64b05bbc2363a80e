Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' ハッシュアルゴリズム暗号化サンプルコードクラス
''' </summary>
''' <remarks></remarks>
Public Class C_Encrypter
    Implements IF_EncString

    ''' <summary>
    ''' デフォルト暗号化キー
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DEFAULTKEY As String = "YOUR_DEFAULT_HASH_KEY"

    ''' <summary>
    ''' 暗号化モード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EncMode() As Integer Implements IF_EncString.EncMode
    ''' <summary>
    ''' 暗号化キー
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EncKey() As String Implements IF_EncString.EncKey

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        MyBase.new()

        '初期設定によるコンストラクタ
        EncMode = EncModeType.HMACSHA1
        ' With the mode set just above, a new instance hashes with HMAC-SHA1 keyed by DEFAULTKEY
        ' until EncMode or EncKey is changed.
        EncKey = DEFAULTKEY

    End Sub

    ''' <summary>
    ''' 暗号化・暗号化した文字列を返す
    ''' </summary>
    ''' <param name="src">ソース文字列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IF_EncString_EncString(ByVal src As String) As String Implements IF_EncString.EncString

        ' This interface entry point reads the instance's stored EncMode and EncKey, so callers
        ' set those properties before calling it.
        Return BaseEncString(src, EncMode, EncKey)

    End Function

    ''' <summary>
    ''' 暗号化・暗号化した文字列を返す
    ''' </summary>
    ''' <param name="src">ソース文字列</param>
    ''' <param name="mode">暗号化モード</param>
    ''' <param name="key">暗号化キー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EncString(ByVal src As String, ByVal mode As EncModeType, Optional ByVal key As String = DEFAULTKEY) As String Implements IF_EncString.EncString

        ' This overload ignores the EncMode and EncKey properties; the mode and key come only from
        ' the arguments.
        Return BaseEncString(src, mode, key)

    End Function

    ''' <summary>
    ''' 暗号化・暗号化した文字列を返す
    ''' </summary>
    ''' <param name="src">ソース文字列</param>
    ''' <param name="mode">暗号化タイプ</param>
    ''' <param name="key">暗号化キー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function BaseEncString(ByVal src As String, ByVal mode As Integer, ByVal key As String) As String

        ' Produces a one-way digest, not reversible encryption: the same src, mode and key always
        ' give the same text.
        Dim HashStream As Byte() = Nothing
        Dim srcStream() As Byte = System.Text.Encoding.UTF8.GetBytes(src)
        Dim keyStream() As Byte = System.Text.Encoding.UTF8.GetBytes(key)

        '処理
        Select Case mode
            ' Plain MD5 and SHA1 ignore the key; only the HMAC modes mix keyStream into the
            ' digest.
            Case EncModeType.MD5
                Dim md5 As New MD5CryptoServiceProvider
                HashStream = md5.ComputeHash(srcStream)
            Case EncModeType.SHA1
                Dim sha1 As New SHA1CryptoServiceProvider
                HashStream = sha1.ComputeHash(srcStream)
            Case EncModeType.HMACMD5
                Dim hmacmd5 As New HMACMD5(keyStream)
                HashStream = hmacmd5.ComputeHash(srcStream)
            Case EncModeType.HMACSHA1
                Dim hmacsha1 As New HMACSHA1(keyStream)
                HashStream = hmacsha1.ComputeHash(srcStream)
            Case EncModeType.HMACSHA256
                Dim hmacsha256 As New HMACSHA256(keyStream)
                HashStream = hmacsha256.ComputeHash(srcStream)
            Case EncModeType.HMACSHA512
                Dim hmacsha512 As New HMACSHA512(keyStream)
                HashStream = hmacsha512.ComputeHash(srcStream)
            ' Any integer outside the enum, for example an EncMode of 9, falls back to HMAC-SHA1.
            Case Else
                Dim hmacsha1 As New HMACSHA1(keyStream)
                HashStream = hmacsha1.ComputeHash(srcStream)
        End Select

        If HashStream IsNot Nothing Then
            ' BitConverter gives "AB-0C" for bytes 0xAB, 0x0C, which becomes "ab0c"; lengths are
            ' 32 characters for MD5, 40 for SHA1 and HMACSHA1, 64 for HMACSHA256 and 128 for
            ' HMACSHA512.
            Return BitConverter.ToString(HashStream).ToLower().Replace("-", "")
        End If

        Return ""

    End Function

    ''' <summary>
    ''' 暗号化モードの種類
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EncModeType
        MD5
        SHA1
        HMACMD5
        HMACSHA1
        HMACSHA256
        HMACSHA512
    End Enum

End Class
