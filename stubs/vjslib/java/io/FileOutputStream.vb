' Stand-in for J#'s java.io.FileOutputStream (vjslib), over System.IO.FileStream.
Namespace java.io

    Public Class FileOutputStream

        Private ReadOnly _stream As System.IO.FileStream

        ''' <summary>Creates the file, or empties an existing one, for writing.</summary>
        Public Sub New(ByVal name As String)
            _stream = New System.IO.FileStream(name, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read)
        End Sub

        ''' <summary>The open file, for java.util.zip.ZipOutputStream.</summary>
        Friend ReadOnly Property BaseStream As System.IO.Stream
            Get
                Return _stream
            End Get
        End Property

        ''' <summary>Writes len bytes of b from off.</summary>
        Public Sub write(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            _stream.Write(SignedBytes.ToBytes(b, off, len), 0, len)
        End Sub

        ''' <summary>Flushes and closes the file; closing again does nothing.</summary>
        Public Sub close()
            _stream.Dispose()
        End Sub

    End Class

End Namespace
