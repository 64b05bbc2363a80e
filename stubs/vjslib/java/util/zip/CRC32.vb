' Stand-in for J#'s java.util.zip.CRC32 (vjslib). The callers only declare a variable of this
' type (and leave it Nothing), so it has no members; ZipOutputStream computes entry CRCs itself.
Namespace java.util.zip

    Public Class CRC32
    End Class

End Namespace
