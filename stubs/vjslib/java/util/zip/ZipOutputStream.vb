' Stand-in for J#'s java.util.zip.ZipOutputStream (vjslib), over SharpZipLib's ZipOutputStream.
Imports SZip = ICSharpCode.SharpZipLib.Zip

Namespace java.util.zip

    Public Class ZipOutputStream

        Private ReadOnly _out As java.io.FileOutputStream
        Private ReadOnly _zip As SZip.ZipOutputStream
        Private _closed As Boolean

        ''' <summary>Writes a zip archive to out; closing this stream closes out.</summary>
        Public Sub New(ByVal out As java.io.FileOutputStream)
            _out = out
            _zip = New SZip.ZipOutputStream(out.BaseStream, ZipNames.Codec())
            _zip.IsStreamOwner = True
            ' Names go in exactly as given, as in J# (SharpZipLib would otherwise turn '\' into '/'
            ' and strip leading '/' and drive letters).
            _zip.NameTransform = Nothing
        End Sub

        ''' <summary>Starts a new entry, closing the current one if any. The name is written as
        ''' given, in UTF-8.</summary>
        Public Sub putNextEntry(ByVal e As ZipEntry)
            e.Inner.IsUnicodeText = True
            _zip.PutNextEntry(e.Inner)
        End Sub

        ''' <summary>Writes len bytes of b from off to the current entry.</summary>
        Public Sub write(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            _zip.Write(java.io.SignedBytes.ToBytes(b, off, len), 0, len)
        End Sub

        ''' <summary>Ends the current entry; fails if its set size differs from what was written.</summary>
        Public Sub closeEntry()
            _zip.CloseEntry()
        End Sub

        ''' <summary>Closes any open entry, writes the central directory and closes the file.
        ''' The file is closed even when finishing fails; closing again does nothing.</summary>
        Public Sub close()
            If _closed Then Return
            _closed = True
            Try
                _zip.Dispose()
            Finally
                _out.close()
            End Try
        End Sub

    End Class

End Namespace
