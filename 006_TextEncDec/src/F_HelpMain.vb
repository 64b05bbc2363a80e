''' <summary>ヘルプ</summary>
Public Class F_HelpMain
End Class
