Imports GarvaNex.Common
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports IWshRuntimeLibrary

Partial Public Class D_EditConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The settings object this dialog edits. Handlers change its properties as the user works, and
    ''' nothing reaches the database until SetConfigToTable is called on it. OK_Button_Click saves
    ''' it for the whole dialog. btnSet_Click and btnLicenseInstall_Click save their single value
    ''' through a separate C_config and then copy that value here, so the final save does not write
    ''' the old value back.
    ''' </summary>
    Private _config As C_config
    ''' <summary>
    ''' Group key manager for the current database. btnLicenseInstall_Click keeps its LICENSEKEY
    ''' equal to _config.LICENSEKEY. The migration merges old group keys into it, and
    ''' btnReExport_Click reads private keys from it.
    ''' </summary>
    Private _grpMan As C_GrpKeyManager

    ''' <summary>
    ''' Path of the older database being imported. btnSelect_Click fills it and btnImport_Click
    ''' checks that the file exists. Each CopyXXXXtoNow then reopens the trimmed path once for every
    ''' list it reads.
    ''' </summary>
    Friend WithEvents txtDBFile As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both multi-process panels are switched on and off together with the other licence-bound
    ''' controls in setLicenseGurd.
    ''' </summary>
    Friend WithEvents pnlMultiProcessB As System.Windows.Forms.Panel
    Friend WithEvents pnlMultiProcessA As System.Windows.Forms.Panel

    ''' <summary>
    ''' This brings settings, key lists and group keys over from a version 0003 database. Each later
    ''' CopyXXXXtoNow repeats these steps and adds what that version introduced, so a new setting
    ''' belongs in the newest one.
    ''' </summary>
    Private Sub Copy0003toNow(ByVal oldConfig As C_config)
        ' The catch only rethrows. Any failure goes up to btnImport_Click, which resets the cursor
        ' and shows the message.
        Try
            ' Every setting that a 0003 database knows is copied over the current value, so the
            ' import replaces what was set before. Settings that 0003 lacks, such as
            ' ISCBDIRECT_FILECRYPT and the archive settings, keep their current values.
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
            ' The old licence key replaces the current one. All list objects below are given this
            ' copied value.
            _config.LICENSEKEY = oldConfig.LICENSEKEY
            _config.NOTREQUESTPASS = oldConfig.NOTREQUESTPASS
            ' The old key length is taken over too, so later key generation and the RSA objects
            ' built from CRYPTKEYLENGTH use it.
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

            ' Holds each Select result and is reused by both merge loops. An empty array means no
            ' matching row was found.
            Dim seldr() As DataRow

            currentkey = New C_keylist
            ' This uses the licence key just copied from the old settings, so it must stay after
            ' the settings copy.
            currentkey.LICENSEKEY = _config.LICENSEKEY

            ' The lists built with the path from txtDBFile are read from the old database. The
            ' ones built without a path are the targets being filled.
            OldKey = New C_keylist(txtDBFile.Text.Trim)
            ' The old list is given the same licence key as the current one.
            OldKey.LICENSEKEY = _config.LICENSEKEY

            For Each oldkeydr As DataRow In OldKey.LISTDATASET.Tables(0).Rows
                ' With no wildcard in the value, LIKE matches the whole string, so this finds a
                ' row whose public key equals the old one. Keys already present are skipped, so
                ' running the merge again adds no duplicates.
                seldr = currentkey.LISTDATASET.Tables(0).Select("pl_public_key LIKE '" & C_StringConverter.Null2Space(oldkeydr("pl_public_key")) & "'")
                ' Only a key with no match is inserted. A key that is already present keeps its
                ' current comment, even if the old row's comment differs.
                If seldr.Length <= 0 Then
                    Dim mm As String = ""
                    ' Only the comment and the public key are passed on. Any other column of the
                    ' old row is not carried over.
                    currentkey.InsertKey(CType(oldkeydr("pl_comment"), String), CType(oldkeydr("pl_public_key"), String), mm)
                End If
            Next

            'grpkey
            Dim oldgrp As C_GrpKeyManager
            ' The group keys are read from the old database through the same trimmed path.
            oldgrp = New C_GrpKeyManager(txtDBFile.Text.Trim)
            oldgrp.LICENSEKEY = _config.LICENSEKEY
            For Each oldgrpdr As DataRow In oldgrp.GRRPKEYLIST.Tables(0).Rows
                ' Group keys are matched on the private key text in the same way, and only missing
                ' ones are inserted.
                seldr = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")
                If seldr.Length <= 0 Then
                    ' The key list ID stored with the old group key is passed unchanged, so the
                    ' new row keeps the ID value it had in the old database.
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
        ' The key and group key merges match Copy0003toNow. The settings block differs only by
        ' ISCBDIRECT_FILECRYPT.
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

            ' As in Copy0003toNow, the settings are saved before any list is touched.
            _config.SetConfigToTable()


            'keylist処理
            Dim currentkey As C_keylist
            Dim OldKey As C_keylist

            Dim seldr() As DataRow

            ' This list works on the current database and receives the keys that are missing
            ' there.
            currentkey = New C_keylist
            currentkey.LICENSEKEY = _config.LICENSEKEY

            ' This list reads the old database named in txtDBFile.
            OldKey = New C_keylist(txtDBFile.Text.Trim)
            OldKey.LICENSEKEY = _config.LICENSEKEY

            For Each oldkeydr As DataRow In OldKey.LISTDATASET.Tables(0).Rows
                ' Public keys are matched exactly as in Copy0003toNow, and keys already present
                ' are skipped.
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
                ' Group keys are matched on the private key text and inserted only when missing.
                seldr = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")
                If seldr.Length <= 0 Then
                    _grpMan.InsertGKey(CType(oldgrpdr("gk_key_private"), String), CType(oldgrpdr("gk_pl_id"), Integer))
                End If
            Next

            Dim oldApl As C_AplList
            Dim newapl As C_AplList
            ' The application list is read from the old database. The list built without a path is
            ' the current one, which receives the rows.
            oldApl = New C_AplList(txtDBFile.Text.Trim)
            newapl = New C_AplList
            ' CopyAllData returning False aborts the migration. The number in the message tells
            ' which list failed: 1 applications, 2 fixed passwords, 3 archives, 4 archive
            ' passwords.
            If Not newapl.CopyAllData(oldApl.ROWS) Then
                Throw New Exception("データベース障害(1)")
            End If

            ' No per-row check for existing passwords is made here. Whether rows are appended or
            ' replaced is decided by CopyAllData.
            Dim oldfix As C_FixPassList
            Dim newfix As C_FixPassList
            oldfix = New C_FixPassList(txtDBFile.Text.Trim)
            newfix = New C_FixPassList
            ' A failure here stops the migration. The settings, keys, group keys and application
            ' list written before this point stay in place.
            If Not newfix.CopyAllData(oldfix.ROWS) Then
                Throw New Exception("データベース障害(2)")
            End If


        Catch ex As Exception
            ' Rethrown to btnImport_Click, which shows the message and restores the cursor.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Compared with 0004, this adds the archive password, the selected archive name, the temp
    ''' folder, the archive list and the archive password list.
    ''' </summary>
    Private Sub Copy0005toNow(ByVal oldConfig As C_config)
        ' This does everything Copy0004toNow does and then copies the two archive lists.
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

            ' These three settings exist only from 0005 onwards. Imports from older databases
            ' leave the current values unchanged.
            _config.ARCPASSWORD = oldConfig.ARCPASSWORD
            _config.SELECTARCNAME = oldConfig.SELECTARCNAME
            _config.TEMPDIRPATH = oldConfig.TEMPDIRPATH

            ' As in the older routines, the settings are saved before any list is copied.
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

            ' The archive list exists only in 0005. If this copy fails, number 3 is reported and
            ' the archive password list after it is not copied.
            Dim oldarc As C_ArcList
            Dim newarc As C_ArcList
            oldarc = New C_ArcList(txtDBFile.Text.Trim)
            newarc = New C_ArcList
            If Not newarc.CopyAllData(oldarc.ROWS) Then
                Throw New Exception("データベース障害(3)")
            End If

            ' This is the last step. When it fails with number 4, everything before it has already
            ' been written.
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

    ''' <summary>
    ''' Thin wrapper around _config.ClearGroupKey. Any exception reaches the caller, and
    ''' btnLicenseInstall_Click shows it.
    ''' </summary>
    Private Sub ClearGroupKey()
        Try
            _config.ClearGroupKey()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Called from OK_Button_Click after the settings are saved. GetShortcutFolder supplies the
    ''' SendTo folder and creates one if the system has none.
    ''' </summary>
    Private Sub CreateShortcut()
        Try
            Dim shdir As String = GetShortcutFolder(Environment.SpecialFolder.SendTo)

            ' The four shortcuts are handled as a set, decided by whether the first one exists.
            ' When it exists, only the attributes are reset to Normal and nothing is rewritten.
            If File.Exists(shdir + "\暗号化.lnk") Then
                ' Normal clears any read-only or hidden flag on the existing shortcuts. If one of
                ' the other three is missing, SetAttributes throws FileNotFoundException, which
                ' reaches OK_Button_Click and keeps the dialog open.
                File.SetAttributes(Path.Combine(shdir, "暗号化.lnk"), FileAttributes.Normal)
                File.SetAttributes(Path.Combine(shdir, "復号化.lnk"), FileAttributes.Normal)
                File.SetAttributes(Path.Combine(shdir, "暗号化P.lnk"), FileAttributes.Normal)
                File.SetAttributes(Path.Combine(shdir, "復号化P.lnk"), FileAttributes.Normal)
            Else
                ' Each shortcut gets its own mode argument: /enc and /dec, then /encp and /decp
                ' for the variants that need a password. Each also gets a tooltip text and an icon
                ' path relative to the startup folder.
                WriteShortcut(Path.Combine(shdir, "暗号化.lnk"), "/enc", "選択中のファイルを暗号化します", "images\EncryptedFile.ico")
                WriteShortcut(Path.Combine(shdir, "復号化.lnk"), "/dec", "選択中のファイルを復号化します", "images\NormalFile.ico")
                WriteShortcut(Path.Combine(shdir, "暗号化P.lnk"), "/encp", "選択中のファイルを暗号化します(パスワード要)", "images\EncryptedFile.ico")
                WriteShortcut(Path.Combine(shdir, "復号化P.lnk"), "/decp", "選択中のファイルを復号化します(パスワード要)", "images\NormalFile.ico")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes one .lnk file through the Windows Script Host object model. It is used for the four
    ''' SendTo shortcuts and for the startup shortcut.
    ''' </summary>
    Private Sub WriteShortcut(ByVal shortcutPath As String, ByVal arg As String, ByVal descript As String, ByVal iconfilename As String)
        ' Every shortcut launches this same executable, and the argument selects the mode.
        Dim app As String = System.Windows.Forms.Application.ExecutablePath

        ' The shell object builds the shortcut only in memory. Nothing is written to disk until
        ' Save.
        Dim wsh As WshShellClass = New WshShellClass()
        ' CreateShortcut with a path ending in .lnk returns a shortcut object whose properties are
        ' filled in below. When a file already exists at that path, Save overwrites it.
        Dim shcut As IWshShortcut = _
                    CType(wsh.CreateShortcut(shortcutPath), IWshShortcut)

        shcut.TargetPath = app
        shcut.Arguments = arg
        ' The working directory is the executable's folder, the same folder the icon paths are
        ' resolved against.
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

    ''' <summary>
    ''' Called from OK_Button_Click when SendTo use is switched off.
    ''' </summary>
    Private Sub DeleteShortcut()
        Try
            Dim shdir As String = GetShortcutFolder(Environment.SpecialFolder.SendTo)

            ' Deletion is gated on the first shortcut in the same way as creation.
            If File.Exists(Path.Combine(shdir, "暗号化.lnk")) Then
                ' File.Delete does not throw for a file that does not exist. Once the first
                ' shortcut is found, the other three are removed even if some of them are already
                ' gone.
                File.Delete(Path.Combine(shdir, "暗号化.lnk"))
                File.Delete(Path.Combine(shdir, "復号化.lnk"))
                File.Delete(Path.Combine(shdir, "暗号化P.lnk"))
                File.Delete(Path.Combine(shdir, "復号化P.lnk"))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables all licence-bound controls in one place, so installing and uninstalling
    ''' the key leave the same set of panels in step.
    ''' </summary>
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
                ' The grid must be bound to a DataTable. Any other DataSource makes this cast
                ' throw, and the catch below reports it.
                Dim dt As DataTable = CType(dgvFixKeyList.DataSource, DataTable)

                Dim newrow As DataRow
                newrow = dt.NewRow

                ' The next ID is the current maximum plus one, and an empty table starts at 0. IDs
                ' 0, 1 and 4 give 5, so deleted IDs are not reused. Column 0 must be FP_ID and
                ' column 1 the password.
                seldr = dt.Select("FP_ID = MAX(FP_ID)")
                If seldr.Length > 0 Then
                    ' Example: with FP_IDs 0, 1 and 4, the MAX filter returns the row with ID 4,
                    ' and the new row gets 5.
                    newrow(0) = CType(seldr(0)(0), Integer) + 1
                Else
                    newrow(0) = 0
                End If

                ' Existing passwords are not checked here, so the same text can be added twice as
                ' two rows with different IDs.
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
            ' A new C_FixPassList writes the bound table to the database. Its Boolean result
            ' decides which message is shown.
            fixm = New C_FixPassList
            ' The whole bound table is handed over, including rows added but not yet saved.
            If Not fixm.UpdateList(CType(dgvFixKeyList.DataSource, DataTable)) Then
                ' After a failed update the bound table is left as it is, so the user can try the
                ' save again.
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
            ' Cancelling in CellBeginEdit stops the cell from entering edit mode, so the typed
            ' value never reaches the bound table.
            e.Cancel = True
        End If
    End Sub

    Private Sub dgvFixKeyList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFixKeyList.DoubleClick
        '処理しない
    End Sub

    Private Sub btnFixPassSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFixPassSelect.Click
        If Me.dgvFixKeyList.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow
            ' Only the first selected row is used when several rows are selected.
            dr = Me.dgvFixKeyList.SelectedRows(0)
            ' This only fills the text box; nothing is stored.
            txtFixFilePassword.Text = CType(dr.Cells(1).Value, String)
        End If
    End Sub

    Private Sub btnExportFixPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportFixPass.Click, btnArcPassExport.Click
        Try
            ' The archive password tab's 発行 issues its own list in the same way.
            Dim dgv As DataGridView = If(sender Is btnArcPassExport, dgvArcPassList, dgvFixKeyList)
            ' A row must be selected. A current cell alone does not count, which is why the
            ' message below tells the user to select a row.
            If dgv.SelectedRows.Count > 0 Then
                Dim dr As DataGridViewRow
                dr = dgv.SelectedRows(0)

                ' The password (column 1) and column 2 are joined with a marker. If the password
                ' itself contains "_THIS_IS_PSEPARATE_", the two parts can no longer be told apart
                ' when split.
                Dim targettext As String = CType(dr.Cells(1).Value, String) + "_THIS_IS_PSEPARATE_" + C_StringConverter.Null2Space(dr.Cells(2).Value)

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
                        ' The combo's SelectedValue is itself the encrypted private key text.
                        ' Decrypting it gives the RSA key XML.
                        decryptedGKPASS = C_EncDec.DecryptString(CType(sdg.ecmbGroupKey.SelectedValue, String), M_common.SECRET_PASSWORD + _config.LICENSEKEY, C_EncDec.EDMODE.AES)
                    Else
                        decryptedGKPASS = C_EncDec.DecryptString(CType(sdg.ecmbGroupKey.SelectedValue, String), M_common.SECRET_PASSWORD, C_EncDec.EDMODE.AES)
                    End If

                    ' The key length passed here is superseded by the key loaded from XML on the
                    ' next line.
                    Dim rsa As New RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                    ' The XML holds the private parameters as well. Encrypt uses only the public
                    ' part of the key.
                    rsa.FromXmlString(decryptedGKPASS)

                    ' The text is encoded as UTF-8 so that the import can decode the joined blocks
                    ' the same way.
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

                    ' Counts the separators already appended. Comparing it with l_list.Count - 1
                    ' leaves the last block without one.
                    Dim loopCount As Integer = 0
                    Dim workstr As StringBuilder
                    workstr = New StringBuilder
                    Dim encdata As Byte()
                    workstr.Length = 0

                    For Each lst As Byte() In l_list
                        ' True selects OAEP padding, which matches RSA.Decrypt(BK, True) in
                        ' btnInportFixPass_Click. A block encrypted with one padding mode cannot
                        ' be decrypted with the other.
                        encdata = rsa.Encrypt(lst, True)

                        ' Each encrypted block becomes Base64, so the separator text cannot appear
                        ' inside a block.
                        workstr.Append(Convert.ToBase64String(encdata))

                        ' The separator goes only between blocks, never after the last one. Three
                        ' chunks give "A_THIS_IS_SEPARATE_B_THIS_IS_SEPARATE_C", and a single
                        ' chunk gives no separator at all.
                        If loopCount < (l_list.Count - 1) Then
                            ' This marker must be the same text that btnInportFixPass_Click splits
                            ' on. Changing it on one side breaks import of anything exported by
                            ' the other.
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

                    ' The message closes on its own and is centred on this dialog.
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

#Region "保存して終了"
    ''' <summary>
    ''' 保存して終了: every setting on the tabs goes back into C_config and is saved. The password,
    ''' the licence key and the lists have their own buttons and are saved there.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Each tab's controls are copied into _config in turn. A single SetConfigToTable then
        ' writes them all.
        Try
            '自分の鍵(鍵そのものは生成・削除時に _config へ)
            If rdoAES.Checked Then
                ' Any choice other than AES, including none, stores DPAPI.
                _config.PRVKEY_SAVEMODE = C_config.SAVE_MODE.AES
            Else
                _config.PRVKEY_SAVEMODE = C_config.SAVE_MODE.DPAPI
            End If

            '暗号方式と強度
            If rdoDesMethod.Checked Then
                ' The checks run in order DES, then 3DES. If neither is checked, AES is stored.
                _config.ED_METHOD = C_config.FILEEDMODE.DES
            ElseIf rdo3DesMethod.Checked Then
                _config.ED_METHOD = C_config.FILEEDMODE.TRPLDES
            Else
                _config.ED_METHOD = C_config.FILEEDMODE.AES
            End If
            ' The trackbar value is stored as it is. trbKeyLength_Validating rounds it to a
            ' multiple of 256 when the trackbar is validated.
            _config.CRYPTKEYLENGTH = trbKeyLength.Value
            ' Whatever is in the text box at closing becomes the fixed password, and an empty box
            ' stores "". btnFixPassSelect_Click and btnGeneratePassword_Click only change the box,
            ' so they take effect through this line.
            _config.ED_FIXEDPASSWORD = txtFixFilePassword.Text.Trim

            '基本
            _config.TEMPDIRPATH = txtTempDirPath.Text.Trim
            ' FIX or SAME when their button is checked, otherwise EVERYTIME.
            If rdoFixOutput.Checked Then
                _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.FIX
            ElseIf rdoSameOutput.Checked Then
                _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.SAME
            Else
                _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.EVERYTIME
            End If
            ' The export paths are stored as trimmed text. Whether the folders exist is not
            ' checked here.
            _config.ENCFILEEXPORTPATH = txtEncFilePath.Text.Trim
            _config.DECFILEEXPORTPATH = txtDecFilePath.Text.Trim
            _config.NOTREQUESTPASS = cbxNotRequestPass.Checked
            _config.IS_DELETESOURCEFILE = cbxIsdelSrcFile.Checked
            _config.IS_USESENDTO = cbxIsUseSendTo.Checked

            '便利
            _config.IS_INTASKTRAY = cbxOnTaskTray.Checked
            _config.NOTREQUESTPASS_CB = cbxNotRequestPassCB.Checked
            ' NONE or AUTOENC when their button is checked, otherwise AUTODEC.
            If rdoModeIdle.Checked Then
                _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.NONE
            ElseIf rdoModeAutoEnc.Checked Then
                _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTOENC
            Else
                _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTODEC
            End If
            _config.ISCBDIRECT_FILECRYPT = cbxIsCBDirect_FileCopy.Checked

            '更に便利・暗号化対象・単位の拡張
            _config.IS_AUTOKEYSELECT = cbxAutoKeySelect.Checked
            _config.IS_COMPRESS = cbxCompress.Checked
            _config.IS_RANDOMFILENAME = cbxRandomFileName.Checked
            _config.IS_DECOMPRESS = cbxDeCompress.Checked
            _config.IS_FOLDERCOMPRESS = cbxFolderProc.Checked
            ' PACKING or SELFFOLDER when checked, otherwise SELFFILE. cbxCompress_CheckedChanged
            ' forces SELFFILE whenever compression is off.
            If rdoPackFile.Checked Then
                _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.PACKING
            ElseIf rdoSelfFolder.Checked Then
                _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.SELFFOLDER
            Else
                _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.SELFFILE
            End If

            '公開鍵暗号方式の利便性向上
            If rdoAuto.Checked Then
                ' The final Else also covers rdo1. setLicenseGurd checks rdo1 when there is no
                ' licence key, so an unlicensed save stores ONE_FIX.
                _config.THREADMODE = C_config.THREAD_MODE.AUTO
            ElseIf rdo2.Checked Then
                _config.THREADMODE = C_config.THREAD_MODE.TWO_FIX
            ElseIf rdo4.Checked Then
                _config.THREADMODE = C_config.THREAD_MODE.FOUR_FIX
            Else
                _config.THREADMODE = C_config.THREAD_MODE.ONE_FIX
            End If
            ' The numeric box holds a Decimal. CLng rounds a fractional value to the nearest whole
            ' number, with halves going to the even one.
            _config.FILESIZETHRESHOLD = CLng(numFileSizeThreashhold.Value)

            'アーカイバ(選択したアーカイバは【選択・保存】で _config へ)
            _config.ARCPASSWORD = txtArcPassword.Text.Trim

            'データベース管理
            _config.DBBACKUPPATH = txtBackupFolder.Text.Trim

            ' The settings are written before the shortcut work. If shortcut creation fails, the
            ' settings are already saved and the dialog stays open with the error.
            _config.SetConfigToTable()

            '送るメニュー
            If cbxIsUseSendTo.Checked Then
                CreateShortcut()
            Else
                DeleteShortcut()
            End If

            ' Setting DialogResult to OK lets the caller tell a save from a cancel before the form
            ' closes.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "自分の鍵の設定"
    Private Sub cbxUsePersonal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxUsePersonal.CheckedChanged
        If cbxUsePersonal.Checked Then
            ' Checking the box only re-enables the panel. A key cleared earlier does not come
            ' back, so a new one must be generated.
            pnlPrivate.Enabled = True
        Else
            ' The key is deleted; 保存して終了 makes it final.
            _config.STR_PER_PUBKEY = ""
            _config.STR_PER_PRVKEY = ""
            pnlPrivate.Enabled = False
            ' Export is disabled because no key is left to export.
            btnExport.Enabled = False
        End If
    End Sub

    Private Sub btnMakeSecKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeSecKey.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The pair has the key length chosen on the 暗号方式と強度 tab and is kept by 保存して終了.
            Dim rsa As New RSACryptoServiceProvider(trbKeyLength.Value)
            ' ToXmlString(False) holds only the public parameters and ToXmlString(True) includes
            ' the private ones. Both stay in _config until it is saved.
            _config.STR_PER_PUBKEY = rsa.ToXmlString(False)
            _config.STR_PER_PRVKEY = rsa.ToXmlString(True)
            ' Export becomes possible as soon as a key pair exists in _config, before it is saved.
            btnExport.Enabled = True
            ' The cursor is reset before the message so that the message is not shown with the
            ' wait cursor. The Finally block covers the failure path.
            Me.Cursor = Cursors.Default

            showMessage("鍵を生成しました。" & vbCrLf & "【保存して終了】で確定します。")
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Try
            Dim prvKey As String = ""
            '秘密鍵はチェック時のみ
            If cbxSecretExport.Checked Then prvKey = _config.STR_PER_PRVKEY
            ' The public key is always exported, and the private key only when the box is ticked.
            ' The empty third argument is where btnCreat_Click passes the key's comment.
            If ExportKey(_config.STR_PER_PUBKEY, prvKey, "") Then
                showMessage("エクスポートしました。")
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCreat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreat.Click
        Try
            ' InputBox returns "" when it is cancelled, so Cancel and a blank entry both end here.
            Dim coment As String = InputBox("鍵の説明を入力してください。", "鍵の説明入力", "", -1, -1).Trim
            If coment = "" Then
                MessageBox.Show("生成を中止しました。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The group key is saved at once, whichever button closes the dialog.
            Dim rsa As New RSACryptoServiceProvider(trbKeyLength.Value)
            ' A new pair of the length chosen on the trackbar is generated for every group key.
            Dim pubKey As String = rsa.ToXmlString(False)
            Dim prvKey As String = rsa.ToXmlString(True)
            ' When saving fails, nothing is exported and the new key is discarded.
            If Not _config.SaveGroupKey(coment, pubKey, prvKey) Then
                MessageBox.Show("DB更新エラー", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return
            End If
            ' The group key list is refreshed so the new key appears before the export dialog
            ' opens.
            Me.setGrpKeyList()
            Me.Cursor = Cursors.Default

            ' If the export fails or is cancelled after the save, the key still stays in the
            ' database.
            If ExportKey(pubKey, prvKey, coment) Then
                showMessage("生成・エクスポートしました。")
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnReExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReExport.Click
        Try
            ' With nothing selected, CStr gives Nothing or "", and both cases are caught by the
            ' check below.
            Dim plId As String = CStr(ecmbGrpPrivate.SelectedValue)
            If plId Is Nothing OrElse plId = "" Then
                MessageBox.Show("エクスポートする鍵を選択してください。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            Dim kl As New C_keylist
            kl.LICENSEKEY = _config.LICENSEKEY
            ' A value that is not numeric makes CInt throw, and the catch reports it.
            kl.SELECTID = CInt(plId)
            ' GetGrpKeyId loads the private key for this ID into _grpMan, so it must run before
            ' GrpPrivateKey is read.
            _grpMan.GetGrpKeyId(plId)
            ' The public key and comment come from the key list and the private key from the group
            ' manager. Both are looked up by the same ID.
            If ExportKey(kl.SELECTED_KEY, _grpMan.GrpPrivateKey, kl.SELECTKEY_COMMENT) Then
                showMessage("エクスポートしました。")
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "起動パスワード設定"
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Try
            ' A blank entry clears the password; any other has to fit the chosen strength.
            Dim reason As C_StringUtility.CPA_REASON
            ' AndAlso skips the check for a blank entry. Otherwise the password needs at least 6
            ' characters and must fit the character set selected in ecmbLevel. The call fills
            ' reason to say which rule failed.
            If txtPassword.Text <> "" AndAlso Not C_StringUtility.CheckPasswordAppropriate(txtPassword.Text, 6, CType(ecmbLevel.SelectedValue, C_StringUtility.CHARSET), reason) Then
                ' A length failure gets its own message. Every other reason is reported as not
                ' matching the chosen strength.
                If reason = C_StringUtility.CPA_REASON.LENGTH_ERR Then
                    MessageBox.Show("パスワードは6文字以上で入力してください。", "処理確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("選択した強度に適合しないパスワードです。", "処理確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                Return
            End If

            ' Saved at once, without the other changes of the dialog.
            Dim conf As New C_config
            conf.PASSWORD = txtPassword.Text
            conf.SetConfigToTable()
            ' The value is copied back into _config so that a later 保存して終了, which writes all of
            ' _config, keeps the new password.
            _config.PASSWORD = conf.PASSWORD
            ' The box is cleared, so the password does not stay on screen after it has been set.
            txtPassword.Text = ""

            If _config.PASSWORD = "" Then
                showMessage("パスワードを消去しました。")
            Else
                showMessage("パスワードを設定しました。")
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "データベース管理"
    Private Sub btnOpenBackupFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenBackupFolder.Click
        selectFolder(txtBackupFolder, "バックアップ先のフォルダを選択")
    End Sub

    Private Sub btnDBBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBBackup.Click
        Try
            ' Directory.Exists returns False for empty text, so an unset folder is caught here as
            ' well.
            If Not Directory.Exists(txtBackupFolder.Text.Trim) Then
                MessageBox.Show("バックアップ先のフォルダを選択してください。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            '上書き保存
            Dim bkFile As String = Path.Combine(txtBackupFolder.Text.Trim, Path.GetFileName(NOWDBFILE))
            ' The backup keeps the live database's file name. Overwrite set to True replaces an
            ' earlier backup with the same name in that folder.
            File.Copy(NOWDBFILE, bkFile, True)
            ' The copy is left as an uninstall leaves it: no licence key, no group key in use.
            Dim bkConfig As New C_config(bkFile)
            ' Only the copy is changed. The live database keeps its licence key and group keys.
            bkConfig.LICENSEKEY = ""
            bkConfig.SetConfigToTable()
            bkConfig.ClearGroupKey()
            Me.Cursor = Cursors.Default

            showMessage("バックアップしました。")
        Catch ex As Exception
            MessageBox.Show("バックアップに失敗しました。" + vbCrLf + ex.Message, "システムエラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Try
            ofdFileSelect.Title = "取込データベースの選択"
            ' Only files named TEDDB_*.sdf are listed, which matches the names btnImport_Click
            ' accepts.
            ofdFileSelect.Filter = "データベースファイル|TEDDB_*.sdf"
            ' The dialog starts at the file already in the box.
            ofdFileSelect.FileName = txtDBFile.Text.Trim
            If ofdFileSelect.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtDBFile.Text = ofdFileSelect.FileName
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            If Not File.Exists(txtDBFile.Text.Trim) Then
                MessageBox.Show("取込元のデータベースファイルを選択してください。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The old database is opened before its name is checked, so any existing file is
            ' opened, even one the Select below then rejects.
            Dim oldConfig As New C_config(txtDBFile.Text.Trim)
            ' The version is the XXXX of TEDDB_XXXX.sdf.
            Select Case Path.GetFileNameWithoutExtension(txtDBFile.Text.Trim).ToUpper()
                ' Each supported version has its own copy routine. For example,
                ' D:\old\teddb_0004.sdf becomes TEDDB_0004 after upper-casing and runs
                ' Copy0004toNow.
                Case "TEDDB_0001" : Copy0001toNow(oldConfig)
                Case "TEDDB_0002" : Copy0002toNow(oldConfig)
                Case "TEDDB_0003" : Copy0003toNow(oldConfig)
                Case "TEDDB_0004" : Copy0004toNow(oldConfig)
                Case "TEDDB_0005" : Copy0005toNow(oldConfig)
                Case Else
                    ' The cursor is reset before the message so that it is not shown with the wait
                    ' cursor. The Finally block resets it again.
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("取込できないファイルです。" & vbCrLf & "TEDDB_XXXX.sdfというファイルを指定します。", "処理確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return
            End Select

            '取込んだ設定を表示
            Me.initCntrl()
            ' The controls are reloaded from the imported settings, so the dialog shows the values
            ' now in the database.
            Me.Cursor = Cursors.Default
            showMessage("取込完了。")
        Catch ex As Exception
            MessageBox.Show("取込に失敗しました。" + vbCrLf + ex.Message, "システムエラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "カスタマイズ"
    Private Sub trbKeyLength_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles trbKeyLength.Validating
        ' Key lengths go in steps of 256, from 1024 to 4096.
        trbKeyLength.Value = ((trbKeyLength.Value + 128) \ 256) * 256
        ' Integer division rounds to the nearest step. For example, 1100 gives (1228 \ 256) * 256
        ' = 4 * 256 = 1024, and 1200 gives 5 * 256 = 1280. All three labels then show the stored
        ' value.
        lblKeyLength.Text = trbKeyLength.Value.ToString()
        lblKeyLengthP.Text = lblKeyLength.Text
        lblKeyLengthG.Text = lblKeyLength.Text
    End Sub

    Private Sub txtFixFilePassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFixFilePassword.Validating
        ' The text is measured in Shift_JIS bytes against the box's MaxLength, so a full-width
        ' character counts as two bytes.
        If C_ByteLength.CheckByteLength(txtFixFilePassword.Text, txtFixFilePassword.MaxLength, C_ByteLength.CHAR_CODE.SJIS) = False Then
            '入力文字が長すぎます
            MessageBox.Show("入力文字が長すぎます" & vbCrLf & "半角64字、全角/日本語32字までです", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            ' Cancelling the validation keeps the focus in the box until the text fits.
            e.Cancel = True
        End If
    End Sub

    Private Sub btnGeneratePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePassword.Click
        ' The length comes from nudGenerateNum. The password only fills the box until 保存して終了 or 追加
        ' stores it.
        txtFixFilePassword.Text = C_RandomString.Create(CInt(nudGenerateNum.Value))
    End Sub

    Private Sub btnTempPathGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTempPathGet.Click
        selectFolder(txtTempDirPath, "テンポラリ作業フォルダを選択")
    End Sub

    Private Sub btnEncPathGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncPathGet.Click
        selectFolder(txtEncFilePath, "暗号化したファイルの出力先を選択")
    End Sub

    Private Sub btnDecPathGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecPathGet.Click
        selectFolder(txtDecFilePath, "復号化したファイルの出力先を選択")
    End Sub

    Private Sub btnEncDecSamePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncDecSamePath.Click
        ' Copies the text as it is. The two paths are not linked afterwards.
        txtDecFilePath.Text = txtEncFilePath.Text
    End Sub

    Private Sub btnRegStartup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegStartup.Click
        ' The icon argument is the executable's own file name. WriteShortcut combines it with the
        ' startup folder, so the shortcut shows the program's icon. An existing startup shortcut
        ' is overwritten.
        Try
            ' The startup shortcut starts the program in the tray (/stup).
            WriteShortcut(Path.Combine(GetShortcutFolder(Environment.SpecialFolder.Startup), "Ｑクリプト.lnk"), "/stup", "本ソフトウェアを常駐で起動します", _
                          Path.GetFileName(System.Windows.Forms.Application.ExecutablePath))
            showMessage("スタートアップに登録しました。")
        Catch ex As Exception
            MessageBox.Show("登録に失敗しました。" + vbCrLf + ex.Message, "システムエラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDelStartup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelStartup.Click
        Try
            Dim stup As String = Path.Combine(GetShortcutFolder(Environment.SpecialFolder.Startup), "Ｑクリプト.lnk")
            ' Deleting only when the file exists means the success message appears even when there
            ' was nothing to remove.
            If File.Exists(stup) Then File.Delete(stup)
            showMessage("スタートアップから削除しました。")
        Catch ex As Exception
            MessageBox.Show("削除に失敗しました。" + vbCrLf + ex.Message, "システムエラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub cbxCompress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCompress.CheckedChanged
        ' ② and ③ need compression; without it only ① is left.
        rdoSelfFolder.Enabled = cbxCompress.Checked
        rdoPackFile.Enabled = cbxCompress.Checked
        If Not cbxCompress.Checked Then rdoSelfFile.Checked = True
    End Sub
#End Region

#Region "アーカイバ管理"
    Private Sub btnArcAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArcAdd.Click
        Try
            ofdFileSelect.Title = "統合アーカイバDLLの選択"
            ofdFileSelect.Filter = "統合アーカイバDLL|*.dll"
            ' The file name is cleared so that the dialog does not reuse the database file name
            ' from btnSelect_Click.
            ofdFileSelect.FileName = ""
            If ofdFileSelect.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim dt As DataTable = CType(dgvArcList.DataSource, DataTable)
                Dim newrow As DataRow = dt.NewRow
                ' The next ID is the current maximum plus one; [0] stands for none selected.
                Dim seldr() As DataRow = dt.Select("AC_ID = MAX(AC_ID)")
                If seldr.Length > 0 Then
                    newrow(0) = CType(seldr(0)(0), Integer) + 1
                Else
                    ' An empty list starts at 1, because 0 is kept for the built-in zip shown by
                    ' btnJSUse_Click.
                    newrow(0) = 1
                End If
                ' The API name starts as the DLL's name and can be edited in the list.
                newrow(1) = Path.GetFileNameWithoutExtension(ofdFileSelect.FileName)
                ' Column 2 starts with the same name as column 1 and can be edited in the grid
                ' before saving.
                newrow(2) = Path.GetFileNameWithoutExtension(ofdFileSelect.FileName)
                ' Column 3 holds the full DLL path. btnArcSelect_Click reads it.
                newrow(3) = ofdFileSelect.FileName
                dt.Rows.Add(newrow)
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnArcSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArcSelect.Click
        Try
            Dim arcm As New C_ArcList
            ' The grid is saved first, so added rows and edited names are stored before the
            ' selection is taken. A failed save returns without changing the selection.
            If Not arcm.UpdateList(CType(dgvArcList.DataSource, DataTable)) Then
                MessageBox.Show("DB更新エラー", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return
            End If
            ' The choice is saved by 保存して終了.
            If dgvArcList.SelectedRows.Count > 0 Then
                Dim dr As DataGridViewRow = dgvArcList.SelectedRows(0)
                ' The full DLL path from column 3 is stored, not the displayed name.
                _config.SELECTARCNAME = CStr(dr.Cells(3).Value)
                ' Example: a row with ID 2 and path C:\arc\abc.dll shows "[2] abc".
                lblSelectArcName.Text = "[" & CStr(dr.Cells(0).Value) & "] " & Path.GetFileNameWithoutExtension(_config.SELECTARCNAME)
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnJSUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJSUse.Click
        ' Back to the built-in zip; saved by 保存して終了.
        _config.SELECTARCNAME = ""
        ' "[0] " is the same label form as btnArcSelect_Click uses, with ID 0 and no name.
        lblSelectArcName.Text = "[0] "
    End Sub

    Private Sub btnAddArcPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddArcPass.Click
        Try
            If txtArcPassword.Text.Trim <> "" Then
                Dim dt As DataTable = CType(dgvArcPassList.DataSource, DataTable)
                Dim newrow As DataRow = dt.NewRow
                Dim seldr() As DataRow = dt.Select("AP_ID = MAX(AP_ID)")
                If seldr.Length > 0 Then
                    newrow(0) = CType(seldr(0)(0), Integer) + 1
                Else
                    ' Unlike the archive list, an empty archive password list starts at 0.
                    newrow(0) = 0
                End If
                ' The trimmed text is stored. Duplicates are not checked, just as with the fixed
                ' password list.
                newrow(1) = txtArcPassword.Text.Trim
                ' Saved to the database by btnSaveArcPass.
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

    Private Sub btnSaveArcPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveArcPass.Click
        Try
            Dim arcpm As New C_ArcPassList
            ' The whole bound table is written, including rows added but not yet saved.
            If Not arcpm.UpdateList(CType(dgvArcPassList.DataSource, DataTable)) Then
                MessageBox.Show("DB更新エラー", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                showMessage("保存しました。")
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnUseArcPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseArcPass.Click
        If Me.dgvArcPassList.SelectedRows.Count > 0 Then
            ' This only fills the text box; 保存して終了 stores it.
            txtArcPassword.Text = CType(Me.dgvArcPassList.SelectedRows(0).Cells(1).Value, String)
        End If
    End Sub

    Private Sub btnMakeArcPAss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeArcPAss.Click
        ' The length comes from nudArcPassLength. The result only fills the box.
        txtArcPassword.Text = C_RandomString.Create(CInt(nudArcPassLength.Value))
    End Sub
#End Region

#Region "ライセンス管理"
    Private Sub btnLicenseInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLicenseInstall.Click
        Try
            Dim conf As C_config
            ' A blank licence box means uninstall. Any other text is checked before it is
            ' installed.
            If txtLicense.Text.Trim = "" Then
                'アンインストール
                _config.LICENSEKEY = ""
                ' The group key is cleared right after the key is removed from _config.
                Me.ClearGroupKey()
                ' A fresh C_config writes the licence key at once, without the dialog's other
                ' unsaved changes.
                conf = New C_config
                conf.LICENSEKEY = ""
                conf.SetConfigToTable()
                ' _grpMan is kept in step, so later group key work in this dialog uses the same
                ' (now empty) licence key.
                _grpMan.LICENSEKEY = ""
                ' Disables the licence-bound panels and resets the thread mode choice to rdo1.
                Me.setLicenseGurd()
                showMessage("ライセンスキーを" & vbCrLf & "アンインストールしました。")
            ElseIf LicenseCheck.LicenseServer.Check(txtLicense.Text.Trim) Then
                ' Only a key the vendor's check accepts is installed.
                _config.LICENSEKEY = txtLicense.Text.Trim
                conf = New C_config
                ' The accepted key is written at once and also kept in _config, so 保存して終了 writes
                ' the same value again.
                conf.LICENSEKEY = _config.LICENSEKEY
                conf.SetConfigToTable()
                ' _grpMan gets the new key before setLicenseGurd enables the group key panel.
                _grpMan.LICENSEKEY = _config.LICENSEKEY
                Me.setLicenseGurd()
                showMessage("ライセンスキーを" & vbCrLf & "インストールしました。")
            Else
                MessageBox.Show("ライセンスキーが正しくありません。", "処理確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub pbxLinkShareRegLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxLinkShareRegLink.Click
        'ライセンスキーのお求め(ホームページ)
        Try
            ' Process.Start with a web address opens it in the default browser. A failure is shown
            ' in the message box below.
            System.Diagnostics.Process.Start("http://homepage.example/APL/QCrypt/")
        Catch ex As Exception
            MessageBox.Show("ブラウザの起動に失敗しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "共通"
    ''' <summary>自動で閉じるメッセージを表示</summary>
    Private Sub showMessage(ByVal message As String)
        ' A modal message that closes on its own, centred on this dialog. Most handlers use it
        ' after a successful action.
        Dim msg As New F_AutoCloseMessage
        msg.StartPosition = FormStartPosition.CenterParent
        msg.lblMessage.Text = message
        msg.ShowDialog(Me)
    End Sub

    ''' <summary>フォルダを選択してテキストボックスへ</summary>
    Private Sub selectFolder(ByVal txt As TextBox, ByVal description As String)
        Try
            Me.fbdFolder.Description = description
            ' ExportKey narrows the root to the documents folder; folders are chosen from anywhere.
            Me.fbdFolder.RootFolder = Environment.SpecialFolder.Desktop
            Me.fbdFolder.ShowNewFolderButton = True
            ' The dialog opens at the folder already in the box, when there is one.
            Me.fbdFolder.SelectedPath = txt.Text.Trim
            ' On Cancel the box keeps its previous text.
            If Me.fbdFolder.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txt.Text = Me.fbdFolder.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー" + vbCrLf + ex.Message, "処理確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>ショートカットを置くフォルダ(送る・スタートアップ)</summary>
    ''' <remarks>
    ''' Mono has no SendTo or Startup folder (GetFolderPath gives ""): the shortcuts then go to a
    ''' folder of that name in the user's application data folder.
    ''' </remarks>
    Private Function GetShortcutFolder(ByVal folder As Environment.SpecialFolder) As String
        Dim shdir As String = Environment.GetFolderPath(folder)
        ' Example: when no Startup folder is reported, the shortcut goes to a folder named Startup
        ' inside the application data folder, since folder.ToString() gives the enum member's
        ' name.
        If shdir = "" Then
            shdir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), folder.ToString())
            ' CreateDirectory does nothing when the folder already exists, so repeated calls are
            ' harmless.
            Directory.CreateDirectory(shdir)
        End If
        Return shdir
    End Function
#End Region

End Class
