' Stand-in for the Windows Script Host shell object (IWshRuntimeLibrary.WshShellClass), which is
' COM and cannot be had here. Only CreateShortcut is given.

Namespace IWshRuntimeLibrary

    Public Class WshShellClass

        ''' <summary>Gives a shortcut for the file at pathLink; nothing is written until its Save.
        ''' As in WSH, the result is typed Object and is cast to IWshShortcut.</summary>
        Public Function CreateShortcut(ByVal pathLink As String) As Object
            Return New WshShortcut(pathLink)
        End Function

    End Class

End Namespace
