' Stand-in for J#'s java.util.zip.ZipEntry (vjslib), over SharpZipLib's ZipEntry.
Imports SZip = ICSharpCode.SharpZipLib.Zip

Namespace java.util.zip

    Public Class ZipEntry

        ''' <summary>Compression method for deflated entries (Java's value, 8).</summary>
        Public Const DEFLATED As Integer = 8

        Private Shared ReadOnly Epoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)

        Friend ReadOnly Inner As SZip.ZipEntry

        ''' <summary>A new entry; the name is kept exactly as given ('/' separates folders, and a
        ''' trailing '/' makes a folder entry), as J# does: nothing is cleaned or converted.</summary>
        Public Sub New(ByVal name As String)
            Inner = New SZip.ZipEntry(name)
        End Sub

        Friend Sub New(ByVal inner As SZip.ZipEntry)
            Me.Inner = inner
        End Sub

        ''' <summary>The entry name as stored in the archive.</summary>
        Public Function getName() As String
            Return Inner.Name
        End Function

        ''' <summary>Sets the compression method: DEFLATED, the one the callers use.</summary>
        Public Sub setMethod(ByVal method As Integer)
            If method <> DEFLATED Then Throw New ArgumentException("invalid compression method")
            Inner.CompressionMethod = SZip.CompressionMethod.Deflated
        End Sub

        ''' <summary>Sets the modification time from Java epoch milliseconds (UTC). As in Java the
        ''' archive keeps it as an MS-DOS local time, so seconds are cut to even and milliseconds
        ''' dropped.</summary>
        Public Sub setTime(ByVal time As Long)
            Dim t As DateTime = Epoch.AddTicks(time * TimeSpan.TicksPerMillisecond).ToLocalTime()
            Inner.DateTime = New DateTime(t.Year, t.Month, t.Day, t.Hour, t.Minute, t.Second - t.Second Mod 2, DateTimeKind.Local)
        End Sub

        ''' <summary>The modification time as Java epoch milliseconds (UTC); the archive's local
        ''' time is read as this machine's local time.</summary>
        Public Function getTime() As Long
            Dim t As DateTime = Inner.DateTime
            If t.Kind <> DateTimeKind.Utc Then t = DateTime.SpecifyKind(t, DateTimeKind.Local).ToUniversalTime()
            Return (t.Ticks - Epoch.Ticks) \ TimeSpan.TicksPerMillisecond
        End Function

        ''' <summary>Sets the uncompressed size; writing a different number of bytes makes
        ''' closeEntry fail.</summary>
        Public Sub setSize(ByVal size As Long)
            If size < 0 OrElse size > &HFFFFFFFFL Then Throw New ArgumentException("invalid entry size")
            Inner.Size = size
        End Sub

        ''' <summary>The uncompressed size, or -1 when the entry's header does not give it.</summary>
        Public Function getSize() As Long
            Return Inner.Size
        End Function

        ''' <summary>True when the name ends with '/', Java's rule.</summary>
        Public Function isDirectory() As Boolean
            Return Inner.Name.EndsWith("/", StringComparison.Ordinal)
        End Function

    End Class

End Namespace
