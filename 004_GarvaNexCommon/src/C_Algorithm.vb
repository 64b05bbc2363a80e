''' <summary>
''' Matches arrays of boxed values against arrays of condition values, either as an OR (some pair
''' satisfies its comparison) or as an AND (every pair satisfies it). Both public entry points walk
''' the arrays index by index and pick a typed private comparer from the runtime type of the checked
''' element; the condition element at the same index must have exactly that type, or the whole
''' result is False. Each comparer receives the checked value as base and the condition value as
''' obj, so BIG means base &gt; obj. A per-index operator array may be passed, and when it is
''' omitted every pair is tested for equality. No fields are kept between calls, and any exception
''' raised while matching is returned as False rather than thrown.
''' </summary>
Public Class C_Algorithm
    ''' <summary>
    ''' Operator applied as "base op obj", where base is the checked element and obj the condition
    ''' element. The underlying values run 0 to 5 in declaration order; any other integer cast to
    ''' this type reaches Case Else in every comparer and yields False.
    ''' </summary>
    Public Enum CONDITIONAL_EX As Integer
        EQUAL = 0
        NOT_EQUAL
        SMALL_EQUAL
        BIG_EQUAL
        ''' <summary>
        ''' The brackets are only identifier escaping, so callers write CONDITIONAL_EX.SMALL and
        ''' CONDITIONAL_EX.BIG; these two are the strict less-than and greater-than operators.
        ''' </summary>
        [SMALL]
        [BIG]
    End Enum

    '''<summary>
    '''或条件オブジェクトマッチング
    '''</summary>
    '''<param name="orJoken">マッチング条件オブジェクト配列</param>
    ''' <param name="orCheckObject">マッチングオブジェクト配列</param>
    ''' <param name="cond">条件（"=,!=,<=,>=,<,>"）</param>
    ''' <returns>完全マッチング="true",ずれマッチング="false"</returns>
    Public Shared Function IsOrObject(ByVal orJoken() As Object, ByVal orCheckObject() As Object, Optional ByVal cond() As CONDITIONAL_EX = Nothing) As Boolean
        ' Everything below is inside the Try. A Nothing array (NullReferenceException) or an index
        ' past the end of a shorter array (IndexOutOfRangeException) lands in the Catch and is
        ' returned as False.
        Try

            ' Unequal lengths are rejected here only when cond is supplied and its length also
            ' differs from orJoken. With cond omitted, unequal lengths pass this check. The loop
            ' then runs over orJoken's length, so a shorter orCheckObject throws and ends as
            ' False, while extra trailing items in orCheckObject are never looked at.
            If orJoken.Length <> orCheckObject.Length Then
                ' When the two object arrays have equal length, cond's length is not compared here
                ' at all. A shorter cond throws at cond(loopId) and becomes False through the
                ' Catch; a longer cond simply has its extra entries ignored.
                If cond IsNot Nothing Then
                    If orJoken.Length <> cond.Length Then
                        Return False
                    End If
                End If
            End If

            Dim loopId As Integer = 0
            ' Starting at True means two empty arrays, where the loop body never runs, return
            ' True. Each miss sets the flag to False and each hit sets it to True and leaves at
            ' once, so after a non-empty loop it is True only if some pair matched.
            Dim bReturn As Boolean = True

            ' Indices are scanned in order and the first matching pair wins. Example:
            ' orCheckObject {"A", 5}, orJoken {"B", 5}, cond omitted: index 0 compares "A" = "B"
            ' and misses, index 1 compares 5 = 5 and hits, so the result is True.
            For loopId = 0 To orJoken.Length - 1

                ' Dispatch is on the exact boxed type of the checked element. TypeOf on Nothing is
                ' False for every branch, so a Nothing element falls through to the final Else and
                ' returns False.
                If TypeOf (orCheckObject(loopId)) Is String Then
                    ' Unlike a miss, a type mismatch ends the whole OR with False even when a
                    ' later index would have matched. With check {1, 2} and condition {1L, 2},
                    ' index 0 returns False because 1L is a Long while 1 is an Integer.
                    If TypeOf (orJoken(loopId)) Is String Then
                        ' Without an operator array every index is tested with EQUAL.
                        If cond Is Nothing Then
                            ' The checked element is passed first (base) and the condition element
                            ' second (obj). This order decides the meaning of the ordering
                            ' operators.
                            If IsString(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                ' The first hit stops the scan. Later indices, even ones whose
                                ' types would not match, are never inspected, so check {"A", 1}
                                ' against condition {"A", 1L} returns True.
                                Exit For
                            End If
                        Else
                            ' cond(loopId) throws when cond is shorter than orJoken; the Catch
                            ' turns that into False.
                            If IsString(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If


                ElseIf TypeOf (orCheckObject(loopId)) Is Integer Then
                    If TypeOf (orJoken(loopId)) Is Integer Then
                        If cond Is Nothing Then
                            If IsInteger(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsInteger(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Long Then
                    If TypeOf (orJoken(loopId)) Is Long Then
                        If cond Is Nothing Then
                            If IsLong(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsLong(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Decimal Then
                    If TypeOf (orJoken(loopId)) Is Decimal Then
                        If cond Is Nothing Then
                            If IsDecimal(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsDecimal(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Byte Then
                    If TypeOf (orJoken(loopId)) Is Byte Then
                        If cond Is Nothing Then
                            If IsByte(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsByte(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Char Then
                    If TypeOf (orJoken(loopId)) Is Char Then
                        If cond Is Nothing Then
                            If IsChar(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsChar(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Single Then
                    If TypeOf (orJoken(loopId)) Is Single Then
                        If cond Is Nothing Then
                            If IsSingle(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsSingle(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Double Then
                    If TypeOf (orJoken(loopId)) Is Double Then
                        If cond Is Nothing Then
                            If IsDouble(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsDouble(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Short Then
                    If TypeOf (orJoken(loopId)) Is Short Then
                        If cond Is Nothing Then
                            If IsShort(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsShort(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Boolean Then
                    If TypeOf (orJoken(loopId)) Is Boolean Then
                        If cond Is Nothing Then
                            If IsBoolean(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsBoolean(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (orCheckObject(loopId)) Is Date Then
                    If TypeOf (orJoken(loopId)) Is Date Then
                        If cond Is Nothing Then
                            If IsDate(orCheckObject(loopId), orJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        Else
                            If IsDate(orCheckObject(loopId), orJoken(loopId), cond(loopId)) = False Then
                                bReturn = False
                            Else
                                bReturn = True
                                Exit For
                            End If
                        End If
                    Else
                        Return False
                    End If
                Else
                    ' Any other runtime type, for example a Guid, an unsigned integer or Nothing,
                    ' ends the OR at once with False.
                    Return False
                End If
            Next
            ' Reached after Exit For on a hit (True), after every index missed (False), or with no
            ' iterations at all (True from the initial value).
            Return bReturn
        Catch ex As Exception
            ' Failures from null arrays, short arrays or conversions are reported the same way as
            ' "no pair matched".
            Return False
        End Try

    End Function


    ''' <summary>
    ''' アンドオブジェクトマッチング
    ''' </summary>
    ''' <param name="andJoken"> マッチング対象オブジェクト配列</param>
    ''' <param name="andObject">マッチングオブジェクト配列</param>
    ''' <param name="cond">条件（"=,!=,<=,>=,<,>"）</param>
    ''' <returns>完全マッチング="true",ずれマッチング="false"</returns>
    Public Shared Function IsAndObject(ByVal andJoken() As Object, ByVal andObject() As Object, Optional ByVal cond() As CONDITIONAL_EX = Nothing) As Boolean
        ' As in IsOrObject, every exception in the body is caught below and returned as False.
        Try
            ' Unequal lengths of the two object arrays always return False: every path through
            ' this block ends in Return False, whether cond is supplied or not.
            If andJoken.Length <> andObject.Length Then
                If cond Is Nothing Then
                    Return False
                Else
                    If andJoken.Length <> cond.Length Then
                        Return False
                    End If

                End If
                ' When the lengths are equal, cond's length is not checked. A shorter cond throws
                ' at cond(loopId) and ends as False through the Catch; a longer one has its extra
                ' entries ignored.
                Return False
            End If

            Dim loopId As Integer = 0

            ' Every index must pass, and the first failing index returns False at once. Example:
            ' andObject {10, "x"}, andJoken {5, "x"}, cond {BIG, EQUAL}: 10 > 5 and "x" = "x" both
            ' hold, so the result is True. Changing cond(0) to SMALL fails at index 0 and "x" is
            ' never compared.
            For loopId = 0 To andJoken.Length - 1

                ' The type branches are listed in a different order than in IsOrObject. This
                ' cannot change the outcome, since each boxed value has exactly one runtime type.
                If TypeOf (andObject(loopId)) Is String Then
                    ' A pair of different types fails even under NOT_EQUAL, because no conversion
                    ' is attempted before comparing.
                    If TypeOf (andJoken(loopId)) Is String Then
                        If cond Is Nothing Then
                            ' With cond omitted, each pair must be equal.
                            If IsString(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            ' The checked element is base and the condition element is obj, so BIG
                            ' requires andObject(i) > andJoken(i).
                            If IsString(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If

                ElseIf TypeOf (andObject(loopId)) Is Integer Then
                    If TypeOf (andJoken(loopId)) Is Integer Then
                        If cond Is Nothing Then
                            If IsInteger(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsInteger(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Long Then
                    If TypeOf (andJoken(loopId)) Is Long Then
                        If cond Is Nothing Then
                            If IsLong(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsLong(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Decimal Then
                    If TypeOf (andJoken(loopId)) Is Decimal Then
                        If cond Is Nothing Then
                            If IsDecimal(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsDecimal(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Byte Then
                    If TypeOf (andJoken(loopId)) Is Byte Then
                        If cond Is Nothing Then
                            If IsByte(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsByte(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Short Then
                    If TypeOf (andJoken(loopId)) Is Short Then
                        If cond Is Nothing Then
                            If IsShort(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsShort(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Single Then
                    If TypeOf (andJoken(loopId)) Is Single Then
                        If cond Is Nothing Then
                            If IsSingle(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsSingle(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Double Then
                    If TypeOf (andJoken(loopId)) Is Double Then
                        If cond Is Nothing Then
                            If IsDouble(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsDouble(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Char Then
                    If TypeOf (andJoken(loopId)) Is Char Then
                        If cond Is Nothing Then
                            If IsChar(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsChar(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Boolean Then
                    If TypeOf (andJoken(loopId)) Is Boolean Then
                        If cond Is Nothing Then
                            If IsBoolean(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsBoolean(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                ElseIf TypeOf (andObject(loopId)) Is Date Then
                    If TypeOf (andJoken(loopId)) Is Date Then
                        If cond Is Nothing Then
                            If IsDate(andObject(loopId), andJoken(loopId), CONDITIONAL_EX.EQUAL) = False Then
                                Return False
                            End If
                        Else
                            If IsDate(andObject(loopId), andJoken(loopId), cond(loopId)) = False Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                Else
                    ' Unlisted runtime types and Nothing elements make the AND fail immediately.
                    Return False
                End If
            Next
            ' Reached only when every index passed, or when both arrays are empty.
            Return True
        Catch ex As Exception
            ' Null arrays, a cond shorter than the data, and conversion errors all end here as
            ' False, the same result as a failed comparison.
            Return False
        End Try

    End Function


#Region "****************************  Other Algorithm  ***************************"
    ''' <summary>
    ''' Uses Visual Basic's string operators, which follow the project's Option Compare setting and
    ''' treat Nothing as an empty string. The callers only pass values already known to be String.
    ''' </summary>
    Private Shared Function IsString(ByVal base As String, ByVal obj As String, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            ' Only the six declared operators are handled; any other value of the enum reaches
            ' Case Else.
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                ' Ordering is lexical, not numeric: under binary comparison "10" is smaller than
                ' "9", because the character "1" sorts before "9".
                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                ' An undefined operator value is treated as a failed condition instead of raising
                ' an error.
                Case Else
                    Return False
            End Select


        Catch ex As Exception
            ' Any exception is reported as False, so callers cannot tell an error apart from a
            ' comparison that did not hold.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Exact signed 32-bit comparison supporting all six operators. Example: base 10, obj 5 gives
    ''' True for BIG and False for SMALL_EQUAL.
    ''' </summary>
    Private Shared Function IsInteger(ByVal base As Integer, ByVal obj As Integer, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same six operators as IsInteger, on 64-bit values; the public methods call it only when both
    ''' elements are boxed Long.
    ''' </summary>
    Private Shared Function IsLong(ByVal base As Long, ByVal obj As Long, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same six operators on 16-bit signed values; the public methods reach it only when both
    ''' elements are boxed Short.
    ''' </summary>
    Private Shared Function IsShort(ByVal base As Short, ByVal obj As Short, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares by numeric value regardless of scale: 2.50D = 2.5D is True, and BIG_EQUAL with base
    ''' 2.5D and obj 2.49D is True.
    ''' </summary>
    Private Shared Function IsDecimal(ByVal base As Decimal, ByVal obj As Decimal, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Follows IEEE rules. NaN compares unequal to everything, itself included: with a NaN operand,
    ''' EQUAL and all four ordering operators give False and NOT_EQUAL gives True. Equality is
    ''' exact, so 0.1 + 0.2 against 0.3 fails EQUAL.
    ''' </summary>
    Private Shared Function IsDouble(ByVal base As Double, ByVal obj As Double, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Values are compared as stored 32-bit floats, so a number that was rounded when it became a
    ''' Single is compared in its rounded form. NaN behaves as in IsDouble.
    ''' </summary>
    Private Shared Function IsSingle(ByVal base As Single, ByVal obj As Single, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Ordering compares UTF-16 code values: "a"c is greater than "Z"c because 97 &gt; 90.
    ''' </summary>
    Private Shared Function IsChar(ByVal base As Char, ByVal obj As Char, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Unsigned comparison: base 200 and obj 100 give True for BIG, with no sign wrap-around.
    ''' </summary>
    Private Shared Function IsByte(ByVal base As Byte, ByVal obj As Byte, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.BIG_EQUAL
                    If base >= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL_EQUAL
                    If base <= obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If base > obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If base < obj Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Handles only EQUAL and NOT_EQUAL. BIG, SMALL, BIG_EQUAL and SMALL_EQUAL reach Case Else and
    ''' return False, even for True against False.
    ''' </summary>
    Private Shared Function IsBoolean(ByVal base As Boolean, ByVal obj As Boolean, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    If base = obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base <> obj Then
                        Return True
                    Else
                        Return False
                    End If

                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Both values are reduced to the 14-character yyyyMMddHHmmss form before comparing. Anything
    ''' finer than a second, such as milliseconds or ticks, is ignored, and two instants within the
    ''' same second count as equal.
    ''' </summary>
    Private Shared Function IsDate(ByVal base As Date, ByVal obj As Date, ByVal cond As CONDITIONAL_EX) As Boolean
        Try
            Select Case cond
                Case CONDITIONAL_EX.EQUAL
                    ' Equality is decided on the formatted text rather than on the Date values
                    ' themselves, which is what drops the sub-second part.
                    If base.ToString("yyyyMMddHHmmss") = obj.ToString("yyyyMMddHHmmss") Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.NOT_EQUAL
                    If base.ToString("yyyyMMddHHmmss") <> obj.ToString("yyyyMMddHHmmss") Then
                        Return True
                    Else
                        Return False
                    End If

                ' For the ordering operators the 14-digit text is converted to Long. The fields
                ' are fixed-width and run from year down to second, so a larger number means a
                ' later time. On the same day, 10:00:59 becomes ...100059 and 10:01:00 becomes
                ' ...100100, so the later time is the larger number.
                Case CONDITIONAL_EX.BIG_EQUAL
                    If CLng(base.ToString("yyyyMMddHHmmss")) >= CLng(obj.ToString("yyyyMMddHHmmss")) Then
                        Return True
                    Else
                        Return False
                    End If

                Case CONDITIONAL_EX.SMALL_EQUAL
                    If CLng(base.ToString("yyyyMMddHHmmss")) <= CLng(obj.ToString("yyyyMMddHHmmss")) Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.BIG
                    If CLng(base.ToString("yyyyMMddHHmmss")) > CLng(obj.ToString("yyyyMMddHHmmss")) Then
                        Return True
                    Else
                        Return False
                    End If
                Case CONDITIONAL_EX.SMALL
                    If CLng(base.ToString("yyyyMMddHHmmss")) < CLng(obj.ToString("yyyyMMddHHmmss")) Then
                        Return True
                    Else
                        Return False
                    End If
                ' Any operator value outside the declared six yields False here as in the other
                ' comparers.
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            ' A failure of CLng on the formatted text, or any other exception, is returned as
            ' False.
            Return False
        End Try

    End Function

#End Region

End Class
