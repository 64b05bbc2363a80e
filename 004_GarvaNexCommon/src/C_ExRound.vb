''' <summary>
''' Rounds a Decimal to a given number of decimal places by scaling by 10^digit, applying Floor or
''' Ceiling, and scaling back. The direction flips for non-positive values so that results mirror
''' around zero: HalfAdjust(2.345, 2) gives 2.35 and HalfAdjust(-2.345, 2) gives -2.35. RoundDown
''' moves toward zero and RoundUp moves away from it.
''' </summary>
Public Class C_ExRound
    ''' <summary>
    ''' 四捨五入
    ''' </summary>
    Public Shared Function HalfAdjust(ByVal inVal As Decimal, digit As Integer) As Decimal
        Dim r As Decimal = CDec(Math.Pow(10, digit))
        If inVal > 0 Then
            Return CDec(Math.Floor(inVal * r + 0.5) / r)
        Else
            Return CDec(Math.Ceiling(inVal * r - 0.5) / r)
        End If
    End Function

    ''' <summary>
    ''' 切り捨て
    ''' </summary>
    Public Shared Function RoundDown(ByVal inVal As Decimal, digit As Integer) As Decimal
        Dim r As Decimal = CDec(Math.Pow(10, digit))
        If inVal > 0 Then
            Return Math.Floor(inVal * r) / r
        Else
            Return Math.Ceiling(inVal * r) / r
        End If
    End Function

    ''' <summary>
    ''' 切り上げ
    ''' </summary>
    Public Shared Function RoundUp(ByVal inVal As Decimal, digit As Integer) As Decimal
        Dim r As Decimal = CDec(Math.Pow(10, digit))
        If inVal > 0 Then
            Return Math.Ceiling(inVal * r) / r
        Else
            Return Math.Floor(inVal * r) / r
        End If
    End Function
End Class
