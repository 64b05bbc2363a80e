Option Strict On
Option Explicit On

''' <summary>
''' Declares a string-transforming contract: one overload takes only the source, the other takes a
''' per-call mode and an optional key.
''' </summary>
Public Interface IF_EncString

    Property EncMode As Integer

    Property EncKey As String

    Function EncString(ByVal src As String) As String

    Function EncString(ByVal src As String, ByVal mode As C_Encrypter.EncModeType, Optional ByVal key As String = C_Encrypter.DEFAULTKEY) As String

End Interface
