''' <summary>
''' 公開鍵クラス
''' </summary>
''' <remarks></remarks>
Public Class C_PublicXml

    ''' <summary>
    ''' 公開キー
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RSAKeyValue
        ''' <summary>
        ''' モジュラス係数
        ''' </summary>
        ''' <remarks></remarks>
        Public Modulus As String
        ''' <summary>
        ''' 指数部
        ''' </summary>
        ''' <remarks></remarks>
        Public Exponent As String
    End Class

End Class
