' The settings dialog D_EditConfig, driven through its own event handlers: a control's event is
' raised as a click, a check or leaving the field raises it, and the dialog's Handles clause takes
' it. It works on a temporary copy of the template database DATA/TEDDB_0005.sdf, and the SendTo
' and Startup folders (which Mono lacks) lie in a temporary XDG_CONFIG_HOME. Every dialog the
' handlers open (messages, folder choice, group key choice, key description) is answered from a
' timer by its default button. Licensed paths get their licence key from the test's own call.
Namespace Global.TextEncDec

    Public Class SettingsDialogTests
        Implements System.IDisposable

        ''' <summary>
        ''' The template's file name, used both for the copy made in the constructor and to find the
        ''' backup written by btnDBBackup.
        ''' </summary>
        Private Const DBFILE As String = "TEDDB_0005.sdf"
        ''' <summary>
        ''' The key that SetLicence stores and that is handed to C_GrpKeyManager, so the group key
        ''' rows stored under it can be read back.
        ''' </summary>
        Private Const LICENCE As String = "TEST-OWN-LICENCE-KEY"
        ''' <summary>
        ''' Root of everything a test writes: the database copy under db, the SendTo and Startup
        ''' folders under config, and the export folders. Dispose deletes it as a whole.
        ''' </summary>
        Private ReadOnly _dir As String
        Private ReadOnly _oldDataBasePath As String
        Private ReadOnly _oldXdg As String
        ''' <summary>
        ''' Every form a test shows, so Dispose can close the non-modal ones that a test left open
        ''' or that an assertion failure abandoned.
        ''' </summary>
        Private ReadOnly _forms As New List(Of Form)

        Public Sub New()
            _dir = Global.Tests.TestUtil.NewTempDir()
            Directory.CreateDirectory(Path.Combine(_dir, "db"))
            ' Settings are then saved into this copy rather than the template, so each test starts
            ' from the template's values.
            File.Copy(Path.Combine(Global.Tests.TestUtil.TestBinDir(), "DATA", DBFILE), Path.Combine(_dir, "db", DBFILE))
            _oldDataBasePath = Global.TextEncDec.My.MySettings.Default.DataBasePath
            ' C_config, the lists and the dialog find the database through this setting, so it
            ' must be redirected before any of them is created.
            Global.TextEncDec.My.MySettings.Default.DataBasePath = Path.Combine(_dir, "db")
            _oldXdg = System.Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
            ' Mono resolves the SendTo and Startup special folders under XDG_CONFIG_HOME, which
            ' puts the shortcuts at _dir/config/SendTo and _dir/config/Startup.
            System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(_dir, "config"))
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            ' Forms are closed while DataBasePath and XDG_CONFIG_HOME still point at the temporary
            ' copies, so anything a closing handler writes goes there.
            For Each f As Form In _forms
                If Not f.IsDisposed Then f.Close()
            Next
            Global.TextEncDec.My.MySettings.Default.DataBasePath = _oldDataBasePath
            System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _oldXdg)
            ' A file still held open must not turn a passed test into a failure, so an error while
            ' deleting is ignored.
            Try
                Directory.Delete(_dir, True)
            Catch ex As System.Exception
            End Try
        End Sub

        <Fact>
        Public Sub SettingsAreSavedAndShownAgainAndCancelDropsChanges()
            Dim dlg As D_EditConfig = Open()
            Ctl(Of RadioButton)(dlg, "rdo3DesMethod").Checked = True
            Dim trb As TrackBar = Ctl(Of TrackBar)(dlg, "trbKeyLength")
            trb.Value = 3000
            ' Setting Value directly does not run the control's Validating event, so it is raised
            ' by hand. The handler is expected to move 3000 to 3072, which is 3 × 1024.
            Raise(trb, "OnValidating", New System.ComponentModel.CancelEventArgs())
            Assert.Equal(3072, trb.Value)
            Assert.Equal("3072", Ctl(Of Label)(dlg, "lblKeyLengthG").Text)
            Ctl(Of RadioButton)(dlg, "rdoFixOutput").Checked = True
            Ctl(Of TextBox)(dlg, "txtEncFilePath").Text = Path.Combine(_dir, "out")
            ' The DECFILEEXPORTPATH assertion below depends on this click carrying the encryption
            ' output folder over to the decryption one.
            Click(dlg, "btnEncDecSamePath")
            Ctl(Of CheckBox)(dlg, "cbxIsdelSrcFile").Checked = True
            Ctl(Of RadioButton)(dlg, "rdoModeAutoDec").Checked = True
            Click(dlg, "OK_Button")
            ' Close on a form opened with Show disposes it, so IsDisposed shows that the OK
            ' handler closed the dialog.
            Assert.True(dlg.IsDisposed)

            ' A fresh C_config reads the database again, so these asserts prove that the values
            ' were stored, not just kept in memory.
            Dim cfg As New C_config()
            Assert.Equal(C_config.FILEEDMODE.TRPLDES, cfg.ED_METHOD)
            Assert.Equal(3072, cfg.CRYPTKEYLENGTH)
            Assert.Equal(C_config.OUTPUTTYPE.FIX, cfg.FILEOUTPUTTYPE)
            Assert.Equal(Path.Combine(_dir, "out"), cfg.DECFILEEXPORTPATH)
            Assert.True(cfg.IS_DELETESOURCEFILE)
            Assert.Equal(C_config.CLIP_DIRECTEX_MODE.AUTODEC, cfg.CLIPBOADDIRECTEX_MODE)

            dlg = Open()
            Assert.True(Ctl(Of RadioButton)(dlg, "rdo3DesMethod").Checked)
            Assert.Equal("3072", Ctl(Of Label)(dlg, "lblKeyLengthP").Text)
            Ctl(Of RadioButton)(dlg, "rdoAesMethod").Checked = True
            Ctl(Of CheckBox)(dlg, "cbxIsdelSrcFile").Checked = False
            Click(dlg, "Cancel_Button")
            ' The form is not modal, so the Cancel click alone may leave it open. Closing it here
            ' ends the dialog, and the two fresh reads show that none of the edits reached the
            ' database.
            dlg.Close()
            Assert.Equal(C_config.FILEEDMODE.TRPLDES, New C_config().ED_METHOD)
            Assert.True(New C_config().IS_DELETESOURCEFILE)
        End Sub

        <Fact>
        Public Sub PersonalKeyIsGeneratedExportedImportedAndDeleted()
            Dim dlg As D_EditConfig = Open()
            Ctl(Of CheckBox)(dlg, "cbxUsePersonal").Checked = True
            ' The generated pair is only persisted by the OK click that follows.
            Click(dlg, "btnMakeSecKey")
            Click(dlg, "OK_Button")
            Dim cfg As New C_config()
            ' RSACryptoServiceProvider's XML key format starts with this element.
            Assert.StartsWith("<RSAKeyValue>", cfg.STR_PER_PUBKEY)

            dlg = Open()
            Dim keyDir As String = Path.Combine(_dir, "keys")
            Directory.CreateDirectory(keyDir)
            ' The timer accepts the folder dialog with its default button, so the path set here
            ' beforehand becomes the export target.
            FolderDialog(dlg).SelectedPath = keyDir
            Click(dlg, "btnExport")
            ' Assert.Single fails on zero or on several matches, so exactly one public key file
            ' must have been written.
            Dim pubFile As String = Assert.Single(Directory.GetFiles(keyDir, "PublicKey*.ted"))
            Assert.Empty(Directory.GetFiles(keyDir, "PrivateKey*.ted"))   ' 秘密鍵もエクスポート is unchecked

            ' The receiver imports the public key, encrypts with it; the personal private key decrypts.
            Dim km As New D_KeyManager()
            _forms.Add(km)
            km.Show()
            Ctl(Of TextBox)(km, "txtFileName").Text = pubFile
            Ctl(Of TextBox)(km, "txtComent").Text = "friend"
            ' The import adds one row to the key list in the same database. The fresh C_keylist
            ' then finds it as the only row, with its id in column 0.
            Click(km, "btnFromFile")
            Dim keys As New C_keylist()
            keys.SELECTID = CInt(Assert.Single(keys.LISTDATASET.Tables(0).Rows.Cast(Of DataRow)())(0))
            Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider()
            rsa.FromXmlString(keys.SELECTED_KEY)
            ' True selects OAEP padding. Encrypting with the imported public key and decrypting
            ' with the private key that cfg read after the first OK shows the exported file holds
            ' the matching half of the pair.
            Dim cipher As Byte() = rsa.Encrypt(System.Text.Encoding.UTF8.GetBytes("秘密のテキスト"), True)
            rsa.FromXmlString(cfg.STR_PER_PRVKEY)
            Assert.Equal("秘密のテキスト", System.Text.Encoding.UTF8.GetString(rsa.Decrypt(cipher, True)))

            ' The first dialog is still open and is reused here. Unchecking the personal key
            ' option and pressing OK must clear both stored halves.
            Ctl(Of CheckBox)(dlg, "cbxUsePersonal").Checked = False
            Click(dlg, "OK_Button")
            Assert.Equal("", New C_config().STR_PER_PUBKEY)
            Assert.Equal("", New C_config().STR_PER_PRVKEY)
        End Sub

        <Fact>
        Public Sub StartupPasswordMustFitTheStrengthAndBlankClearsIt()
            Dim dlg As D_EditConfig = Open()
            Ctl(Of ExComboBox)(dlg, "ecmbLevel").SelectedIndex = 3   ' 強度　高　英数字及び記号
            Dim pass As TextBox = Ctl(Of TextBox)(dlg, "txtPassword")
            ' Each candidate is rejected at the chosen strength. The message the handler shows is
            ' answered by the timer, and the stored password stays empty.
            For Each weak As String In New String() {"ab1!", "abcdef12"}   ' too short; no symbol
                pass.Text = weak
                Click(dlg, "btnSet")
                Assert.Equal("", New C_config().PASSWORD)
            Next
            pass.Text = "abc12!xy"
            Click(dlg, "btnSet")
            ' btnSet stores the password at once, before OK.
            Assert.Equal("abc12!xy", New C_config().PASSWORD)
            Click(dlg, "OK_Button")
            Assert.Equal("abc12!xy", New C_config().PASSWORD)

            dlg = Open()
            ' The reopened dialog's password box is left as loaded. Pressing set without a new
            ' password must clear the stored one.
            Click(dlg, "btnSet")
            Assert.Equal("", New C_config().PASSWORD)
        End Sub

        <Fact>
        Public Sub FixedPasswordIsGeneratedAddedSavedAndChosen()
            Dim dlg As D_EditConfig = Open()
            Ctl(Of NumericUpDown)(dlg, "nudGenerateNum").Value = 20
            Click(dlg, "btnGeneratePassword")
            Dim txt As TextBox = Ctl(Of TextBox)(dlg, "txtFixFilePassword")
            Dim generated As String = txt.Text
            Assert.Equal(20, generated.Length)
            Click(dlg, "btnAddFixPass")
            Click(dlg, "btnSaveFixKeyList")
            ' Column 1 of TABLE holds the password in readable form, while the database keeps it
            ' encrypted.
            Assert.Equal(generated, CStr(New C_FixPassList().TABLE.Rows(0)(1)))

            txt.Text = ""
            ' btnFixPassSelect copies the selected grid row back into the text box, which was
            ' emptied first so the copy can be seen.
            Ctl(Of DataGridView)(dlg, "dgvFixKeyList").Rows(0).Selected = True
            Click(dlg, "btnFixPassSelect")
            Assert.Equal(generated, txt.Text)

            txt.Text = New String("x"c, 40) & "全角は二バイトで数える文字列"   ' 40 + 28 bytes
            Dim ce As New System.ComponentModel.CancelEventArgs()
            ' Raise is wrapped in Answering because the handler reports the too-long text in a
            ' message box. Setting Cancel keeps the focus in the field.
            Answering(Sub() Raise(txt, "OnValidating", ce))
            Assert.True(ce.Cancel)

            ' The oversized text is replaced before OK, so the save runs on a valid value.
            txt.Text = generated
            Click(dlg, "OK_Button")
            Assert.Equal(generated, New C_config().ED_FIXEDPASSWORD)
        End Sub

        <Fact>
        Public Sub SendToAndStartupShortcutsAreWrittenAndDeleted()
            Dim sendTo As String = Path.Combine(_dir, "config", "SendTo")
            Dim dlg As D_EditConfig = Open()
            Ctl(Of CheckBox)(dlg, "cbxIsUseSendTo").Checked = True
            Click(dlg, "OK_Button")
            ' One shortcut per action, each with a plain and a P variant.
            For Each name As String In New String() {"暗号化", "復号化", "暗号化P", "復号化P"}
                Assert.True(File.Exists(Path.Combine(sendTo, name & ".lnk")), name)
            Next
            ' A .lnk file is binary, but its argument text is still found by reading it as text.
            ' That shows the P shortcut passes /encp.
            Assert.Contains(" /encp", File.ReadAllText(Path.Combine(sendTo, "暗号化P.lnk")))

            dlg = Open()
            Dim cbx As CheckBox = Ctl(Of CheckBox)(dlg, "cbxIsUseSendTo")
            Assert.True(cbx.Checked)
            cbx.Checked = False
            Click(dlg, "OK_Button")
            ' Unchecking the option and saving removes every shortcut, leaving the SendTo folder
            ' empty.
            Assert.Empty(Directory.GetFiles(sendTo))

            dlg = Open()
            Dim startup As String = Path.Combine(_dir, "config", "Startup", "Ｑクリプト.lnk")
            Click(dlg, "btnRegStartup")
            ' The Startup shortcut must carry the /stup argument.
            Assert.Contains(" /stup", File.ReadAllText(startup))
            Click(dlg, "btnDelStartup")
            Assert.False(File.Exists(startup))
        End Sub

        <Fact>
        Public Sub TypedLicenceKeyIsRefusedAndBlankEntryUninstalls()
            Dim dlg As D_EditConfig = Open()
            Ctl(Of TextBox)(dlg, "txtLicense").Text = "ABCD_efgh_12345"
            ' A typed key is not accepted: nothing is stored, and the group key panel stays
            ' disabled.
            Click(dlg, "btnLicenseInstall")
            Assert.Equal("", New C_config().LICENSEKEY)
            Assert.False(Ctl(Of Panel)(dlg, "pnlGroupKey").Enabled)
            Click(dlg, "OK_Button")
            Assert.Equal("", New C_config().LICENSEKEY)

            SetLicence()
            Dim cfg As New C_config()
            cfg.STR_GRP_PRVKEY = "group private key"
            ' A stored group private key lets the test see that uninstalling clears it.
            cfg.SetConfigToTable()
            dlg = Open()
            Assert.True(Ctl(Of Panel)(dlg, "pnlGroupKey").Enabled)
            Ctl(Of TextBox)(dlg, "txtLicense").Text = ""
            ' A blank entry uninstalls at once. The licensed panels are disabled, and the database
            ' is cleared without OK, as the fresh C_config shows.
            Click(dlg, "btnLicenseInstall")
            Assert.False(Ctl(Of Panel)(dlg, "pnlArchive").Enabled)
            dlg.Close()   ' uninstalled without 保存して終了
            cfg = New C_config()
            Assert.Equal("", cfg.LICENSEKEY)
            Assert.Equal("", cfg.STR_GRP_PRVKEY)
        End Sub

        <Fact>
        Public Sub UninstalledLicenceLeavesNoLicensedOptionActing()
            SetLicence()
            Dim cfg As New C_config()
            cfg.IS_DECOMPRESS = True
            cfg.ED_FIXEDPASSWORD = "fixed"
            ' Both options are stored with the licence, so they are still set when the dialog
            ' loads and still set when OK saves.
            cfg.SetConfigToTable()
            Dim dlg As D_EditConfig = Open()
            Ctl(Of TextBox)(dlg, "txtLicense").Text = ""
            Click(dlg, "btnLicenseInstall")
            Click(dlg, "OK_Button")   ' 保存して終了 with the licensed options still checked

            Dim src As String = Path.Combine(_dir, "src")
            Directory.CreateDirectory(src)
            File.WriteAllText(Path.Combine(src, "a.txt"), "packed")
            Dim zip As String = Path.Combine(_dir, "pack.zip")
            Assert.True(C_ZipUtil.Zip(New String() {Path.Combine(src, "a.txt")}, zip, True, src & Path.DirectorySeparatorChar))
            ' pack.zip.enc is encrypted with AES under the password stored above. Deleting
            ' pack.zip means its reappearance can only come from decryption.
            File.WriteAllBytes(zip & ".enc", C_EncDec.EncryptBinary(File.ReadAllBytes(zip), "fixed", C_EncDec.EDMODE.AES))
            File.Delete(zip)
            Dim crypter As New C_Crypter()
            ' Decrypt needs an owner form; it is listed so Dispose closes it.
            crypter.OWNER = New Form()
            _forms.Add(crypter.OWNER)
            crypter.CRYPT_TYPE = C_Crypter.CRYPTTYPEID.COMMONKEY
            ' Answering answers any dialog that Decrypt opens and returns its result as Object,
            ' hence CBool.
            Assert.True(CBool(Answering(Function() crypter.Decrypt(New String() {zip & ".enc"}, Nothing))))
            Assert.True(File.Exists(zip))
            ' The archive was decrypted but not unpacked: a.txt does not appear next to it, so
            ' decompression did not act once the licence was gone.
            Assert.False(File.Exists(Path.Combine(_dir, "a.txt")))
        End Sub

        <Fact>
        Public Sub LicensedGroupKeyIsCreatedAndExported()
            SetLicence()
            Dim dlg As D_EditConfig = Open()
            Dim keyDir As String = Path.Combine(_dir, "group")
            Directory.CreateDirectory(keyDir)
            FolderDialog(dlg).SelectedPath = keyDir
            ' The timer fills the empty text box of the description dialog with this text, then
            ' accepts it. The folder dialog that follows takes the path set above.
            Click(dlg, "btnCreat", "営業部")   ' the key's description, asked first

            Dim grp As New C_GrpKeyManager()
            ' The group key rows can only be read back with the licence key.
            grp.LICENSEKEY = LICENCE
            Dim plId As String = CStr(Assert.Single(grp.GRRPKEYLIST.Tables(0).Rows.Cast(Of DataRow)())("gk_pl_id"))
            ' Selecting the row's id loads its private key into GrpPrivateKey.
            grp.GetGrpKeyId(plId)
            Assert.StartsWith("<RSAKeyValue>", grp.GrpPrivateKey)
            Assert.Single(Directory.GetFiles(keyDir, "PublicKey*.ted"))
            Assert.Single(Directory.GetFiles(keyDir, "PrivateKey*.ted"))

            Dim again As String = Path.Combine(_dir, "again")
            Directory.CreateDirectory(again)
            FolderDialog(dlg).SelectedPath = again
            ' Re-exporting the selected group key writes the private key file again, into the new
            ' folder.
            Click(dlg, "btnReExport")
            Assert.Single(Directory.GetFiles(again, "PrivateKey*.ted"))
        End Sub

        <Fact>
        Public Sub LicensedArchivePasswordIsSavedIssuedAndImportedThroughGroupKey()
            SetLicence()
            ' A fixed key pair (the shared system key) as the group key keeps the stored text the same
            ' on every run: a wrong password can pass AES's padding check by chance (1 in 256).
            Dim cfg As New C_config()
            Assert.True(cfg.SaveGroupKey("group", cfg.STR_SYS_PUBKEY, cfg.STR_SYS_PRVKEY))

            Dim dlg As D_EditConfig = Open()
            Ctl(Of NumericUpDown)(dlg, "nudArcPassLength").Value = 16
            Click(dlg, "btnMakeArcPAss")
            ' The generated password appears in the text box; its length follows the spin box.
            Dim pass As String = Ctl(Of TextBox)(dlg, "txtArcPassword").Text
            Assert.Equal(16, pass.Length)
            Click(dlg, "btnAddArcPass")
            Click(dlg, "btnSaveArcPass")
            ' The add click only puts the password in the grid; it reaches the database when the
            ' save click runs.
            Assert.Equal(pass, CStr(New C_ArcPassList().TABLE.Rows(0)(1)))

            Ctl(Of DataGridView)(dlg, "dgvArcPassList").Rows(0).Selected = True
            Click(dlg, "btnArcPassExport")   ' issued to the clipboard with the group's public key
            ' The issued text is encrypted with the group public key, so the readable password
            ' must not appear in it.
            Assert.DoesNotContain(pass, Clipboard.GetText())
            dlg.Close()

            Dim arc As New C_ArcPassList()
            ' Saving an empty clone of the table leaves no stored rows, so the import below must
            ' bring the password back.
            Assert.True(arc.UpdateList(arc.TABLE.Clone()))
            dlg = Open()
            Click(dlg, "btnArcPassInport")   ' read back with the group's private key
            Assert.Equal(pass, CStr(New C_ArcPassList().TABLE.Rows(0)(1)))

            Ctl(Of TextBox)(dlg, "txtArcPassword").Text = ""
            Ctl(Of DataGridView)(dlg, "dgvArcPassList").Rows(0).Selected = True
            ' Selecting the row and using it puts the password into the text box, which was
            ' emptied first. OK then stores it as ARCPASSWORD.
            Click(dlg, "btnUseArcPass")
            Click(dlg, "OK_Button")
            Assert.Equal(pass, New C_config().ARCPASSWORD)
        End Sub

        <Fact>
        Public Sub LicensedDatabaseBackupLeavesTheLicenceKeyOut()
            SetLicence()
            Dim backup As String = Path.Combine(_dir, "backup")
            Directory.CreateDirectory(backup)
            Dim dlg As D_EditConfig = Open()
            Ctl(Of TextBox)(dlg, "txtBackupFolder").Text = backup
            Click(dlg, "btnDBBackup")
            ' C_config given a path reads that file instead of the current database. The backup
            ' copy has an empty licence key, while the current database keeps LICENCE.
            Assert.Equal("", New C_config(Path.Combine(backup, DBFILE)).LICENSEKEY)
            Assert.Equal(LICENCE, New C_config().LICENSEKEY)
            Click(dlg, "OK_Button")
            ' The backup folder typed above is saved as a setting on OK.
            Assert.Equal(backup, New C_config().DBBACKUPPATH)
        End Sub

        <Fact>
        Public Sub LicensedConvertBringsAnOlderDatabaseOver()
            SetLicence()
            Directory.CreateDirectory(Path.Combine(_dir, "old"))
            Dim oldDb As String = Path.Combine(_dir, "old", "TEDDB_0004.sdf")
            ' The copy gets an older file name, and its values are changed below so the import can
            ' be told apart from the current data.
            File.Copy(Path.Combine(_dir, "db", DBFILE), oldDb)
            Dim old As New C_config(oldDb)
            old.ED_FIXEDPASSWORD = "old fixed"
            old.THREADMODE = C_config.THREAD_MODE.TWO_FIX
            old.LICENSEKEY = ""
            old.SetConfigToTable()
            ' A C_FixPassList opened on the old file adds a row there, not in the current
            ' database.
            Assert.True(New C_FixPassList(oldDb).AddFixPassword("old list password", "old"))

            Dim dlg As D_EditConfig = Open()
            Ctl(Of TextBox)(dlg, "txtDBFile").Text = oldDb
            Click(dlg, "btnImport")
            Dim cfg As New C_config()
            Assert.Equal("old fixed", cfg.ED_FIXEDPASSWORD)
            Assert.Equal(C_config.THREAD_MODE.TWO_FIX, cfg.THREADMODE)
            Assert.Equal("old list password", CStr(New C_FixPassList().TABLE.Rows(0)(1)))
            ' The import also refreshes the open dialog's fields, not just the database.
            Assert.Equal("old fixed", Ctl(Of TextBox)(dlg, "txtFixFilePassword").Text)   ' shown at once
        End Sub

        ''' <summary>The test's own call sets the licence key: the stand-in check installs none.</summary>
        Private Shared Sub SetLicence()
            Dim cfg As New C_config()
            cfg.LICENSEKEY = LICENCE
            ' Stored in the database, so dialogs and C_config instances created afterwards see the
            ' licence.
            cfg.SetConfigToTable()
        End Sub

        ''' <summary>Opens the dialog as the main window does (its Load reads the settings), not modal.</summary>
        Private Function Open() As D_EditConfig
            Dim dlg As New D_EditConfig()
            ' The dialog is shown non-modally and the test goes on at once, so it is recorded for
            ' Dispose.
            _forms.Add(dlg)
            dlg.Show()
            Return dlg
        End Function

        Private Shared Function FolderDialog(ByVal dlg As D_EditConfig) As FolderBrowserDialog
            ' fbdFolder is looked up as a non-public instance property. The FolderBrowserDialog
            ' returned is the dialog's own, so a SelectedPath set on it is what the timer accepts.
            Return CType(GetType(D_EditConfig).GetProperty("fbdFolder", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(dlg), FolderBrowserDialog)
        End Function

    End Class

End Namespace
