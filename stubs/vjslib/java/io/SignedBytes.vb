' Stand-in helper for J#'s vjslib (no J# counterpart): Java byte arrays are signed, so the
' callers pass SByte(); this copies between SByte() and the Byte() buffers that .NET streams use.
Namespace java.io

    Friend Module SignedBytes

        ''' <summary>Checks Java's (b, off, len) arguments, as java.io streams do.</summary>
        Friend Sub CheckRange(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            If b Is Nothing Then Throw New ArgumentNullException(NameOf(b))
            If off < 0 OrElse len < 0 OrElse len > b.Length - off Then
                Throw New IndexOutOfRangeException("off=" & off & ", len=" & len & ", length=" & b.Length)
            End If
        End Sub

        ''' <summary>Reads up to len bytes into b(off...) and returns the count, or -1 at the end
        ''' (0 only when len is 0), the java.io contract.</summary>
        Friend Function ReadInto(ByVal source As Func(Of Byte(), Integer, Integer, Integer), ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer) As Integer
            CheckRange(b, off, len)
            If len = 0 Then Return 0
            Dim tmp(len - 1) As Byte
            Dim n As Integer = source(tmp, 0, len)
            If n <= 0 Then Return -1
            Buffer.BlockCopy(tmp, 0, b, off, n)
            Return n
        End Function

        ''' <summary>Copies b(off...off+len-1) to a new Byte() for writing.</summary>
        Friend Function ToBytes(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer) As Byte()
            CheckRange(b, off, len)
            Dim tmp(len - 1) As Byte
            Buffer.BlockCopy(b, off, tmp, 0, len)
            Return tmp
        End Function

    End Module

End Namespace
