''' <summary>全般</summary>
Public Class F_BasicEncDec
End Class
