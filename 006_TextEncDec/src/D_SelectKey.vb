''' <summary>
''' A dialog that lets the user choose between a common key, a personal key or a key from an
''' imported list, and saves that choice to the configuration. Load creates the config and key list,
''' binds the grid, preselects a radio button from the stored settings and hides options that have
''' no data. Radio changes set IS_USE_PKEYCOM and SELECTKEYID, grid clicks store a key ID, and OK
''' persists the result. The handlers use _config and _keylist, which are created only in Load.
''' </summary>
Public Class D_SelectKey
    Private _config As C_config
    Private _keylist As C_keylist

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub dgvList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvList.CellClick
        ' Header clicks arrive with RowIndex -1 and are ignored; otherwise column 0 of the clicked
        ' row becomes the key ID.
        If e.RowIndex >= 0 Then
            _config.SELECTKEYID = CInt(_keylist.LISTDATASET.Tables(0).Rows(e.RowIndex).Item(0))
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Common key saves directly. Any other choice with an ID of 0 or more calls SetUsingId
        ' first. Import with ID -1 warns the user and keeps the dialog open, while personal with
        ' ID -1 saves.
        If Not rdoCommonKey.Checked Then
            If _config.SELECTKEYID >= 0 Then
                _config.SetUsingId()
            ElseIf rdoImportKey.Checked Then
                MessageBox.Show("リストから鍵を選択してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If
        _config.SetConfigToTable()
        MessageBox.Show("選択した鍵に設定しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub D_SelectKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _config = New C_config
            _keylist = New C_keylist
            dgvList.RowHeadersVisible = False
            dgvList.ColumnHeadersVisible = False

            dgvList.DataSource = _keylist.LISTDATASET.Tables(0)
            ' Clearing the current cell leaves no row highlighted that SELECTKEYID doesn't
            ' reflect.
            dgvList.CurrentCell = Nothing
            ' A stored ID of 0 or more takes precedence; otherwise the common key is chosen when
            ' its flag is set or there is no personal public key.
            If _config.SELECTKEYID >= 0 Then
                rdoImportKey.Checked = True
            ElseIf _config.IS_USE_PKEYCOM Or _config.STR_PER_PUBKEY.Length = 0 Then
                rdoCommonKey.Checked = True
            Else
                rdoPersonal.Checked = True
            End If
            If _config.STR_PER_PUBKEY Is Nothing Then
                rdoPersonal.Visible = False
            ElseIf _config.STR_PER_PUBKEY.Length <= 0 Then
                rdoPersonal.Visible = False
            End If
            If _keylist.LISTDATASET.Tables(0).Rows.Count <= 0 Then
                rdoImportKey.Visible = False
                lblText.Visible = False
                dgvList.Visible = False
            End If
        Catch ex As Exception
            ' Any failure during setup closes the dialog with Abort instead of OK or Cancel.
            DialogResult = DialogResult.Abort
            Me.Close()
        End Try
    End Sub

    Private Sub rdo_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCommonKey.CheckedChanged, rdoImportKey.CheckedChanged, rdoPersonal.CheckedChanged
        If rdoCommonKey.Checked Then
            _config.IS_USE_PKEYCOM = True
            _config.SELECTKEYID = -1
            lblText.Visible = False
            dgvList.Visible = False
        ElseIf rdoPersonal.Checked Then
            _config.IS_USE_PKEYCOM = False
            _config.SELECTKEYID = -1
            lblText.Visible = False
            dgvList.Visible = False
        Else
            ' This branch leaves SELECTKEYID unchanged, so a row ID loaded or clicked earlier
            ' stays in effect.
            _config.IS_USE_PKEYCOM = False
            lblText.Visible = True
            dgvList.Visible = True
        End If
    End Sub
End Class
