' The key jobs: D_KeyManager (import, apply, delete) and the main window's text encryption with the
' personal and group keys. Two temporary copies of the template database stand for two installs
' (My.Settings.DataBasePath switches between them); key files come from the settings dialog's own
' export. The dialogs and the main window are driven through their event handlers, the main window
' loaded as its Load does (initData, initCntrl) without its command-line part. Every modal dialog
' is answered from a timer; licensed paths get their licence key from the test's own call.
Namespace Global.TextEncDec

    ''' <summary>
    ''' xUnit creates a new instance for each test and calls Dispose after it. The constructor
    ''' therefore builds fresh database copies and saves the shared settings, and Dispose puts them
    ''' back.
    ''' </summary>
    Public Class KeyTests
        Implements System.IDisposable

        ''' <summary>
        ''' The template database, copied from the DATA folder beside the test binaries into both
        ''' install folders.
        ''' </summary>
        Private Const DBFILE As String = "TEDDB_0005.sdf"
        ''' <summary>
        ''' The licence key that SetLicence writes into the config. Tests also give it through
        ''' LICENSEKEY to C_keylist and C_GrpKeyManager before they read licensed data.
        ''' </summary>
        Private Const LICENCE As String = "TEST-OWN-LICENCE-KEY"
        Private ReadOnly _dir As String
        ''' <summary>
        ''' The settings and the environment variable are process-wide, so their old values are kept
        ''' here and restored in Dispose.
        ''' </summary>
        Private ReadOnly _oldDataBasePath As String
        Private ReadOnly _oldLastUsedKey As Integer
        Private ReadOnly _oldXdg As String
        ''' <summary>
        ''' Every form opened through Track, so that Dispose can close the forms a test leaves open.
        ''' </summary>
        Private ReadOnly _forms As New List(Of Form)
        ''' <summary>The messages of the modal dialogs the timer answered.</summary>
        Private Shared ReadOnly _messages As List(Of String) = Global.Tests.TestUtil.Messages

        Public Sub New()
            _dir = Global.Tests.TestUtil.NewTempDir()
            ' Each install gets its own folder holding DBFILE. UseDb points DataBasePath at the
            ' folder, not at the file.
            For Each db As String In New String() {"db1", "db2"}
                Directory.CreateDirectory(Path.Combine(_dir, db))
                File.Copy(Path.Combine(Global.Tests.TestUtil.TestBinDir(), "DATA", DBFILE), Path.Combine(_dir, db, DBFILE))
            Next
            _oldDataBasePath = Global.TextEncDec.My.MySettings.Default.DataBasePath
            _oldLastUsedKey = Global.TextEncDec.My.MySettings.Default.LastUsedKey
            ' Tests start on the db1 install.
            UseDb("db1")
            _oldXdg = System.Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
            System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(_dir, "config"))   ' the settings dialog's SendTo folder
            ' The message list is shared and static, so it is cleared to hold only this test's
            ' messages.
            _messages.Clear()
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            For Each f As Form In _forms
                If Not f.IsDisposed Then f.Dispose()
            Next
            Global.TextEncDec.My.MySettings.Default.DataBasePath = _oldDataBasePath
            Global.TextEncDec.My.MySettings.Default.LastUsedKey = _oldLastUsedKey
            System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _oldXdg)
            ' A failure to delete the temp tree is ignored, so cleanup cannot fail a test.
            Try
                Directory.Delete(_dir, True)
            Catch ex As System.Exception
            End Try
        End Sub

        <Fact>
        Public Sub PublicKeyFileIsImportedByTypedPathAndByDropWithoutLicence()
            ' The key is exported from db1, then imported into db2 as if it came from another
            ' install.
            Dim pubFile As String = ExportPersonalKey()
            UseDb("db2")
            Dim km As D_KeyManager = OpenKeyManager()
            ' Tab index 1 is the import tab.
            Ctl(Of TabControl)(km, "tabKeyContrl").SelectedIndex = 1   ' インポート
            Ctl(Of TextBox)(km, "txtFileName").Text = pubFile
            ' The over-long comment makes the dialog ask again. The stored comment becomes
            ' "friend", the text passed with the click, as the assert shows.
            Ctl(Of TextBox)(km, "txtComent").Text = New String("全"c, 300)   ' 600 bytes: asked again
            Click(km, "btnFromFile", "friend")
            Ctl(Of TextBox)(km, "txtComent").Text = "dropped"
            ' The drop carries the same file as a FileDrop list. It is raised through the label's
            ' OnDragDrop inside Answering, so any modal dialog it opens gets answered.
            Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {pubFile}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
            Answering(Sub() Raise(Ctl(Of Label)(km, "lblFileDrop"), "OnDragDrop", drop))

            Dim rows As DataRowCollection = New C_keylist().LISTDATASET.Tables(0).Rows
            ' The rows come in import order: the typed path first, then the drop.
            Assert.Equal({"friend", "dropped"}, rows.Cast(Of DataRow)().Select(Function(r) CStr(r("pl_comment"))).ToArray())
            Assert.Empty(New C_GrpKeyManager().GRRPKEYLIST.Tables(0).Rows)   ' no licence: public key only
            ' The dialog's grid shows both imported keys without being reopened.
            Assert.Equal(2, Ctl(Of DataGridView)(km, "dgvList").Rows.Count)
        End Sub

        <Fact>
        Public Sub LicensedImportStoresThePrivateKeyBesideItInAFolderNamedPublic()
            ' The licence must be set in db1 before the settings dialog creates a group key.
            SetLicence()
            Dim keyDir As String = Path.Combine(_dir, "Public")
            Directory.CreateDirectory(keyDir)
            Dim dlg As D_EditConfig = Track(New D_EditConfig())
            dlg.Show()
            ' fbdFolder is read by reflection as a non-public property. Setting SelectedPath gives
            ' the folder the dialog's browser would return.
            CType(GetType(D_EditConfig).GetProperty("fbdFolder", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(dlg), FolderBrowserDialog).SelectedPath = keyDir
            ' Creating the group key "営業部" writes its key files into keyDir, a folder named
            ' Public.
            Click(dlg, "btnCreat", "営業部")
            Dim created As New C_GrpKeyManager()
            ' The group key created in db1 is read with the licence, so its private key can be
            ' compared after the import.
            created.LICENSEKEY = LICENCE
            created.GetTopGrpKey()

            UseDb("db2")
            SetLicence()
            Dim km As D_KeyManager = OpenKeyManager()
            ' Single throws unless exactly one public key file was written.
            Ctl(Of TextBox)(km, "txtFileName").Text = Directory.GetFiles(keyDir, "PublicKey*.ted").Single()
            Click(km, "btnFromFile")
            Dim keys As New C_keylist()
            keys.LICENSEKEY = LICENCE
            Dim row As DataRow = keys.LISTDATASET.Tables(0).Rows.Cast(Of DataRow)().Single()
            Assert.Equal("営業部", CStr(row("pl_comment")))
            Dim grp As New C_GrpKeyManager()
            grp.LICENSEKEY = LICENCE
            grp.GetGrpKeyId(CStr(row("pl_id")))
            ' The private key imported in db2 matches the one created in db1, so the import found
            ' the private key file beside the public one.
            Assert.Equal(created.GrpPrivateKey, grp.GrpPrivateKey)
        End Sub

        <Fact>
        Public Sub LicensedImportReadsAnOldPrivateKeyFileAndStopsAtADamagedOne()
            SetLicence()
            Dim keyDir As String = Path.Combine(_dir, "keys")
            Directory.CreateDirectory(keyDir)
            Dim dlg As D_EditConfig = Track(New D_EditConfig())
            dlg.Show()
            CType(GetType(D_EditConfig).GetProperty("fbdFolder", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(dlg), FolderBrowserDialog).SelectedPath = keyDir
            Click(dlg, "btnCreat", "new")
            Dim newPub As String = Directory.GetFiles(keyDir, "PublicKey*.ted").Single()
            ' Replace acts on the whole path to get the name of the new key's private file, which
            ' then holds text that cannot be decrypted.
            File.WriteAllText(newPub.Replace("PublicKey", "PrivateKey"), "damaged")
            ' Key files of an old version: both under the password the import tries last for them.
            Dim legacy As String = "<LEGACY_KEY_PASSWORD>"
            ' The text after _THIS_IS_SEPARATE_, "old", becomes the key's comment, as the assert
            ' below shows. Both files are AES-encrypted under the legacy password.
            File.WriteAllText(Path.Combine(keyDir, "PublicKey01.ted"), C_EncDec.EncryptString("<RSAKeyValue>old public</RSAKeyValue>_THIS_IS_SEPARATE_old", legacy, C_EncDec.EDMODE.AES))
            File.WriteAllText(Path.Combine(keyDir, "PrivateKey01.ted"), C_EncDec.EncryptString("<RSAKeyValue>old private</RSAKeyValue>", legacy, C_EncDec.EDMODE.AES))

            UseDb("db2")
            SetLicence()
            Dim km As D_KeyManager = OpenKeyManager()
            ' The old key is imported first, then the new one whose private file is damaged.
            ' Single then shows that only the old key was stored.
            For Each keyFile As String In New String() {Path.Combine(keyDir, "PublicKey01.ted"), newPub}
                Ctl(Of TextBox)(km, "txtFileName").Text = keyFile
                Click(km, "btnFromFile")
            Next

            Dim keys As New C_keylist()
            keys.LICENSEKEY = LICENCE
            Dim row As DataRow = keys.LISTDATASET.Tables(0).Rows.Cast(Of DataRow)().Single()
            Assert.Equal("old", CStr(row("pl_comment")))
            Dim grp As New C_GrpKeyManager()
            grp.LICENSEKEY = LICENCE
            grp.GetGrpKeyId(CStr(row("pl_id")))
            Assert.Equal("<RSAKeyValue>old private</RSAKeyValue>", grp.GrpPrivateKey)
        End Sub

        <Fact>
        Public Sub AppliedKeyBecomesTheMainWindowsGroupKey()
            SetLicence()
            Dim prv As String = SaveGroupKey("group")
            Dim main As F_Main = OpenMain()
            ' A group key is saved but not yet applied, so the group choice is disabled in the
            ' window and in the tray.
            Assert.False(Ctl(Of RadioButton)(main, "rdoGroup").Enabled)
            Assert.False(TrayGroupItem(main).Available)

            Dim km As D_KeyManager = OpenKeyManager()
            SelectRow(km, 0)
            Click(km, "btnUseKey")
            Dim cfg As New C_config()
            ' Applying row 0 stores that row's pl_id as the selected key and its private key in
            ' the config, and the dialog's label shows the id.
            Assert.Equal(CInt(New C_keylist().LISTDATASET.Tables(0).Rows(0)("pl_id")), cfg.SELECTKEYID)
            Assert.Equal(prv, cfg.STR_GRP_PRVKEY)
            Assert.Equal(cfg.SELECTKEYID.ToString(), Ctl(Of Label)(km, "lblSelectedID").Text)

            ' A fresh main window reads the config again, so the applied key now enables the group
            ' choice.
            main = OpenMain()
            Assert.True(Ctl(Of RadioButton)(main, "rdoGroup").Enabled)
            Assert.True(TrayGroupItem(main).Available)
        End Sub

        <Fact>
        Public Sub DeletingTheKeyInUseAsksTwiceAndTakesItsPrivateKey()
            SetLicence()
            SaveGroupKey("kept")
            SaveGroupKey("in use")
            Dim km As D_KeyManager = OpenKeyManager()
            ' Row 1 is "in use", the second key saved.
            SelectRow(km, 1)
            Click(km, "btnUseKey")
            _messages.Clear()
            Click(km, "btnDelete")   ' both questions answered by their default button, Yes
            ' The second of the two questions is the one about the key in use.
            Assert.Equal(2, _messages.Count)
            Assert.Contains("適用中", _messages(1))

            Dim keys As New C_keylist()
            keys.LICENSEKEY = LICENCE
            Assert.Equal("kept", CStr(keys.LISTDATASET.Tables(0).Rows.Cast(Of DataRow)().Single()("pl_comment")))
            ' Only the "kept" key remains, both in the key list and among the group keys.
            Assert.Single(New C_GrpKeyManager().GRRPKEYLIST.Tables(0).Rows)
            Dim after As New C_config()
            ' Deleting the applied key resets the selection to -1 and clears the stored private
            ' key.
            Assert.Equal(-1, after.SELECTKEYID)
            Assert.Equal("", after.STR_GRP_PRVKEY)
            Assert.Equal(1, Ctl(Of DataGridView)(km, "dgvList").Rows.Count)
        End Sub

        <Fact>
        Public Sub GroupKeyTextRoundTrip()
            SetLicence()
            SaveGroupKey("group")
            Apply(0)
            Dim main As F_Main = OpenMain()
            Assert.Equal("秘密のテキスト", RoundTrip(main, "rdoGroup", "秘密のテキスト"))
        End Sub

        <Fact>
        Public Sub AutoKeySelectDecryptsWithTheStoredGroupKeyThatFits()
            SetLicence()
            SaveGroupKey("first")
            SaveGroupKey("second")
            Dim cfg As New C_config()
            ' SetConfigToTable saves the auto key select setting to the database before the key is
            ' applied.
            cfg.IS_AUTOKEYSELECT = True
            cfg.SetConfigToTable()
            ' The text is encrypted with "second", the key in row 1.
            Apply(1)
            Dim main As F_Main = OpenMain()
            Ctl(Of RadioButton)(main, "rdoGroup").Checked = True
            Ctl(Of TextBox)(main, "txtNormal").Text = "二番目の鍵で"
            Click(main, "btnEnc")

            Dim cipher As String = Ctl(Of TextBox)(main, "txtEncrypted").Text
            Apply(0)   ' the first key in use: its private key fails, the second one fits
            main = OpenMain()
            Ctl(Of RadioButton)(main, "rdoGroup").Checked = True
            Ctl(Of TextBox)(main, "txtEncrypted").Text = cipher
            Click(main, "btnDec")
            ' The decrypted text starts with a line naming the key that fit, "second", followed by
            ' the plain text.
            Assert.Equal("【AKS：second】" & vbCrLf & "二番目の鍵で", Ctl(Of TextBox)(main, "txtNormal").Text)
        End Sub

        <Fact>
        Public Sub AutoKeySelectForOneFileKeepsTheChosenKeyForTheNextFiles()
            SetLicence()
            SaveGroupKey("group")
            Dim cfg As New C_config()
            cfg.IS_AUTOKEYSELECT = True
            cfg.SetConfigToTable()
            Apply(0)
            ' Each file holds its own path as its text, so after decryption each one can be
            ' checked against its name.
            Dim files As String() = {Path.Combine(_dir, "group.txt"), Path.Combine(_dir, "shared.txt")}
            Dim main As F_Main = OpenMain()
            For i As Integer = 0 To 1
                File.WriteAllText(files(i), files(i))
                Ctl(Of RadioButton)(main, If(i = 0, "rdoGroup", "rdoPublic")).Checked = True
                ' Encrypt is called by reflection with one file, False and True, and returns a
                ' Boolean. The first file uses the group key and the second the public key.
                ' Deleting each plain file makes decryption recreate it from its .enc file.
                Assert.True(CBool(Answering(Function() InvokeMain(main, "Encrypt", New String() {files(i)}, False, True))))
                File.Delete(files(i))
            Next
            ' The shared key fails on the first file, where the group key fits; the second is the shared key's.
            Assert.True(CBool(Answering(Function() InvokeMain(main, "Decrypt", files.Select(Function(f) f & ".enc").ToArray(), False, True))))
            ' Both files are back with their original contents.
            Assert.Equal(files, files.Select(Function(f) File.ReadAllText(f)).ToArray())
        End Sub

        <Fact>
        Public Sub TextForAnotherInstallsPersonalKeyIsRefusedHereAndDecryptedThere()
            Dim pubFile As String = ExportPersonalKey()
            Dim main As F_Main = OpenMain()
            ' In db1 the personal key encrypts and decrypts its own text.
            Assert.Equal("個人用", RoundTrip(main, "rdoPersonal", "個人用"))

            UseDb("db2")
            Dim km As D_KeyManager = OpenKeyManager()
            Ctl(Of TextBox)(km, "txtFileName").Text = pubFile
            Ctl(Of TextBox)(km, "txtComent").Text = "db1 personal"
            ' db1's personal public key is imported into db2 under a comment, then applied there
            ' as the group key.
            Click(km, "btnFromFile")
            SelectRow(km, 0)
            Click(km, "btnUseKey")
            main = OpenMain()
            Ctl(Of RadioButton)(main, "rdoGroup").Checked = True
            Ctl(Of TextBox)(main, "txtNormal").Text = "for db1"
            ' Encryption works with the public key alone.
            Click(main, "btnEnc")
            Dim cipher As String = Ctl(Of TextBox)(main, "txtEncrypted").Text
            Assert.NotEqual("", cipher)
            Ctl(Of TextBox)(main, "txtNormal").Text = ""
            _messages.Clear()
            Click(main, "btnDec")
            ' db2 has no private key for it, so decryption is refused with exactly one message and
            ' the plain text box stays empty.
            Assert.Equal("この鍵は復号に対応していません。", Assert.Single(_messages))
            Assert.Equal("", Ctl(Of TextBox)(main, "txtNormal").Text)

            UseDb("db1")
            main = OpenMain()
            Ctl(Of RadioButton)(main, "rdoPersonal").Checked = True
            Ctl(Of TextBox)(main, "txtEncrypted").Text = cipher
            ' Back in db1, the personal key decrypts the text encrypted in db2.
            Click(main, "btnDec")
            Assert.Equal("for db1", Ctl(Of TextBox)(main, "txtNormal").Text)
        End Sub

        ''' <summary>
        ''' Tests switch installs only through this setting. Objects created afterwards use the
        ''' chosen folder's database.
        ''' </summary>
        Private Sub UseDb(ByVal name As String)
            Global.TextEncDec.My.MySettings.Default.DataBasePath = Path.Combine(_dir, name)
        End Sub

        ''' <summary>The test's own call sets the licence key: the stand-in check installs none.</summary>
        Private Shared Sub SetLicence()
            ' The licence is written into the current install's config, so SetLicence runs again
            ' after each UseDb, as the licensed tests do.
            Dim cfg As New C_config()
            cfg.LICENSEKEY = LICENCE
            cfg.SetConfigToTable()
        End Sub

        ''' <summary>Stores a new group key pair as the settings dialog does; gives its private key.</summary>
        Private Shared Function SaveGroupKey(ByVal comment As String) As String
            ' Each call creates a new 1024-bit RSA pair. The public XML and the full XML are
            ' stored, and the full XML is returned so tests can compare private keys.
            Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider(1024)
            Assert.True(New C_config().SaveGroupKey(comment, rsa.ToXmlString(False), rsa.ToXmlString(True)))
            Return rsa.ToXmlString(True)
        End Function

        ''' <summary>Applies the key in the given list row, as 適用 does.</summary>
        Private Sub Apply(ByVal row As Integer)
            Dim km As D_KeyManager = OpenKeyManager()
            SelectRow(km, row)
            Click(km, "btnUseKey")
            ' The dialog is closed after applying but stays tracked, so Dispose skips it once it
            ' is disposed.
            km.Close()
        End Sub

        ''' <summary>Generates the personal key in the settings dialog and exports its public key file.</summary>
        Private Function ExportPersonalKey() As String
            Dim dlg As D_EditConfig = Track(New D_EditConfig())
            dlg.Show()
            ' The personal key is enabled and generated first. btnExport then writes its public
            ' key file to the chosen folder, and OK_Button closes the dialog.
            Ctl(Of CheckBox)(dlg, "cbxUsePersonal").Checked = True
            Click(dlg, "btnMakeSecKey")
            Dim keyDir As String = Path.Combine(_dir, "export")
            Directory.CreateDirectory(keyDir)
            CType(GetType(D_EditConfig).GetProperty("fbdFolder", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(dlg), FolderBrowserDialog).SelectedPath = keyDir
            Click(dlg, "btnExport")
            Click(dlg, "OK_Button")
            Return Directory.GetFiles(keyDir, "PublicKey*.ted").Single()
        End Function

        Private Function OpenKeyManager() As D_KeyManager
            ' Track registers the dialog so that Dispose closes it if the test does not.
            Dim km As D_KeyManager = Track(New D_KeyManager())
            km.Show()
            Return km
        End Function

        ''' <summary>The main window with its settings read and its controls set, as its Load does.</summary>
        Private Function OpenMain() As F_Main
            Dim main As F_Main = Track(New F_Main())
            ' initData runs before initCntrl, the same order the window's Load uses.
            For Each name As String In New String() {"initData", "initCntrl"}
                InvokeMain(main, name)
            Next
            Return main
        End Function

        Private Shared Function InvokeMain(ByVal main As F_Main, ByVal name As String, ParamArray args() As Object) As Object
            ' Only non-public instance methods are looked up. The arguments are passed as one
            ' array in declared order.
            Return GetType(F_Main).GetMethod(name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(main, args)
        End Function

        ''' <summary>Encrypts the text with the chosen key and decrypts it back from the cipher text alone.</summary>
        Private Shared Function RoundTrip(ByVal main As F_Main, ByVal radio As String, ByVal text As String) As String
            Ctl(Of RadioButton)(main, radio).Checked = True
            Ctl(Of TextBox)(main, "txtNormal").Text = text
            Click(main, "btnEnc")
            Assert.NotEqual("", Ctl(Of TextBox)(main, "txtEncrypted").Text)
            Ctl(Of TextBox)(main, "txtNormal").Text = ""
            Click(main, "btnDec")
            Return Ctl(Of TextBox)(main, "txtNormal").Text
        End Function

        ''' <summary>The tray menu's グループ鍵 item.</summary>
        Private Shared Function TrayGroupItem(ByVal main As F_Main) As ToolStripMenuItem
            ' The tray item is read by reflection as a non-public property, the form in which VB
            ' exposes WithEvents controls.
            Return CType(GetType(F_Main).GetProperty("tsmTTRSAGroup", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(main), ToolStripMenuItem)
        End Function

        Private Shared Sub SelectRow(ByVal km As D_KeyManager, ByVal row As Integer)
            Dim dgv As DataGridView = Ctl(Of DataGridView)(km, "dgvList")
            ' The protected OnCellClick is invoked with column 0 and the given row, as a user's
            ' click would raise it, so the dialog's cell click handling picks up that row.
            GetType(DataGridView).GetMethod("OnCellClick", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(dgv, New Object() {New DataGridViewCellEventArgs(0, row)})
        End Sub

        ''' <summary>
        ''' Returns the same form it was given, so a new form can be tracked and assigned in one
        ''' expression.
        ''' </summary>
        Private Function Track(Of T As Form)(ByVal frm As T) As T
            _forms.Add(frm)
            Return frm
        End Function

    End Class

End Namespace
