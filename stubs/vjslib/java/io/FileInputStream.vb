' Stand-in for J#'s java.io.FileInputStream (vjslib), over System.IO.FileStream.
Namespace java.io

    Public Class FileInputStream

        Private ReadOnly _stream As System.IO.FileStream

        ''' <summary>Opens the file for reading; a missing file throws FileNotFoundException.</summary>
        Public Sub New(ByVal name As String)
            _stream = New System.IO.FileStream(name, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
        End Sub

        ''' <summary>The open file, for java.util.zip.ZipInputStream.</summary>
        Friend ReadOnly Property BaseStream As System.IO.Stream
            Get
                Return _stream
            End Get
        End Property

        ''' <summary>Reads up to len bytes into b from off; returns the count, or -1 at the end of
        ''' the file.</summary>
        Public Function read(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer) As Integer
            Return SignedBytes.ReadInto(AddressOf _stream.Read, b, off, len)
        End Function

        ''' <summary>Closes the file; closing again does nothing.</summary>
        Public Sub close()
            _stream.Dispose()
        End Sub

    End Class

End Namespace
