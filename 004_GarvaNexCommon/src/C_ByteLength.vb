' Measures how many bytes a string takes in a chosen Japanese-capable encoding, either returning
' the count or testing it against a limit. Both functions map the CHAR_CODE value to an Encoding
' by name and then call GetByteCount. JIS and unrecognized codes get no encoding, so the check
' returns False and the length function returns -1. Shift_JIS is the default.
Imports System.Text

Public Class C_ByteLength

    Enum CHAR_CODE
        JIS = 0
        SJIS = 1
        UTF8 = 2
        ISO2022 = 3
        EUCJP = 4
    End Enum

    ''' <summary>
    ''' バイト長チェック
    ''' </summary>
    Public Shared Function CheckByteLength(ByVal inStr As String, ByVal byteCount As Integer, Optional ByVal code As CHAR_CODE = CHAR_CODE.SJIS) As Boolean
        'ISO-2022-JPはJISと同じモノらしい
        Dim encode As Encoding = Nothing

        Select Case code
            ' Exit Function leaves the Boolean result at its default of False, so JIS fails the
            ' check whatever the string's length.
            Case CHAR_CODE.JIS : Exit Function
            Case CHAR_CODE.ISO2022 : encode = Encoding.GetEncoding("iso-2022-jp")
            Case CHAR_CODE.SJIS : encode = Encoding.GetEncoding("Shift_JIS")
            Case CHAR_CODE.EUCJP : encode = Encoding.GetEncoding("EUC-JP")
            Case CHAR_CODE.UTF8 : encode = Encoding.GetEncoding("UTF-8")
            Case Else : Exit Function
        End Select

        If Not encode Is Nothing Then
            ' The limit is inclusive: in Shift_JIS, "あい" counts 4 bytes, so it passes a limit of 4
            ' and fails a limit of 3.
            If encode.GetByteCount(inStr) <= byteCount Then Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' バイト長スルー
    ''' </summary>
    Public Shared Function GetByteLength(ByVal inStr As String, Optional ByVal code As CHAR_CODE = CHAR_CODE.SJIS) As Integer
        'ISO-2022-JPはJISと同じモノらしい
        Dim encode As Encoding = Nothing

        Select Case code
            ' -1 marks an unsupported code, so callers must test for it before using the result as
            ' a length.
            Case CHAR_CODE.JIS : Return -1
            Case CHAR_CODE.ISO2022 : encode = Encoding.GetEncoding("iso-2022-jp")
            Case CHAR_CODE.SJIS : encode = Encoding.GetEncoding("Shift_JIS")
            Case CHAR_CODE.EUCJP : encode = Encoding.GetEncoding("EUC-JP")
            Case CHAR_CODE.UTF8 : encode = Encoding.GetEncoding(Encoding.UTF8.WebName)
            Case Else : Return -1
        End Select

        If Not encode Is Nothing Then
            Return encode.GetByteCount(inStr)
        End If

        Return -1
    End Function


End Class
