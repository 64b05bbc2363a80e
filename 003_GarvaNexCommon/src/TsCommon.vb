''' <summary>
''' Nests C_LogManager and C_FolderFileUtility subclasses under one TsCommon container.
''' </summary>
Public Class TsCommon

    Public Class Logmanager
        Inherits C_LogManager
    End Class

    Public Class FolderFileUtility
        Inherits C_FolderFileUtility
    End Class

End Class
