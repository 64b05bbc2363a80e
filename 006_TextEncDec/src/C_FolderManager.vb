''' <summary>
''' Expands the base paths into one flat list of file paths when constructed, and then looks up path
''' fragments by folder and file name. The constructor fills the list at once, so both read-only
''' arrays are ready afterwards.
''' </summary>
Public Class C_FolderManager

#Region "プロパティ"
    Private _BaseList() As String
    Public ReadOnly Property BASELIST() As String()
        Get
            Return _BaseList
        End Get
    End Property

    Private _AllFullPathList() As String
    Default Public ReadOnly Property RELATIVE_PATH(ByVal folderName As String, ByVal fileName As String) As String
        Get
            If _AllFullPathList Is Nothing Then Return ""
            For Each target As String In _AllFullPathList
                ' The first entry containing both strings, even as substrings, decides the result.
                If target.Contains(folderName) And target.Contains(fileName) Then
                    Dim index As Integer = target.IndexOf(folderName)
                    ' Cuts from the first occurrence of folderName, then strips "\" plus the file
                    ' name, e.g. C:\a\Docs\sub\x.txt with "Docs" gives Docs\sub.
                    Dim relative As String = target.Substring(index, target.Length - index).Replace("\" & System.IO.Path.GetFileName(target), "")
                    If relative.Length > 0 Then Return relative
                    Return ""
                End If
            Next
            Return ""
        End Get
    End Property
    Public ReadOnly Property ALL_FULLPATHLIST() As String()
        Get
            Return _AllFullPathList
        End Get
    End Property

#End Region
#Region "コンストラクタ"
    Public Sub New(ByVal baseList() As String)
        _BaseList = baseList
        GetAllFullPathList()
    End Sub
#End Region
#Region "すべてのフルパスリストを取得"

    Private Sub GetAllFullPathList()
        Dim tmpArrList As New ArrayList
        For Each baseFullpath As String In _BaseList
            If System.IO.Directory.Exists(baseFullpath) Then
                Dim tmpFiles() As String = _
                System.IO.Directory.GetFiles(baseFullpath, "*", System.IO.SearchOption.AllDirectories)
                For Each filepath As String In tmpFiles
                    tmpArrList.Add(filepath)
                Next
            Else
                ' Entries that are not existing directories are kept as given, unchecked.
                tmpArrList.Add(baseFullpath)
            End If
        Next
        If tmpArrList.Count > 0 Then
            _AllFullPathList = CType(tmpArrList.ToArray(GetType(String)), String())
        Else
            ' Nothing when no entries were collected, which the default property answers with "".
            _AllFullPathList = Nothing
        End If
    End Sub

#End Region
End Class
