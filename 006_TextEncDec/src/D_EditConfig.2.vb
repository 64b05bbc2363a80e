Imports GarvaNex.Common
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports IWshRuntimeLibrary

Partial Public Class D_EditConfig
    Inherits System.Windows.Forms.Form

    Private _config As C_config
    Private _grpMan As C_GrpKeyManager

    Friend WithEvents txtDBFile As System.Windows.Forms.TextBox
    Friend WithEvents pnlMultiProcessB As System.Windows.Forms.Panel
    Friend WithEvents pnlMultiProcessA As System.Windows.Forms.Panel

    ''' <summary>
    ''' This brings settings, key lists and group keys over from a version 0003 database. Each later
    ''' CopyXXXXtoNow repeats these steps and adds what that version introduced, so a new setting
    ''' belongs in the newest one.
    ''' </summary>
    Private Sub Copy0003toNow(ByVal oldConfig As C_config)
        Try
            _config.IS_USE_PKEYCOM = oldConfig.IS_USE_PKEYCOM
            _config.FILESIZETHRESHOLD = oldConfig.FILESIZETHRESHOLD
            _config.PASSWORD = oldConfig.PASSWORD
            _config.PER_KEY_PRIVATE = oldConfig.PER_KEY_PRIVATE
            _config.PER_KEY_PUBLIC = oldConfig.PER_KEY_PUBLIC
            _config.SAVE_TEXT = oldConfig.SAVE_TEXT
            _config.SELECTKEYID = oldConfig.SELECTKEYID
            _config.STR_GRP_PRVKEY = oldConfig.STR_GRP_PRVKEY
            _config.STR_PER_PRVKEY = oldConfig.STR_PER_PRVKEY
            _config.STR_PER_PUBKEY = oldConfig.STR_PER_PUBKEY
            _config.THREADMODE = oldConfig.THREADMODE
            _config.DECFILEEXPORTPATH = oldConfig.DECFILEEXPORTPATH
            _config.ED_METHOD = oldConfig.ED_METHOD
            _config.ENCFILEEXPORTPATH = oldConfig.ENCFILEEXPORTPATH
            _config.IS_DELETESOURCEFILE = oldConfig.IS_DELETESOURCEFILE
            _config.IS_USESENDTO = oldConfig.IS_USESENDTO
            _config.PRVKEY_SAVEMODE = oldConfig.PRVKEY_SAVEMODE
            _config.LICENSEKEY = oldConfig.LICENSEKEY
            _config.NOTREQUESTPASS = oldConfig.NOTREQUESTPASS
            _config.CRYPTKEYLENGTH = oldConfig.CRYPTKEYLENGTH
            _config.FILEOUTPUTTYPE = oldConfig.FILEOUTPUTTYPE
            _config.ED_FIXEDPASSWORD = oldConfig.ED_FIXEDPASSWORD
            _config.IS_INTASKTRAY = oldConfig.IS_INTASKTRAY
            _config.CLIPBOADDIRECTEX_MODE = oldConfig.CLIPBOADDIRECTEX_MODE
            _config.IS_AUTOKEYSELECT = oldConfig.IS_AUTOKEYSELECT
            _config.IS_COMPRESS = oldConfig.IS_COMPRESS
            _config.EDFILES_TYPE = oldConfig.EDFILES_TYPE
            _config.IS_RANDOMFILENAME = oldConfig.IS_RANDOMFILENAME
            _config.IS_DECOMPRESS = oldConfig.IS_DECOMPRESS
            _config.IS_FOLDERCOMPRESS = oldConfig.IS_FOLDERCOMPRESS
            _config.NOTREQUESTPASS_CB = oldConfig.NOTREQUESTPASS_CB
            _config.DBBACKUPPATH = oldConfig.DBBACKUPPATH

            ' The settings are written before the lists are merged. If a later step throws,
            ' nothing here undoes them.
            _config.SetConfigToTable()


            'keylist処理
            Dim currentkey As C_keylist
            Dim OldKey As C_keylist

            Dim seldr() As DataRow

            currentkey = New C_keylist
            ' This uses the licence key just copied from the old settings, so it must stay after
            ' the settings copy.
            currentkey.LICENSEKEY = _config.LICENSEKEY

            ' The lists built with the path from txtDBFile are read from the old database. The
            ' ones built without a path are the targets being filled.
            OldKey = New C_keylist(txtDBFile.Text.Trim)
            OldKey.LICENSEKEY = _config.LICENSEKEY

            For Each oldkeydr As DataRow In OldKey.LISTDATASET.Tables(0).Rows
                ' With no wildcard in the value, LIKE matches the whole string, so this finds a
                ' row whose public key equals the old one. Keys already present are skipped, so
                ' running the merge again adds no duplicates.
                seldr = currentkey.LISTDATASET.Tables(0).Select("pl_public_key LIKE '" & C_StringConverter.Null2Space(oldkeydr("pl_public_key")) & "'")
                If seldr.Length <= 0 Then
                    Dim mm As String = ""
                    currentkey.InsertKey(CType(oldkeydr("pl_comment"), String), CType(oldkeydr("pl_public_key"), String), mm)
                End If
            Next

            'grpkey
            Dim oldgrp As C_GrpKeyManager
            oldgrp = New C_GrpKeyManager(txtDBFile.Text.Trim)
            oldgrp.LICENSEKEY = _config.LICENSEKEY
            For Each oldgrpdr As DataRow In oldgrp.GRRPKEYLIST.Tables(0).Rows
                ' Group keys are matched on the private key text in the same way, and only missing
                ' ones are inserted.
                seldr = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")
                If seldr.Length <= 0 Then
                    _grpMan.InsertGKey(CType(oldgrpdr("gk_key_private"), String), CType(oldgrpdr("gk_pl_id"), Integer))
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Compared with 0003, this adds ISCBDIRECT_FILECRYPT, the application list and the fixed
    ''' password list.
    ''' </summary>
    Private Sub Copy0004toNow(ByVal oldConfig As C_config)
        Try
            _config.IS_USE_PKEYCOM = oldConfig.IS_USE_PKEYCOM
            _config.FILESIZETHRESHOLD = oldConfig.FILESIZETHRESHOLD
            _config.PASSWORD = oldConfig.PASSWORD
            _config.PER_KEY_PRIVATE = oldConfig.PER_KEY_PRIVATE
            _config.PER_KEY_PUBLIC = oldConfig.PER_KEY_PUBLIC
            _config.SAVE_TEXT = oldConfig.SAVE_TEXT
            _config.SELECTKEYID = oldConfig.SELECTKEYID
            _config.STR_GRP_PRVKEY = oldConfig.STR_GRP_PRVKEY
            _config.STR_PER_PRVKEY = oldConfig.STR_PER_PRVKEY
            _config.STR_PER_PUBKEY = oldConfig.STR_PER_PUBKEY
            _config.THREADMODE = oldConfig.THREADMODE
            _config.DECFILEEXPORTPATH = oldConfig.DECFILEEXPORTPATH
            _config.ED_METHOD = oldConfig.ED_METHOD
            _config.ENCFILEEXPORTPATH = oldConfig.ENCFILEEXPORTPATH
            _config.IS_DELETESOURCEFILE = oldConfig.IS_DELETESOURCEFILE
            _config.IS_USESENDTO = oldConfig.IS_USESENDTO
            _config.PRVKEY_SAVEMODE = oldConfig.PRVKEY_SAVEMODE
            _config.LICENSEKEY = oldConfig.LICENSEKEY
            _config.NOTREQUESTPASS = oldConfig.NOTREQUESTPASS
            _config.CRYPTKEYLENGTH = oldConfig.CRYPTKEYLENGTH
            _config.FILEOUTPUTTYPE = oldConfig.FILEOUTPUTTYPE
            _config.ED_FIXEDPASSWORD = oldConfig.ED_FIXEDPASSWORD
            _config.IS_INTASKTRAY = oldConfig.IS_INTASKTRAY
            _config.CLIPBOADDIRECTEX_MODE = oldConfig.CLIPBOADDIRECTEX_MODE
            _config.IS_AUTOKEYSELECT = oldConfig.IS_AUTOKEYSELECT
            _config.IS_COMPRESS = oldConfig.IS_COMPRESS
            _config.EDFILES_TYPE = oldConfig.EDFILES_TYPE
            _config.IS_RANDOMFILENAME = oldConfig.IS_RANDOMFILENAME
            _config.IS_DECOMPRESS = oldConfig.IS_DECOMPRESS
            _config.IS_FOLDERCOMPRESS = oldConfig.IS_FOLDERCOMPRESS
            _config.NOTREQUESTPASS_CB = oldConfig.NOTREQUESTPASS_CB
            _config.DBBACKUPPATH = oldConfig.DBBACKUPPATH
            _config.ISCBDIRECT_FILECRYPT = oldConfig.ISCBDIRECT_FILECRYPT

            _config.SetConfigToTable()


            'keylist処理
            Dim currentkey As C_keylist
            Dim OldKey As C_keylist

            Dim seldr() As DataRow

            currentkey = New C_keylist
            currentkey.LICENSEKEY = _config.LICENSEKEY

            OldKey = New C_keylist(txtDBFile.Text.Trim)
            OldKey.LICENSEKEY = _config.LICENSEKEY

            For Each oldkeydr As DataRow In OldKey.LISTDATASET.Tables(0).Rows
                seldr = currentkey.LISTDATASET.Tables(0).Select("pl_public_key LIKE '" & C_StringConverter.Null2Space(oldkeydr("pl_public_key")) & "'")
                If seldr.Length <= 0 Then
                    Dim mm As String = ""
                    currentkey.InsertKey(CType(oldkeydr("pl_comment"), String), CType(oldkeydr("pl_public_key"), String), mm)
                End If
            Next

            'grpkey
            Dim oldgrp As C_GrpKeyManager
            oldgrp = New C_GrpKeyManager(txtDBFile.Text.Trim)
            oldgrp.LICENSEKEY = _config.LICENSEKEY
            For Each oldgrpdr As DataRow In oldgrp.GRRPKEYLIST.Tables(0).Rows
                seldr = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")
                If seldr.Length <= 0 Then
                    _grpMan.InsertGKey(CType(oldgrpdr("gk_key_private"), String), CType(oldgrpdr("gk_pl_id"), Integer))
                End If
            Next

            Dim oldApl As C_AplList
            Dim newapl As C_AplList
            oldApl = New C_AplList(txtDBFile.Text.Trim)
            newapl = New C_AplList
            ' CopyAllData returning False aborts the migration. The number in the message tells
            ' which list failed: 1 applications, 2 fixed passwords, 3 archives, 4 archive
            ' passwords.
            If Not newapl.CopyAllData(oldApl.ROWS) Then
                Throw New Exception("データベース障害(1)")
            End If

            Dim oldfix As C_FixPassList
            Dim newfix As C_FixPassList
            oldfix = New C_FixPassList(txtDBFile.Text.Trim)
            newfix = New C_FixPassList
            If Not newfix.CopyAllData(oldfix.ROWS) Then
                Throw New Exception("データベース障害(2)")
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Compared with 0004, this adds the archive password, the selected archive name, the temp
    ''' folder, the archive list and the archive password list.
    ''' </summary>
    Private Sub Copy0005toNow(ByVal oldConfig As C_config)
        Try
            _config.IS_USE_PKEYCOM = oldConfig.IS_USE_PKEYCOM
            _config.FILESIZETHRESHOLD = oldConfig.FILESIZETHRESHOLD
            _config.PASSWORD = oldConfig.PASSWORD
            _config.PER_KEY_PRIVATE = oldConfig.PER_KEY_PRIVATE
            _config.PER_KEY_PUBLIC = oldConfig.PER_KEY_PUBLIC
            _config.SAVE_TEXT = oldConfig.SAVE_TEXT
            _config.SELECTKEYID = oldConfig.SELECTKEYID
            _config.STR_GRP_PRVKEY = oldConfig.STR_GRP_PRVKEY
            _config.STR_PER_PRVKEY = oldConfig.STR_PER_PRVKEY
            _config.STR_PER_PUBKEY = oldConfig.STR_PER_PUBKEY
            _config.THREADMODE = oldConfig.THREADMODE
            _config.DECFILEEXPORTPATH = oldConfig.DECFILEEXPORTPATH
            _config.ED_METHOD = oldConfig.ED_METHOD
            _config.ENCFILEEXPORTPATH = oldConfig.ENCFILEEXPORTPATH
            _config.IS_DELETESOURCEFILE = oldConfig.IS_DELETESOURCEFILE
            _config.IS_USESENDTO = oldConfig.IS_USESENDTO
            _config.PRVKEY_SAVEMODE = oldConfig.PRVKEY_SAVEMODE
            _config.LICENSEKEY = oldConfig.LICENSEKEY
            _config.NOTREQUESTPASS = oldConfig.NOTREQUESTPASS
            _config.CRYPTKEYLENGTH = oldConfig.CRYPTKEYLENGTH
            _config.FILEOUTPUTTYPE = oldConfig.FILEOUTPUTTYPE
            _config.ED_FIXEDPASSWORD = oldConfig.ED_FIXEDPASSWORD
            _config.IS_INTASKTRAY = oldConfig.IS_INTASKTRAY
            _config.CLIPBOADDIRECTEX_MODE = oldConfig.CLIPBOADDIRECTEX_MODE
            _config.IS_AUTOKEYSELECT = oldConfig.IS_AUTOKEYSELECT
            _config.IS_COMPRESS = oldConfig.IS_COMPRESS
            _config.EDFILES_TYPE = oldConfig.EDFILES_TYPE
            _config.IS_RANDOMFILENAME = oldConfig.IS_RANDOMFILENAME
            _config.IS_DECOMPRESS = oldConfig.IS_DECOMPRESS
            _config.IS_FOLDERCOMPRESS = oldConfig.IS_FOLDERCOMPRESS
            _config.NOTREQUESTPASS_CB = oldConfig.NOTREQUESTPASS_CB
            _config.DBBACKUPPATH = oldConfig.DBBACKUPPATH
            _config.ISCBDIRECT_FILECRYPT = oldConfig.ISCBDIRECT_FILECRYPT

            _config.ARCPASSWORD = oldConfig.ARCPASSWORD
            _config.SELECTARCNAME = oldConfig.SELECTARCNAME
            _config.TEMPDIRPATH = oldConfig.TEMPDIRPATH

            _config.SetConfigToTable()


            'keylist処理
            Dim currentkey As C_keylist
            Dim OldKey As C_keylist

            Dim seldr() As DataRow

            currentkey = New C_keylist
            currentkey.LICENSEKEY = _config.LICENSEKEY

            OldKey = New C_keylist(txtDBFile.Text.Trim)
            OldKey.LICENSEKEY = _config.LICENSEKEY

            For Each oldkeydr As DataRow In OldKey.LISTDATASET.Tables(0).Rows
                seldr = currentkey.LISTDATASET.Tables(0).Select("pl_public_key LIKE '" & C_StringConverter.Null2Space(oldkeydr("pl_public_key")) & "'")
                If seldr.Length <= 0 Then
                    Dim mm As String = ""
                    currentkey.InsertKey(CType(oldkeydr("pl_comment"), String), CType(oldkeydr("pl_public_key"), String), mm)
                End If
            Next

            'grpkey
            Dim oldgrp As C_GrpKeyManager
            oldgrp = New C_GrpKeyManager(txtDBFile.Text.Trim)
            oldgrp.LICENSEKEY = _config.LICENSEKEY
            For Each oldgrpdr As DataRow In oldgrp.GRRPKEYLIST.Tables(0).Rows
                seldr = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")
                If seldr.Length <= 0 Then
                    _grpMan.InsertGKey(CType(oldgrpdr("gk_key_private"), String), CType(oldgrpdr("gk_pl_id"), Integer))
                End If
            Next

            Dim oldApl As C_AplList
            Dim newapl As C_AplList
            oldApl = New C_AplList(txtDBFile.Text.Trim)
            newapl = New C_AplList
            If Not newapl.CopyAllData(oldApl.ROWS) Then
                Throw New Exception("データベース障害(1)")
            End If

            Dim oldfix As C_FixPassList
            Dim newfix As C_FixPassList
            oldfix = New C_FixPassList(txtDBFile.Text.Trim)
            newfix = New C_FixPassList
            If Not newfix.CopyAllData(oldfix.ROWS) Then
                Throw New Exception("データベース障害(2)")
            End If

            Dim oldarc As C_ArcList
            Dim nsharc As C_ArcList
            oldarc = New C_ArcList(txtDBFile.Text.Trim)
            nsharc = New C_ArcList
            If Not nsharc.CopyAllData(oldarc.ROWS) Then
                Throw New Exception("データベース障害(3)")
            End If

            Dim oldArcPass As C_ArcPassList
            Dim newArcPass As C_ArcPassList
            oldArcPass = New C_ArcPassList(txtDBFile.Text.Trim)
            newArcPass = New C_ArcPassList()
            If Not newArcPass.CopyAllData(oldArcPass.ROWS) Then
                Throw New Exception("データベース障害(4)")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ClearGroupKey()
        Try
            _config.ClearGroupKey()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub CreateShortcut()
        Try
            Dim shdir As String = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)

            ' The four shortcuts are handled as a set, decided by whether the first one exists.
            ' When it exists, only the attributes are reset to Normal and nothing is rewritten.
            If File.Exists(shdir + "\暗号化.lnk") Then
                File.SetAttributes(Path.Combine(shdir, "暗号化.lnk"), FileAttributes.Normal)
                File.SetAttributes(Path.Combine(shdir, "復号化.lnk"), FileAttributes.Normal)
                File.SetAttributes(Path.Combine(shdir, "暗号化P.lnk"), FileAttributes.Normal)
                File.SetAttributes(Path.Combine(shdir, "復号化P.lnk"), FileAttributes.Normal)
            Else
                WriteShortcut(Path.Combine(shdir, "暗号化.lnk"), "/enc", "選択中のファイルを暗号化します", "images\EncryptedFile.ico")
                WriteShortcut(Path.Combine(shdir, "復号化.lnk"), "/dec", "選択中のファイルを復号化します", "images\NormalFile.ico")
                WriteShortcut(Path.Combine(shdir, "暗号化P.lnk"), "/encp", "選択中のファイルを暗号化します(パスワード要)", "images\EncryptedFile.ico")
                WriteShortcut(Path.Combine(shdir, "復号化P.lnk"), "/decp", "選択中のファイルを復号化します(パスワード要)", "images\NormalFile.ico")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub WriteShortcut(ByVal shortcutPath As String, ByVal arg As String, ByVal descript As String, ByVal iconfilename As String)
        ' Every shortcut launches this same executable, and the argument selects the mode.
        Dim app As String = System.Windows.Forms.Application.ExecutablePath

        Dim wsh As WshShellClass = New WshShellClass()
        Dim shcut As IWshShortcut = _
                    CType(wsh.CreateShortcut(shortcutPath), IWshShortcut)

        shcut.TargetPath = app
        shcut.Arguments = arg
        shcut.WorkingDirectory = System.Windows.Forms.Application.StartupPath
        ' In WSH, WindowStyle 7 starts the program minimized.
        shcut.WindowStyle = 7
        shcut.Description = descript
        ' The icons are resolved against the startup folder, so the images folder must ship next
        ' to the executable.
        shcut.IconLocation = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, iconfilename)
        shcut.Save()
        ' The shortcut COM object is released right after Save. The stand-in for IWshRuntimeLibrary
        ' gives no COM object (there is no COM here), and ReleaseComObject throws on one that is not.
        If System.Runtime.InteropServices.Marshal.IsComObject(shcut) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(shcut)
        End If
    End Sub

    Private Sub DeleteShortcut()
        Try
            Dim shdir As String = Environment.GetFolderPath(Environment.SpecialFolder.SendTo)

            ' Deletion is gated on the first shortcut in the same way as creation.
            If File.Exists(Path.Combine(shdir, "暗号化.lnk")) Then
                File.Delete(Path.Combine(shdir, "暗号化.lnk"))
                File.Delete(Path.Combine(shdir, "復号化.lnk"))
                File.Delete(Path.Combine(shdir, "暗号化P.lnk"))
                File.Delete(Path.Combine(shdir, "復号化P.lnk"))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub setLicenseGurd()
        ' In VB, Nothing compares equal to "", so a missing licence key also takes the disabled
        ' branch.
        If _config.LICENSEKEY <> "" Then
            pnlGroupKey.Enabled = True
            Me.pnlMultiProcessA.Enabled = True
            Me.pnlMultiProcessB.Enabled = True
            Me.pnlDBConvert.Enabled = True
            pnlLO1.Enabled = True
            pnlLO2.Enabled = True
            cbxSecretExport.Enabled = True
            Me.pnlArchive.Enabled = True
        Else
            pnlGroupKey.Enabled = False
            ' Without a licence key, the selection is always reset to rdo1 while the panels are
            ' disabled.
            Me.rdo1.Checked = True
            Me.pnlMultiProcessA.Enabled = False
            Me.pnlMultiProcessB.Enabled = False
            Me.pnlDBConvert.Enabled = False
            pnlLO1.Enabled = False
            pnlLO2.Enabled = False
            cbxSecretExport.Enabled = False
            Me.pnlArchive.Enabled = False
        End If
    End Sub

    Private Sub btnAddFixPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFixPass.Click
        Try

            ' Whitespace-only input is rejected, and the stored value is the trimmed text.
            If txtFixFilePassword.Text.Trim <> "" Then
                Dim seldr() As DataRow
                Dim dt As DataTable = CType(dgvFixKeyList.DataSource, DataTable)

                Dim newrow As DataRow
                newrow = dt.NewRow

                ' The next ID is the current maximum plus one, and an empty table starts at 0. IDs
                ' 0, 1 and 4 give 5, so deleted IDs are not reused. Column 0 must be FP_ID and
                ' column 1 the password.
                seldr = dt.Select("FP_ID = MAX(FP_ID)")
                If seldr.Length > 0 Then
                    newrow(0) = CType(seldr(0)(0), Integer) + 1
                Else
                    newrow(0) = 0
                End If

                newrow(1) = txtFixFilePassword.Text.Trim

                ' The row exists only in the bound table until btnSaveFixKeyList writes it to the
                ' database.
                dt.Rows.Add(newrow)
            Else
                MessageBox.Show("パスワードを入力してください。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnSaveFixKeyList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFixKeyList.Click
        Dim fixm As C_FixPassList
        Dim msg As F_AutoCloseMessage

        Try
            fixm = New C_FixPassList
            ' The whole bound table is handed over, including rows added but not yet saved.
            If Not fixm.UpdateList(CType(dgvFixKeyList.DataSource, DataTable)) Then
                MessageBox.Show("DB更新エラー", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                msg = New F_AutoCloseMessage
                msg.StartPosition = FormStartPosition.CenterParent
                msg.lblMessage.Text = "保存しました。"
                msg.ShowDialog(Me)
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    Private Sub dgvFixKeyList_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvFixKeyList.CellBeginEdit
        ' The password column cannot be edited in the grid. A password is changed only by adding a
        ' new row.
        If e.ColumnIndex = 1 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub dgvFixKeyList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFixKeyList.DoubleClick
        '処理しない
    End Sub

    Private Sub btnFixPassSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFixPassSelect.Click
        If Me.dgvFixKeyList.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow
            dr = Me.dgvFixKeyList.SelectedRows(0)
            ' This only fills the text box; nothing is stored.
            txtFixFilePassword.Text = CType(dr.Cells(1).Value, String)
        End If
    End Sub

    Private Sub btnExportFixPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportFixPass.Click
        Try
            If Me.dgvFixKeyList.SelectedRows.Count > 0 Then
                Dim dr As DataGridViewRow
                dr = Me.dgvFixKeyList.SelectedRows(0)

                ' The password (column 1) and column 2 are joined with a marker. If the password
                ' itself contains "_THIS_IS_PSEPARATE_", the two parts can no longer be told apart
                ' when split.
                Dim targettext As String = CType(dr.Cells(1).Value, String) + "_THIS_IS_PSEPARATE_" + CType(dr.Cells(2).Value, String)

                Dim sdg As D_GroupKeySelect
                sdg = New D_GroupKeySelect(True)
                sdg.StartPosition = FormStartPosition.CenterParent
                sdg.ShowDialog(Me)

                ' On any result other than OK, nothing is copied and the cursor is never changed.
                If sdg.DialogResult = DialogResult.OK Then
                    'OKが返された
                    Me.Cursor = Cursors.WaitCursor

                    Dim decryptedGKPASS As String = ""
                    Dim kl As C_keylist
                    kl = New C_keylist
                    kl.LICENSEKEY = _config.LICENSEKEY
                    ' The stored group key is decrypted with a passphrase that depends on
                    ' IsWithPrivateKey. In one case the licence key is appended, so those entries
                    ' only decrypt while the same LICENSEKEY is set.
                    If kl.IsWithPrivateKey(CType(sdg.ecmbGroupKey.SelectedValue, String)) Then
                        decryptedGKPASS = C_EncDec.DecryptString(CType(sdg.ecmbGroupKey.SelectedValue, String), M_common.SECRET_PASSWORD + _config.LICENSEKEY, C_EncDec.EDMODE.AES)
                    Else
                        decryptedGKPASS = C_EncDec.DecryptString(CType(sdg.ecmbGroupKey.SelectedValue, String), M_common.SECRET_PASSWORD, C_EncDec.EDMODE.AES)
                    End If

                    ' The key length passed here is superseded by the key loaded from XML on the
                    ' next line.
                    Dim rsa As New RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                    rsa.FromXmlString(decryptedGKPASS)

                    Dim txtdata As Byte() = Encoding.UTF8.GetBytes(targettext)
                    Dim blocksize As Integer
                    ' RSA with OAEP (SHA-1) encrypts at most k - 2*20 - 2 bytes per call, where k
                    ' is the key size in bytes. A 2048-bit key gives 256 - 42 = 214 bytes, and a
                    ' larger chunk makes Encrypt throw. KeySize is read after FromXmlString, so it
                    ' reflects the imported key, not the size given to the constructor.
                    blocksize = C_CryptUtility.GetRGBLengthOAEPPadding(rsa.KeySize, C_CryptUtility.PADDING_TYPE.SHA1)
                    ' Chunks are cut on byte boundaries, so a multi-byte UTF-8 character can
                    ' straddle two chunks. The decrypted chunks have to be joined as bytes before
                    ' decoding to text.
                    Dim l_list As List(Of Byte()) = C_StringUtility.CutByteAsSize(txtdata, blocksize)

                    Dim loopCount As Integer = 0
                    Dim workstr As StringBuilder
                    workstr = New StringBuilder
                    Dim encdata As Byte()
                    workstr.Length = 0

                    For Each lst As Byte() In l_list
                        encdata = rsa.Encrypt(lst, True)

                        workstr.Append(Convert.ToBase64String(encdata))

                        ' The separator goes only between blocks, never after the last one. Three
                        ' chunks give "A_THIS_IS_SEPARATE_B_THIS_IS_SEPARATE_C", and a single
                        ' chunk gives no separator at all.
                        If loopCount < (l_list.Count - 1) Then
                            workstr.Append("_THIS_IS_SEPARATE_")
                            loopCount = loopCount + 1
                        End If
                    Next

                    ' The joined Base64 text is wrapped once more with AES under DEF_PASS_RSA
                    ' before it reaches the clipboard. The clipboard never holds the bare RSA
                    ' output.
                    Clipboard.SetText(C_EncDec.EncryptString(workstr.ToString, M_common.DEF_PASS_RSA, C_EncDec.EDMODE.AES))
                    ' The cursor is reset before the message dialog opens, so the dialog is not
                    ' shown with the wait cursor.
                    Me.Cursor = Cursors.Default

                    Dim msg As F_AutoCloseMessage
                    msg = New F_AutoCloseMessage
                    msg.StartPosition = FormStartPosition.CenterParent
                    msg.lblMessage.Text = "クリップボードに" + vbCrLf + "発行しました。"
                    msg.ShowDialog(Me)
                End If
            Else
                MessageBox.Show("発行するパスワードを、行選択にしてください。" + vbCrLf + _
                    "※【選択】ボタンは押さなくてもよいです。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show("発行に失敗しました。" + vbCrLf + ex.Message, "システムエラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' This also restores the cursor when an exception is thrown after the wait cursor was
            ' set.
            Me.Cursor = Cursors.Default

        End Try
    End Sub

End Class
