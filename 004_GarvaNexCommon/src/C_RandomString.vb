''' <summary>
''' パスワード作成
''' </summary>
''' <remarks></remarks>
Public Class C_RandomString

    ''' <summary>
    ''' パスワードを作成する
    ''' </summary>
    ''' <param name="intKeyLen">生成するパスワードの長さ</param>
    ''' <param name="mode">文字を選択する</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function Create(ByVal intKeyLen As Integer, Optional ByVal mode As C_RandomString.CHARSET = CHARSET.NUMABC) As String

        ' Builds the result by rejection: each pass draws one character and keeps it only if it is
        ' in the chosen set, so the loop ends only when intKeyLen characters have been accepted;
        ' zero or negative intKeyLen returns "".
        Dim ret As String = ""              '戻り値（ランダム文字列）
        Dim strChars As String              '一文字づつ格納する変数
        Dim sb As New System.Text.StringBuilder

        sb.Length = 0
        While sb.Length < intKeyLen

            ' Chr turns the drawn number plus 47 into a character; a draw of 18 gives code 65,
            ' "A", and a draw of 1 gives "0", while codes between the digit and letter ranges,
            ' such as ":" or "@", are always dropped.
            strChars = Chr(C_RandomGenerater.GetNum(75) + 47)

            Select Case mode
                'パスワードに数値のみを利用するとき
                Case CHARSET.NUM_ONLY
                    Select Case strChars
                        Case "0" To "9"
                            sb.Append(strChars)
                    End Select

                    'パスワードに英字のみを利用するとき
                Case CHARSET.ABC_ONLY
                    Select Case strChars
                        Case "A" To "Z", "a" To "z"
                            sb.Append(strChars)
                    End Select

                    ' パスワードに数値および英字を利用するとき
                Case Else
                    ' NUMABC, and any mode value not matched above, accepts digits and both letter
                    ' cases.
                    Select Case strChars
                        Case "0" To "9", "A" To "Z", "a" To "z"
                            sb.Append(strChars)
                    End Select
            End Select

        End While
        ret = sb.ToString()

        Return ret

    End Function

    ''' <summary>
    ''' 文字種指定列挙体
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CHARSET
        ''' <summary>
        ''' 大小半角英字のみ
        ''' </summary>
        ''' <remarks></remarks>
        ABC_ONLY
        ''' <summary>
        ''' 数値のみ
        ''' </summary>
        ''' <remarks></remarks>
        NUM_ONLY
        ''' <summary>
        ''' 数値＋大小半角英字
        ''' </summary>
        ''' <remarks></remarks>
        NUMABC
    End Enum

End Class
