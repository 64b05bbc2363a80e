' Stand-in for J#'s java.util.zip.ZipInputStream (vjslib), over SharpZipLib's ZipInputStream.
Imports SZip = ICSharpCode.SharpZipLib.Zip

Namespace java.util.zip

    Public Class ZipInputStream

        Private ReadOnly _in As java.io.FileInputStream
        Private ReadOnly _zip As SZip.ZipInputStream
        Private _inEntry As Boolean
        Private _closed As Boolean

        ''' <summary>Reads a zip archive from in; closing this stream closes in.</summary>
        Public Sub New(ByVal [in] As java.io.FileInputStream)
            _in = [in]
            _zip = New SZip.ZipInputStream([in].BaseStream, ZipNames.Codec())
            _zip.IsStreamOwner = True
        End Sub

        ''' <summary>Moves to the next entry, skipping what is left of the current one; Nothing
        ''' when there are no more.</summary>
        Public Function getNextEntry() As ZipEntry
            Dim e As SZip.ZipEntry = _zip.GetNextEntry()
            _inEntry = e IsNot Nothing
            Return If(e Is Nothing, Nothing, New ZipEntry(e))
        End Function

        ''' <summary>Reads up to len bytes of the current entry into b from off; returns the
        ''' count, or -1 at the end of the entry (or when there is no entry).</summary>
        Public Function read(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer) As Integer
            java.io.SignedBytes.CheckRange(b, off, len)
            If Not _inEntry Then Return -1
            Dim n As Integer = java.io.SignedBytes.ReadInto(AddressOf _zip.Read, b, off, len)
            If n < 0 Then _inEntry = False
            Return n
        End Function

        ''' <summary>Closes the archive and the file; closing again does nothing.</summary>
        Public Sub close()
            If _closed Then Return
            _closed = True
            Try
                _zip.Dispose()
            Finally
                _in.close()
            End Try
        End Sub

    End Class

End Namespace
