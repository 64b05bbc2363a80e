''' <summary>
''' Base class of TsCommon.Logmanager; nothing calls members on it.
''' </summary>
Public Class C_LogManager
End Class
