''' <summary>
''' 文字列に対する論理演算
''' </summary>
''' <remarks></remarks>
Public Class C_StringLogic

    '--------------------------------------------------------------------------------
    '論理OR演算の結果を返す
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 論理演算OR
    ''' </summary>
    ''' <param name="orStrings">演算対象文字列配列</param>
    ''' <param name="keyword">検索キーワード</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsOrString(ByVal orStrings() As String, ByVal keyword As String) As Boolean

        ' Returns True once keyword equals any element; an empty array gives False, and a Nothing
        ' array throws in the loop and becomes False through the Catch; VB string comparison
        ' treats Nothing and "" as equal.
        Try

            Dim IsMatch As Boolean = False

            For Each s As String In orStrings
                If keyword <> s Then
                    IsMatch = False
                Else
                    IsMatch = True
                    Exit For
                End If
            Next

            Return IsMatch
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 論理演算OR
    ''' </summary>
    ''' <param name="orStrings">演算対象文字列配列</param>
    ''' <param name="keywords">検索キーワード配列</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsOrString(ByVal orStrings() As String, ByVal keywords() As String) As Boolean

        ' Compares the arrays position by position, not every pair: {"a","b"} against {"x","b"} is
        ' True because index 1 matches, while {"a","b"} against {"b","a"} is False.
        Try

            '配列長さが合わない場合はFalseを返す
            If orStrings.Length <> keywords.Length Then
                ' Arrays of different lengths give False even if they share a matching element.
                Return False
            End If

            Dim Idx As Integer = 0
            Dim IsMatch As Boolean = False

            For Idx = 0 To orStrings.Length - 1
                If keywords(Idx) <> orStrings(Idx) Then
                    IsMatch = False
                Else
                    IsMatch = True
                    Exit For
                End If
            Next

            Return IsMatch
        Catch ex As Exception
            Return False
        End Try

    End Function

    '--------------------------------------------------------------------------------
    '論理AND演算の結果を返す
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' 論理演算AND
    ''' </summary>
    ''' <param name="andStrings">演算対象文字列配列</param>
    ''' <param name="keyword">検索キーワード</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsAndString(ByVal andStrings() As String, ByVal keyword As String) As Boolean

        Try

            ' Every element must equal keyword; an empty array gives True because the loop never
            ' runs.
            For Each s As String In andStrings
                If keyword <> s Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 論理演算AND
    ''' </summary>
    ''' <param name="andStrings">演算対象文字列配列</param>
    ''' <param name="keywords">検索キーワード</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsAndString(ByVal andStrings() As String, ByVal keywords() As String) As Boolean

        Try

            '配列長さが合わない場合はFalseを返す
            If andStrings.Length <> keywords.Length Then
                Return False
            End If

            Dim Idx As Integer = 0

            ' Returns True only if every position matches, so two empty arrays give True, and a
            ' Nothing array ends in the Catch with False.
            For Idx = 0 To andStrings.Length - 1
                If keywords(Idx) <> andStrings(Idx) Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
