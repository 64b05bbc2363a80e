''' <summary>
''' Keeps a browsing history of tree nodes, each paired with a snapshot of its list items, and a
''' cursor into that history. Add stores the entry as a new last entry and moves the cursor to it,
''' refusing duplicates and empty lists. PrevCash and NextCash step the cursor within bounds, and
''' GetIndexList jumps to a given entry. GetNowNode and GetNowList hand back the entry under the
''' cursor through ByRef parameters. While the cursor is -1, every reader leaves its output
''' unchanged or returns Nothing.
''' </summary>
Public Class C_ViewerCash

      Public Cash As ArrayList = New ArrayList()
      Public CashIndex As Integer = -1
      Public PrevCashIndex As Integer = -1

      Public Enum CASHEXIST
        OK = 0
        FOUND = 1
        NG = 2
      End Enum

      Public Class NodeData
        Public CurrentNode As TreeNode
        Public NodeCollection As TreeNodeCollection
        Public CurrentList As ListView.ListViewItemCollection
      End Class

      Public Function Add(ByVal node As TreeNode, ByVal lcol As ListView.ListViewItemCollection) As CASHEXIST
        ' A duplicate is detected by comparing each stored node's Text with the full path of the
        ' new node; the stored clone takes the full path as its Text for this.
        For Each ndd As NodeData In Cash
          If ndd.CurrentNode.Text = node.FullPath Then
            Return CASHEXIST.FOUND
          End If
        Next
        ' The duplicate check runs first, so a duplicate with an empty list still gives FOUND
        ' rather than NG.
        If lcol.Count > 0 Then
          Dim nodedata As NodeData = New NodeData()
          nodedata.CurrentNode = CType(node.Clone(), TreeNode)
          nodedata.CurrentNode.Text = node.FullPath
          ' A ListViewItemCollection needs an owning ListView. This unshown ListView owns the
          ' cloned items, so later edits to the source items do not reach the history.
          Dim liv As ListView = New ListView()
          nodedata.CurrentList = New ListView.ListViewItemCollection(liv)
          For Each lvi As ListViewItem In lcol
            nodedata.CurrentList.Add(CType(lvi.Clone, ListViewItem))
          Next
          Cash.Add(nodedata)
          ' The cursor jumps to the newest entry. Entries between the old cursor and the end are
          ' kept, not discarded.
          Me.CashIndex = Cash.Count - 1
          Return CASHEXIST.OK
        End If
        Return CASHEXIST.NG
      End Function

      Public Function Add(ByVal vtxt As String, ByVal lcol As ListView.ListViewItemCollection) As CASHEXIST
        For Each ndd As NodeData In Cash
          ' Stored Text may be a full path written by the TreeNode overload, so both overloads
          ' share one duplicate namespace.
          If ndd.CurrentNode.Text = vtxt Then
            Return CASHEXIST.FOUND
          End If
        Next
        If lcol.Count > 0 Then
          Dim nodedata As NodeData = New NodeData()
          nodedata.CurrentNode = New TreeNode()
          nodedata.CurrentNode.Text = vtxt
          Dim liv As ListView = New ListView()
          nodedata.CurrentList = New ListView.ListViewItemCollection(liv)
          For Each lvi As ListViewItem In lcol
            nodedata.CurrentList.Add(CType(lvi.Clone, ListViewItem))
          Next
          Cash.Add(nodedata)
          Me.CashIndex = Cash.Count - 1
          Return CASHEXIST.OK
        End If
        Return CASHEXIST.NG
      End Function

      Public Sub PrevCash()
        ' Clamps at 0 instead of going below the first entry; an empty history stays at -1.
        If Me.CashIndex > 0 Then
          Me.CashIndex -= 1
        ElseIf Cash.Count > 0 Then
          Me.CashIndex = 0
        End If
      End Sub

      Public Sub NextCash()
        ' With 3 entries and the cursor at 2, it stays at 2. With no entries, the cursor is set to
        ' Count - 1, which is -1.
        If Me.CashIndex >= Cash.Count - 1 Then
          Me.CashIndex = Cash.Count - 1
        Else
          Me.CashIndex += 1
        End If
      End Sub

      Public Function GetIndexList(ByVal index As Integer) As ListView.ListViewItemCollection
        ' With 3 entries, index 2 returns the third list and moves the cursor there. Index 3
        ' returns Nothing and leaves the cursor as it was.
        If Me.CashIndex <> -1 AndAlso index <= Cash.Count - 1 Then
          Dim nodedata As NodeData = CType(Cash.Item(index), NodeData)
          Me.CashIndex = index
          Return nodedata.CurrentList
        End If
        Return Nothing
      End Function

      Public Sub GetNowNode(ByRef node As TreeNode, ByRef lcol As ListView.ListViewItemCollection)
        If Me.CashIndex <> -1 Then
          Dim nodedata As NodeData = CType(Cash.Item(Me.CashIndex), NodeData)
          ' These are the stored objects themselves, so a caller's changes to them alter the
          ' history.
          node = nodedata.CurrentNode
          lcol = nodedata.CurrentList
        End If
      End Sub

      Public Sub GetNowList(ByRef lcol As ListView.ListViewItemCollection)
        If Me.CashIndex <> -1 Then
          Dim nodedata As NodeData = CType(Cash.Item(Me.CashIndex), NodeData)
          lcol = nodedata.CurrentList
        End If
      End Sub

    End Class
