''' <summary>
''' Wraps an object with a random integer key that is drawn again each time Obj is assigned, so
''' sorting a collection of these shuffles the objects. Each instance owns a Random seeded from a
''' shared generator. The constructor sets the key range. No argument, or a range of zero or less,
''' gives any non-negative Int32. A range argument gives 0 to range - 1. A pair (min, max) gives min
''' to max - 1, and when min is 0 the range path gives the same result. The key stays 0 until Obj is
''' set, and CompareTo orders ascending.
''' </summary>
Public Class C_SortObjectAuto
    Implements IComparable

    Private _obj As Object
    Private _compareKey As Integer
    Private _rnd As Random
    ' Seeds each instance's generator, so instances made in the same tick still draw apart.
    Private Shared _seeder As New Random()

    Private _rndRange As Integer
    Private _rndMin As Integer
    Private _rndMax As Integer

    ''' <summary>
    ''' ソートキーにint.Maxvalueで乱数設定
    ''' </summary>
    Public Property Obj() As Object
        Get
            Return _obj
        End Get
        Set(ByVal Value As Object)
            _obj = Value
            If _rndRange > 0 Then
                If _rndMin <> 0 Then
                    _compareKey = _rnd.Next(_rndMin, _rndMax)
                Else
                    _compareKey = _rnd.Next(_rndRange)
                End If
            Else
                _compareKey = _rnd.Next()
            End If
        End Set
    End Property

    Public ReadOnly Property Key() As Integer
        Get
            Return _compareKey
        End Get
    End Property


    ''' <summary>
    ''' Int.MaxValueを乱数範囲にする
    ''' </summary>
    Public Sub New()
        _rnd = New System.Random(_seeder.Next())
        _rndRange = 0
        _rndMin = 0
        _rndMax = 0
    End Sub

    ''' <summary>
    ''' 指定した数を乱数範囲にする
    ''' </summary>
    Public Sub New(ByVal range As Integer)
        _rnd = New System.Random(_seeder.Next())
        _rndMin = 0
        _rndMax = 0
        _rndRange = range
    End Sub

    Public Sub New(ByVal min As Integer, ByVal max As Integer)
        _rnd = New System.Random(_seeder.Next())
        _rndMin = min
        _rndMax = max
        _rndRange = max - min
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is C_SortObjectAuto Then
            Dim other As C_SortObjectAuto = CType(obj, C_SortObjectAuto)
            Return Me._compareKey.CompareTo(other._compareKey)
        End If
        Throw New ArgumentException("object is not a C_SortObjectAuto")
    End Function

End Class
