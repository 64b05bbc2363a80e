''' <summary>Temporary folders for the tests.</summary>
Public Module TestUtil
    Public Function NewTempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "ted_test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>The folder of the test assembly, where the program's DATA folder is copied too.</summary>
    Public Function TestBinDir() As String
        Return Path.GetDirectoryName(GetType(TestUtil).Assembly.Location)
    End Function
End Module
