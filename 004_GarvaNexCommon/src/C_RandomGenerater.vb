' Produces a die-style number from 1 to NumSides using one cryptographic random byte.
Imports System.Security.Cryptography
Imports System.Text

Public Class C_RandomGenerater

    ''' <summary>
    ''' 乱数生成、１から渡された値
    ''' </summary>
    ''' <param name="NumSides">振る数値</param>
    Public Shared Function GetNum(ByVal NumSides As Integer) As Integer
        'RNGCryptoServiceProviderオブジェクトを作成
        Dim rng As New RNGCryptoServiceProvider()
        '1バイト格納する配列を作成し、バイト値を取得
        Dim randByte As Byte() = New Byte(0) {}
        rng.GetBytes(randByte)
        'Byte型の値をInt32に変換
        Dim roll As Integer = Convert.ToInt32(randByte(0))
        '1からNumSidesまでの乱数を取得
        Return roll Mod NumSides + 1
    End Function

End Class
