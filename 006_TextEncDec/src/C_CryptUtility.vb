''' <summary>
''' 暗号処理の補助クラス
''' </summary>
Public Class C_CryptUtility

    ''' <summary>
    ''' RSA暗号のパディング方式
    ''' </summary>
    Public Enum PADDING_TYPE
        ''' <summary>OAEP (SHA-1)。RSACryptoServiceProvider.Encrypt(data, True)</summary>
        SHA1
        ''' <summary>PKCS#1 v1.5。RSACryptoServiceProvider.Encrypt(data, False)</summary>
        PKCS1
    End Enum

    ''' <summary>
    ''' RSAで一度に暗号化できる最大バイト数を返す
    ''' </summary>
    ''' <param name="keySize">鍵長(ビット)</param>
    ''' <param name="padding">パディング方式</param>
    ''' <returns>ブロックの最大バイト数</returns>
    ''' <remarks>
    ''' With a key of k bytes, OAEP with SHA-1 takes at most k - 2 * 20 - 2 bytes and PKCS#1 v1.5
    ''' at most k - 11. A 2048-bit key gives 214 and 245.
    ''' </remarks>
    Public Shared Function GetRGBLengthOAEPPadding(ByVal keySize As Integer, ByVal padding As PADDING_TYPE) As Integer
        Select Case padding
            Case PADDING_TYPE.PKCS1
                Return keySize \ 8 - 11
            Case Else
                Return keySize \ 8 - 42
        End Select
    End Function

End Class
