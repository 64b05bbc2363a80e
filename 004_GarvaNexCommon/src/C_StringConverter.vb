''' <summary>
''' 文字列コンバーター
''' </summary>
''' <remarks></remarks>
Public Class C_StringConverter

    ''' <summary>
    ''' Value.Null to UI.TextBox 
    ''' NULLをSpace(Empty=""))に変換
    ''' </summary>
    ''' <param name="inObj"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2Space(ByVal inObj As Object) As String

        If inObj Is Nothing Then Return ""
        If DBNull.Value.Equals(inObj) Then Return ""
        Return CStr(inObj)

    End Function

    ''' <summary>
    ''' Value.Null to UI.CheckBox
    ''' NULLをFalse(Empty=False)に変換
    ''' </summary>
    ''' <param name="inObj"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function Null2BoolString(ByVal inObj As Object) As String

        If inObj Is Nothing Then Return "False"
        If DBNull.Value.Equals(inObj) Then Return "False"
        Return CStr(inObj)

    End Function

End Class
