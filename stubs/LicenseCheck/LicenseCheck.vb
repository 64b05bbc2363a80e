' Stand-in for the vendor's licence server and licence-key check, which cannot be had here. It
' holds no key and asks nobody: every key is refused, whatever it is, whatever the date or the
' settings. A licence can therefore not be installed through it; only a test's own call sets a key.

Namespace LicenseCheck

    Public NotInheritable Class LicenseServer

        Private Sub New()
        End Sub

        ''' <summary>Asks the vendor whether the licence key is valid. This stand-in always refuses.</summary>
        ''' <param name="licenseKey">the key the user typed</param>
        ''' <returns>False, always</returns>
        Public Shared Function Check(ByVal licenseKey As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
