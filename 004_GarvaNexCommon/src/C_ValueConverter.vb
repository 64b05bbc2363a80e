''' <summary>
''' Turns database values into defaults. Nothing and DBNull always map to the default without any
''' conversion.
''' </summary>
Public Class C_ValueConverter

    ''' <summary>
    ''' DBNull or 空文字 or 文字列 を スペースに変換
    ''' </summary>
    Public Shared Function Null2Space(ByVal inObj As Object) As String

        If inObj Is Nothing Then Return ""
        If DBNull.Value.Equals(inObj) Then Return ""
        ' Returns "" rather than a space. Only numeric input comes back as text, and every other
        ' value gives "".
        If IsNumeric(inObj) Then Return CType(inObj, String)
        Return ""

    End Function

    ''' <summary>
    ''' Null or 空文字 or DBNull.Value を 0に変換
    ''' </summary>
    ''' <param name="inObj">変換後、短整数として値を返すオブジェクト</param>
    Public Shared Function Null2Short0(ByVal inObj As Object) As Short

        If inObj Is Nothing Then Return 0
        If DBNull.Value.Equals(inObj) Then Return 0
        ' This conversion runs before IsNumeric, so a value with no String conversion throws
        ' InvalidCastException instead of returning 0.
        If CType(inObj, String) = "" Then Return 0
        ' Numeric text outside Short range, such as "40000", throws OverflowException. Fractions
        ' round to even, so "2.5" gives 2.
        If IsNumeric(inObj) Then Return CType(inObj, Short)

        Return 0

    End Function

    ''' <summary>
    ''' Null or 空文字 or DBNull.Value を 0に変換
    ''' </summary>
    ''' <param name="inObj">変換後、整数として値を返すオブジェクト</param>
    Public Shared Function Null2Int0(ByVal inObj As Object) As Integer

        If inObj Is Nothing Then Return 0
        If DBNull.Value.Equals(inObj) Then Return 0
        If CType(inObj, String) = "" Then Return 0
        If IsNumeric(inObj) Then Return CType(inObj, Integer)

        Return 0

    End Function

    ''' <summary>
    ''' Null or 空文字 or DBNull.Value を -1に変換
    ''' </summary>
    ''' <param name="inObj">変換後、整数として値を返すオブジェクト</param>
    Public Shared Function Null2IntMinus(ByVal inObj As Object) As Integer

        If inObj Is Nothing Then Return -1
        If DBNull.Value.Equals(inObj) Then Return -1
        ' -1 stands for a missing value, so a stored -1 cannot be told apart from it.
        If CType(inObj, String) = "" Then Return -1
        If IsNumeric(inObj) Then Return CType(inObj, Integer)

        Return -1

    End Function

    ''' <summary>
    ''' Null or 空文字 or DBNull.Value を 0に変換
    ''' </summary>
    ''' <param name="inObj">変換後、decimal型として値を返すオブジェクト</param>
    Public Shared Function Null2Dec0(ByVal inObj As Object) As Decimal

        If inObj Is Nothing Then Return 0
        If DBNull.Value.Equals(inObj) Then Return 0
        If CType(inObj, String) = "" Then Return 0
        If IsNumeric(inObj) Then Return CType(inObj, Decimal)

        Return 0

    End Function

    ''' <summary>
    ''' Null or 空文字 or DBNull.Value を 0に変換
    ''' </summary>
    Public Shared Function Null2Lng0(ByVal inObj As Object) As Long

        If inObj Is Nothing Then Return 0
        If DBNull.Value.Equals(inObj) Then Return 0
        If CType(inObj, String) = "" Then Return 0
        If IsNumeric(inObj) Then Return CType(inObj, Long)

        Return 0

    End Function

    ''' <summary>
    ''' Null or 空文字 or DBNull.Value を False に変換
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    Public Shared Function Null2Bool(ByVal obj As Object) As Boolean

        If obj Is Nothing Then Return False
        If DBNull.Value.Equals(obj) Then Return False
        ' Whitespace-only text counts as False.
        If CType(obj, String).Trim() = "" Then Return False

        ' "True" and "False" text convert by name, and numeric text is True when nonzero. Any
        ' other text throws InvalidCastException.
        Return CType(obj, Boolean)

    End Function

    ''' <summary>
    ''' Boolをデフォルト 0 1 に変換
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    Public Shared Function Bool2Value(ByVal obj As Object) As Integer

        If obj Is Nothing Then Return 0
        If DBNull.Value.Equals(obj) Then Return 0
        ' Only a value equal to zero gives 0. Text such as "False" is not numeric and gives 1.
        If IsNumeric(obj) AndAlso CInt(obj) = 0 Then Return 0
        Return 1

    End Function

    ''' <summary>
    ''' Boolをデフォルトの文字列に変換
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    Public Shared Function Bool2String(ByVal obj As Object) As String

        If obj Is Nothing Then Return Boolean.FalseString
        If DBNull.Value.Equals(obj) Then Return Boolean.FalseString
        If CType(obj, String).Trim() = "" Then Return Boolean.FalseString

        ' Only "True" or "False" parse, in any case. Anything else throws FormatException, and the
        ' output is always "True" or "False".
        Return Boolean.Parse(CType(obj, String)).ToString

    End Function

End Class
