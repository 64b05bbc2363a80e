''' <summary>
''' Pairs an arbitrary object with an integer key so that collections of these wrappers can be
''' sorted by key, for example with Array.Sort or List.Sort. CompareTo orders by ascending key and
''' throws ArgumentException for any other type, including Nothing.
''' </summary>
Public Class C_SortObject
    Implements IComparable

    Private _obj As Object
    Private _compareKey As Integer

    Public Property Obj() As Object
        Get
            Return _obj
        End Get
        Set(ByVal Value As Object)
            _obj = Value
        End Set
    End Property

    Public Property Key() As Integer
        Get
            Return _compareKey
        End Get
        Set(ByVal Value As Integer)
            _compareKey = Value
        End Set
    End Property

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is C_SortObject Then
            Dim other As C_SortObject = CType(obj, C_SortObject)
            Return Me._compareKey.CompareTo(other._compareKey)
        End If
        Throw New ArgumentException("object is not a C_SortObject")
    End Function

End Class
