' Stand-in helper for J#'s vjslib zip streams (no J# counterpart): one encoding for entry names.
Imports SZip = ICSharpCode.SharpZipLib.Zip

Namespace java.util.zip

    Friend Module ZipNames

        ''' <summary>Entry names are UTF-8 both ways, as in Java: written as UTF-8 with the zip
        ''' "language encoding" flag (bit 11) set, and read as UTF-8 whether or not an entry has
        ''' the flag.</summary>
        Friend Function Codec() As SZip.StringCodec
            Return SZip.StringCodec.FromEncoding(New System.Text.UTF8Encoding(False))
        End Function

    End Module

End Namespace
