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
          ' A child that has children gives its result when a leaf below it matches; otherwise the
          ' later siblings are searched.
          files = SearchCryptList(node.Nodes(i))
          If files IsNot Nothing Then Return files
        Else
          ' A leaf matches when ".qcx" appears after the first character of its text. The first
          ' match in order gives the result.
          If node.Nodes(i).Text.LastIndexOf(".qcx") > 0 Then
            Return FileIO.FileSystem.GetFiles(node.Nodes(i).Name)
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
