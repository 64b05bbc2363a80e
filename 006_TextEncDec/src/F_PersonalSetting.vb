''' <summary>個人鍵</summary>
Public Class F_PersonalSetting
End Class
