Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel

Public Class CryptWryter

    ''' <summary>
    ''' Returns the files found for a matching leaf, or Nothing when no leaf matches.
    ''' </summary>
    Public Shared Function SearchCryptList(ByVal node As TreeNode) As ReadOnlyCollection(Of String)
      Dim files As ReadOnlyCollection(Of String)

      For i As Integer = 0 To node.Nodes.Count - 1
        If node.Nodes(i).Nodes.Count > 0 Then
          ' Returns the result of the first child that has children, so later siblings are not
          ' visited.
          Return SearchCryptList(node.Nodes(i))
        Else
          ' A leaf matches when ".qcx" appears after the first character of its text.
          If node.Nodes(i).Text.LastIndexOf(".qcx") > 0 Then
            files = FileIO.FileSystem.GetFiles(node.Nodes(i).Name)
          End If
        End If
      Next

      Return files
    End Function

    Public Shared Sub DisplayList(ByVal list As ReadOnlyCollection(Of String), ByVal lview As ListView)
      ' Items are appended; existing entries in the view are kept.
      For i As Integer = 0 To list.Count - 1
        Dim item As ListViewItem = New ListViewItem(list.Item(i))

        lview.Items.Add(item)
      Next
    End Sub

End Class
