''' <summary>
''' 秘密鍵クラス
''' </summary>
''' <remarks></remarks>
Public Class C_PrivateXml

    ''' <summary>
    '''  秘密キー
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

        ''' <summary>
        ''' 素数部
        ''' </summary>
        ''' <remarks></remarks>
        Public P As String
        ''' <summary>
        ''' 素数部
        ''' </summary>
        ''' <remarks></remarks>
        Public Q As String

        ''' <summary>
        ''' mod p
        ''' </summary>
        Public DP As String
        ''' <summary>
        ''' mod q
        ''' </summary>
        Public DQ As String

        ''' <summary>
        ''' ?mod pk
        ''' </summary>
        Public InverseQ As String

        ''' <summary>
        ''' 秘密指数
        ''' </summary>
        ''' <remarks></remarks>
        Public D As String
    End Class

End Class
