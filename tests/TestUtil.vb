''' <summary>Temporary folders for the tests.</summary>
Public Module TestUtil
    Public Function NewTempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "ted_test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
