''' <summary>
''' Base class of TsCommon.FolderFileUtility; nothing calls members on it.
''' </summary>
Public Class C_FolderFileUtility
End Class
