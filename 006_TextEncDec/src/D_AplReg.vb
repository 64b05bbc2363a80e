' A dialog for editing the application list stored in table T_APLLIST. On load it reads the rows
' in AL_SORTNO order into the grid. Entries can be added from a file picker or by dropping a file,
' and rows can be moved up or down by swapping their sort numbers. OK passes whichever table is
' bound to the grid to the adapter's Update. SlideRow swaps in a rebuilt copy, so the saved table
' is not always the one loaded.
Imports GarvaNex.Common
Imports System.IO
Public Class D_AplReg
    ''' <summary>
    ''' Keeps the DataSet returned by the load query. After a row move the grid is bound to a copy
    ''' instead.
    ''' </summary>
    Private _ds As DataSet
    Private _dc As TcDbClassLite

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            If dgvList.DataSource IsNot Nothing Then
                ' Uses the bound table's row states to decide what is written, so rows added,
                ' edited, deleted or re-sorted since loading are all saved here.
                _dc.DataAdapterCe.Update(CType(dgvList.DataSource, DataTable))
                Me.DialogResult = DialogResult.OK
            Else
                ' A load that returned no DataSet leaves the grid unbound, so OK reports Abort
                ' instead of saving.
                Me.DialogResult = DialogResult.Abort
            End If
        Catch ex As Exception
            Me.DialogResult = DialogResult.Abort
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Created before Load runs, so the query in Load and the save in OK_Button_Click go
        ' through the same object.
        _dc = New TcDbClassLite(M_common.CONNECTION_STRING, "T_APLLIST")
        dgvList.RowHeadersWidth = 20
    End Sub

    Private Sub D_AplReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The ORDER BY makes grid neighbours also sort-order neighbours, which SlideRow relies
            ' on when swapping AL_SORTNO between adjacent rows.
            _ds = _dc.SelectData("SELECT * FROM T_APLLIST ORDER BY AL_SORTNO")
            If _ds IsNot Nothing Then
                dgvList.DataSource = _ds.Tables(0)
            Else
                Return
            End If

            Dim style As DataGridViewCellStyle = New DataGridViewCellStyle()
            style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvList.ColumnHeadersDefaultCellStyle = style

            ' Columns are set by position: 0 is AL_ID and 5 is AL_SORTNO (see btnAddList_Click), 1
            ' to 3 are the editable flag, display name and path.
            dgvList.Columns(0).Visible = False
            dgvList.Columns(1).HeaderText = "使用"
            dgvList.Columns(1).Width = 40
            dgvList.Columns(2).HeaderText = "表示名"
            dgvList.Columns(2).Width = 100
            dgvList.Columns(3).HeaderText = "起動パス"
            dgvList.Columns(3).Width = 210
            dgvList.Columns(4).Visible = False
            dgvList.Columns(5).Visible = False


        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnAddList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddList.Click
        Dim _dt As DataTable = CType(dgvList.DataSource, DataTable)
        Dim _dr As DataRow = _dt.NewRow()
        Dim _find As String = "", _drs As DataRow()
        ' An empty filter returns the table's current rows sorted by AL_ID, so the last one has
        ' the largest id. For ids 0, 3 and 7 the new row gets 8; an empty table starts at 0.
        _drs = _dt.Select(_find, "AL_ID")
        If _drs.Length > 0 Then
            _dr(0) = CInt(_drs(_drs.Length - 1)("AL_ID")) + 1
        Else
            _dr(0) = 0
        End If
        _dr(1) = True
        _dr(2) = txtDispName.Text.Trim()
        _dr(3) = txtAplFullPath.Text.Trim()
        _dr(4) = ""
        ' The new row goes after the highest sort number plus 10. For 10, 20 and 30 it gets 40.
        _drs = _dt.Select(_find, "AL_SORTNO")
        If _drs.Length > 0 Then
            _dr(5) = CInt(_drs(_drs.Length - 1)("AL_SORTNO")) + 10
        Else
            _dr(5) = 0
        End If

        ' The row is only added to the in-memory table; nothing reaches the database until OK.
        _dt.Rows.Add(_dr)

    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ofdApl.Multiselect = False
        'ダイアログを表示する
        If ofdApl.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtAplFullPath.Text = ofdApl.FileName
            ' An existing display name is kept. Otherwise "C:\Tools\calc.exe" yields "calc".
            If txtDispName.Text.Trim().Length = 0 Then
                txtDispName.Text = Path.GetFileNameWithoutExtension(txtAplFullPath.Text)
            End If
        End If

    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            ' With no current row this throws, and the empty Catch ignores it.
            If dgvList.CurrentRow.Index > 0 Then
                SlideRow(-1)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If dgvList.CurrentRow IsNot Nothing AndAlso dgvList.CurrentRow.Index < dgvList.Rows.Count - 1 Then
            SlideRow(1)
        End If
    End Sub

    ''' <summary>
    ''' Swaps AL_SORTNO of the current row and its neighbour, then rebinds a sorted copy. The rows
    ''' are taken from the grid's bound items, because a row deleted in the grid stays in the table
    ''' (hidden from the grid) until the save, so grid row i need not be table row i.
    ''' </summary>
    Private Sub SlideRow(ByVal ofset As Integer)
        ' Worked out before rebinding, because the current row is reset once DataSource changes.
        Dim _currRowIndex As Integer = dgvList.CurrentRow.Index + ofset

        Dim _dt As DataTable = CType(dgvList.DataSource, DataTable)
        Dim _dr1 As DataRow = CType(dgvList.CurrentRow.DataBoundItem, DataRowView).Row
        Dim _dr2 As DataRow = CType(dgvList.Rows(dgvList.CurrentRow.Index + ofset).DataBoundItem, DataRowView).Row
        Dim _cnt As Integer = CInt(_dr2("AL_SORTNO"))
        _dr2("AL_SORTNO") = _dr1("AL_SORTNO")
        _dr1("AL_SORTNO") = _cnt

        Dim _findDt As DataTable = _dt.Clone()
        Dim _findDv As DataView = New DataView(_dt)
        _findDv.Sort = "AL_SORTNO"
        ' Deleted rows are copied too, so their deletion still reaches the save.
        _findDv.RowStateFilter = DataViewRowState.CurrentRows Or DataViewRowState.Deleted

        ' ImportRow keeps each row's state and original values, so the adapter's Update on save
        ' still sees the edits, new rows, deleted rows and swapped sort numbers.
        For Each _drv As DataRowView In _findDv
            _findDt.ImportRow(_drv.Row)
        Next

        ' From here on the grid and OK_Button_Click use this copy, not _ds.Tables(0).
        dgvList.DataSource = _findDt

        dgvList.Rows(0).Selected = False
        dgvList.Rows(_currRowIndex).Selected = True
        ' Column 1 is used because column 0 is hidden and cannot be the current cell. Keeping the
        ' moved row current lets repeated presses keep moving it.
        dgvList.CurrentCell = dgvList.Rows(_currRowIndex).Cells(1)
    End Sub

    Private Sub txtAplFullPath_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtAplFullPath.DragDrop
        Try
            Dim sFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            ' Dropping several files is rejected with a warning and nothing is added.
            If sFiles.Length > 1 Then
                MessageBox.Show("ファイルは一つのみ選択してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End If
            txtAplFullPath.Text = sFiles(0)
            If txtDispName.Text.Trim().Length = 0 Then
                txtDispName.Text = Path.GetFileNameWithoutExtension(txtAplFullPath.Text.Trim())
            End If
            ' A drop adds the entry at once, without a separate press of the add button.
            btnAddList.PerformClick()
        Catch ex As Exception
            MessageBox.Show("システムI/Oエラー", "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub txtAplFullPath_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtAplFullPath.DragEnter
        ' Only file drops show the copy cursor; anything else is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub


End Class
