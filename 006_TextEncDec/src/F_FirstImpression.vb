''' <summary>はじめに</summary>
Public Class F_FirstImpression

End Class
