' The main window's jobs: the first-run database install, text and file encryption, the startup
' password, the clipboard's automatic conversion, the tray menu and the command line. The main window
' is loaded as its Load does (initData, initCntrl) and driven through its own handlers and menu items
' on a temporary copy of the template database; the command line runs the program itself. A fixed
' password or a test's own answer stands in for typing: every modal dialog is answered from a timer,
' except the RSA progress dialogs, which close themselves.
Namespace Global.TextEncDec

    ''' <summary>
    ''' xUnit creates a new instance for each test and calls Dispose after it, so the constructor
    ''' and Dispose bracket every test with its own database copy and settings.
    ''' </summary>
    Public Class MainWindowTests
        Implements System.IDisposable

        ''' <summary>
        ''' The template database's file name, copied for each test and installed by the first-run
        ''' test.
        ''' </summary>
        Private Const DBFILE As String = "TEDDB_0005.sdf"
        ''' <summary>The fixed password the tests set in place of typing.</summary>
        Private Const FIXED As String = "fixed-password-2024!"
        ''' <summary>
        ''' The test's own temporary folder: the database copy goes in db, the child program's
        ''' settings in home, and the test files beside them.
        ''' </summary>
        Private ReadOnly _dir As String
        ''' <summary>
        ''' My.Settings.Default is shared by the whole process, so its two values are saved here and
        ''' put back in Dispose.
        ''' </summary>
        Private ReadOnly _oldDataBasePath As String
        Private ReadOnly _oldLastUsedKey As Integer
        ''' <summary>
        ''' Every form made through Track, disposed in Dispose so that none outlives its test.
        ''' </summary>
        Private ReadOnly _forms As New List(Of Form)
        ''' <summary>The messages of the message boxes the timer answered.</summary>
        Private Shared ReadOnly _messages As List(Of String) = Global.Tests.TestUtil.Messages

        Public Sub New()
            _dir = Global.Tests.TestUtil.NewTempDir()
            Directory.CreateDirectory(Path.Combine(_dir, "db"))
            ' Each test works on a fresh copy of the template, so settings one test writes cannot
            ' reach the next.
            File.Copy(Path.Combine(Global.Tests.TestUtil.TestBinDir(), "DATA", DBFILE), Path.Combine(_dir, "db", DBFILE))
            _oldDataBasePath = Global.TextEncDec.My.MySettings.Default.DataBasePath
            _oldLastUsedKey = Global.TextEncDec.My.MySettings.Default.LastUsedKey
            ' DataBasePath now points at the copy, which C_config and the main window then read.
            Global.TextEncDec.My.MySettings.Default.DataBasePath = Path.Combine(_dir, "db")
            ' LastUsedKey starts at 0, so the tests that expect 1 see only their own change.
            Global.TextEncDec.My.MySettings.Default.LastUsedKey = 0
            _messages.Clear()
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            For Each f As Form In _forms
                If Not f.IsDisposed Then f.Dispose()
            Next
            Global.TextEncDec.My.MySettings.Default.DataBasePath = _oldDataBasePath
            Global.TextEncDec.My.MySettings.Default.LastUsedKey = _oldLastUsedKey
            Try
                ' A folder that cannot be deleted is ignored, so cleanup never fails a test that
                ' already passed its asserts.
                Directory.Delete(_dir, True)
            Catch ex As System.Exception
            End Try
        End Sub

#Region " issue 4: start, text, startup password "

        <Fact>
        Public Sub FirstRunInstallsTheTemplateDatabaseInTheChosenFolder()
            ' The install copies DATA\TEDDB_0005.sdf from beside the program, which is the test runner here.
            Dim template As String = Path.Combine(Application.StartupPath, "DATA", DBFILE)
            ' placed is True only when no DATA folder exists beside the runner; only then is the
            ' template copied in and the folder removed in Finally, so an existing one is left as
            ' it was.
            Dim placed As Boolean = Not Directory.Exists(Path.GetDirectoryName(template))
            If placed Then
                Directory.CreateDirectory(Path.GetDirectoryName(template))
                File.Copy(Path.Combine(Global.Tests.TestUtil.TestBinDir(), "DATA", DBFILE), template)
            End If
            Try
                Dim target As String = Path.Combine(_dir, "install")
                Directory.CreateDirectory(target)
                ' An empty DataBasePath leaves no database configured, as on a first run; OK must
                ' then set it to the chosen folder.
                Global.TextEncDec.My.MySettings.Default.DataBasePath = ""
                ' Show rather than ShowDialog keeps the dialog non-modal, so the test can fill it
                ' and click OK on this thread.
                Dim dlg As D_DataBaseCreate = Track(New D_DataBaseCreate())
                dlg.Show()
                Ctl(Of TextBox)(dlg, "txtDatabasePath").Text = target
                Click(dlg, "OK_Button")
                Assert.Equal(DialogResult.OK, dlg.DialogResult)
                Assert.True(File.Exists(Path.Combine(target, DBFILE)))
                Assert.Equal(target, Global.TextEncDec.My.MySettings.Default.DataBasePath)
                Assert.Equal(C_config.FILEEDMODE.AES, New C_config().ED_METHOD)   ' the new database is read
            Finally
                If placed Then Directory.Delete(Path.GetDirectoryName(template), True)
            End Try
        End Sub

        <Fact>
        Public Sub TextRoundTripsWithTheCommonKeyAndTheFixedPassword()
            ' Stores the fixed password in the database copy before the window reads its settings.
            SetConfig(Sub(c) c.ED_FIXEDPASSWORD = FIXED)
            Dim main As F_Main = OpenMain()
            Dim cipher As String = EncryptText(main, "rdoCommon", "共通鍵で暗号化する平文")
            ' The same text, key and mode give the same ciphertext, so the window's result can be
            ' checked against a direct call.
            Assert.Equal(C_EncDec.EncryptString("共通鍵で暗号化する平文", FIXED, C_EncDec.EDMODE.AES), cipher)
            Assert.Equal("共通鍵で暗号化する平文", DecryptText(main, cipher))
        End Sub

        <Fact>
        Public Sub TextLongerThanOneRsaBlockRoundTripsWithTheSharedKey()
            ' Each of the 9 characters takes 3 UTF-8 bytes, 27 per repeat and 1,080 for 40; at 214
            ' bytes per OAEP block of a 2048-bit key (256 minus 42), that needs 6 blocks.
            Dim plain As String = String.Concat(Enumerable.Repeat("共用鍵の長い平文。", 40))   ' 1,080 bytes: 6 OAEP blocks
            Dim main As F_Main = OpenMain()
            Dim cipher As String = EncryptText(main, "rdoPublic", plain)
            ' Encrypting with the shared key records it as key 1.
            Assert.Equal(1, Global.TextEncDec.My.MySettings.Default.LastUsedKey)
            Assert.Equal(plain, DecryptText(main, cipher))
        End Sub

        <Fact>
        Public Sub LoginCheckTakesTheStartupPasswordAndRefusesAnother()
            SetConfig(Sub(c) c.PASSWORD = "start!pw1")
            Dim main As F_Main = OpenMain()
            ' The second argument is the answer given to the login prompt.
            Assert.True(CBool(Answering(Function() Invoke(main, "subLoginCheck", True), "start!pw1")))
            Assert.False(CBool(Answering(Function() Invoke(main, "subLoginCheck", True), "wrong")))
            ' Only one message box appears over both calls, the refusal: the accepted password
            ' shows none.
            Assert.Equal("起動パスワードが違います。", Assert.Single(_messages))
        End Sub

        <Fact>
        Public Sub SelectKeyButtonShowsTheKeyDialogAndReloads()
            Dim main As F_Main = OpenMain()
            ' A value the reload must clear, so the last assert shows initCntrl ran again.
            Ctl(Of TextBox)(main, "txtEncrypted").Text = "before"
            ' The dialog's OK shows its message from inside the answering timer: a second timer answers it.
            Answering(Sub() Click(main, "btnSelectKey"))
            Assert.Equal("選択した鍵に設定しました。", Assert.Single(_messages))
            Assert.Equal("", Ctl(Of TextBox)(main, "txtEncrypted").Text)   ' initCntrl empties it
        End Sub

#End Region

#Region " issue 5: files, clipboard, tray, command line "

        <Fact>
        Public Sub FilesRoundTripThroughEncryptAndDecryptWithTheCommonKey()
            SetConfig(Sub(c) c.ED_FIXEDPASSWORD = FIXED)
            ' 1,000 random bytes and 26 more, each file's content seeded by its size.
            Dim files As String() = {NewFile("a.bin", 1000), NewFile("b.txt", 26)}
            Dim originals As Byte()() = files.Select(Function(f) File.ReadAllBytes(f)).ToArray()
            Dim main As F_Main = OpenMain()
            ' Encrypt is reached by reflection while its dialogs are answered; its .enc files land
            ' beside the originals.
            Assert.True(CBool(Answering(Function() Invoke(main, "Encrypt", files, False, True))))
            Dim encs As String() = files.Select(Function(f) f & ".enc").ToArray()
            ' The .enc content is exactly EncryptBinary's output for the fixed password in AES.
            Assert.Equal(originals(0), C_EncDec.DecryptBinary(File.ReadAllBytes(encs(0)), FIXED, C_EncDec.EDMODE.AES))
            ' The originals are deleted, so Decrypt must rebuild them from the .enc files alone.
            For Each f As String In files
                File.Delete(f)
            Next
            Assert.True(CBool(Answering(Function() Invoke(main, "Decrypt", encs, False, True))))
            Assert.Equal(originals, files.Select(Function(f) File.ReadAllBytes(f)).ToArray())
        End Sub

        <Fact>
        Public Sub FileRoundTripsThroughEncryptAndDecryptWithTheSharedKeyInSeveralBlocks()
            Dim f As String = NewFile("several.bin", 1000)   ' 5 OAEP blocks of a 2048-bit key
            Dim original As Byte() = File.ReadAllBytes(f)
            Dim main As F_Main = OpenMain()
            Ctl(Of RadioButton)(main, "rdoPublic").Checked = True
            Assert.True(CBool(Answering(Function() Invoke(main, "Encrypt", New String() {f}, False, True))))
            ' Five 256-byte cipher blocks make 1,280 bytes, and the file must be longer than that.
            Assert.True(New FileInfo(f & ".enc").Length > 5 * 256)
            File.Delete(f)
            Assert.True(CBool(Answering(Function() Invoke(main, "Decrypt", New String() {f & ".enc"}, False, True))))
            Assert.Equal(original, File.ReadAllBytes(f))
        End Sub

        <Fact>
        Public Sub ClipboardTextAndFilesAreEncryptedAndDecryptedAutomatically()
            SetConfig(Sub(c)
                          c.ED_FIXEDPASSWORD = FIXED
                          ' With ISCBDIRECT_FILECRYPT on, copied file lists are converted as well
                          ' as copied text.
                          c.ISCBDIRECT_FILECRYPT = True
                      End Sub)
            Dim f As String = NewFile("copied.txt", 40)
            Dim original As Byte() = File.ReadAllBytes(f)
            Dim main As F_Main = OpenMain()

            ' The tray item switches the clipboard mode, and the new mode is saved to the
            ' database.
            TrayItem(main, "tsmEncClip").PerformClick()
            Assert.Equal(C_config.CLIP_DIRECTEX_MODE.AUTOENC, New C_config().CLIPBOADDIRECTEX_MODE)
            ' Copied calls the clipboard handler directly, so no real copy or watcher is involved.
            Copied(main, New ClipboardEventArgs("コピーした平文"))
            Dim cipher As String = C_EncDec.EncryptString("コピーした平文", FIXED, C_EncDec.EDMODE.AES)
            ' The clipboard receives the cipher between two marker lines, joined with CRLF.
            Assert.Equal("---ここから暗号文---" & vbCrLf & cipher & vbCrLf & "---ここまで暗号文---", Clipboard.GetText())
            Copied(main, New ClipboardEventArgs(New System.Collections.Specialized.StringCollection() From {f}))
            ' A copied file is encrypted, and the clipboard then holds the .enc path in place of
            ' the original.
            Assert.Equal({f & ".enc"}, ClipboardFiles())

            TrayItem(main, "tsmDecClip").PerformClick()
            Assert.Equal(C_config.CLIP_DIRECTEX_MODE.AUTODEC, New C_config().CLIPBOADDIRECTEX_MODE)
            ' The bare cipher, without the marker lines, is what is copied for decryption.
            Copied(main, New ClipboardEventArgs(cipher))
            Assert.Equal("---ここから復号文---" & vbCrLf & "コピーした平文" & vbCrLf & "---ここまで復号文---", Clipboard.GetText())
            ' Deleting the original makes the decryption write it anew.
            File.Delete(f)
            Copied(main, New ClipboardEventArgs(New System.Collections.Specialized.StringCollection() From {f & ".enc"}))
            Assert.Equal(original, File.ReadAllBytes(f))
            ' After decryption the clipboard holds the restored file's path.
            Assert.Equal({f}, ClipboardFiles())
        End Sub

        <Fact>
        Public Sub TrayMenuSwitchesTheKeyAndTheOutputFolder()
            Dim main As F_Main = OpenMain()
            Dim sharedKey As ToolStripMenuItem = TrayItem(main, "tsmTTRSAPublic")
            For i As Integer = 1 To 2   ' a second click leaves the key chosen
                sharedKey.PerformClick()
                Assert.True(Ctl(Of RadioButton)(main, "rdoPublic").Checked)
                Assert.True(sharedKey.Checked)
            Next
            ' Choosing the shared key unchecks the common-key item.
            Assert.False(TrayItem(main, "tsmTTComAES").Checked)
            Assert.Equal(1, Global.TextEncDec.My.MySettings.Default.LastUsedKey)

            TrayItem(main, "tsmOPCFix").PerformClick()
            Assert.Equal(C_config.OUTPUTTYPE.FIX, New C_config().FILEOUTPUTTYPE)
            ' The three output-folder items act as one choice: only the FIX item is checked.
            Assert.Equal({True, False, False}, {"tsmOPCFix", "tsmOPCSame", "tsmOPCEvry"}.Select(Function(n) TrayItem(main, n).Checked).ToArray())
        End Sub

        <Fact>
        Public Sub CommandLineSwitchesEncryptAndDecryptTheirPathsAndEnd()
            ' The child program reads this fixed password from the same database copy, since
            ' RunProgram's user.config points it there.
            SetConfig(Sub(c) c.ED_FIXEDPASSWORD = FIXED)
            Dim files As String() = {NewFile("a.bin", 1000), NewFile("b.txt", 26)}
            Dim originals As Byte()() = files.Select(Function(f) File.ReadAllBytes(f)).ToArray()
            ' Exit code 0 after /enc with two paths, and each path gets a .enc beside it.
            Assert.Equal(0, RunProgram("/enc", files(0), files(1)))
            For Each f As String In files
                Assert.True(File.Exists(f & ".enc"))
                File.Delete(f)
            Next
            Assert.Equal(0, RunProgram("/dec", files(0) & ".enc", files(1) & ".enc"))
            Assert.Equal(originals, files.Select(Function(f) File.ReadAllBytes(f)).ToArray())
            File.Delete(files(0))
            Assert.Equal(0, RunProgram(files(0) & ".enc"))   ' a single .enc decrypts it
            Assert.Equal(originals(0), File.ReadAllBytes(files(0)))
        End Sub

#End Region

#Region " issue 5: error paths "

        <Fact>
        Public Sub WrongPasswordIsRefusedOnceTheSavedPasswordsFailToo()
            SetConfig(Sub(c) c.ED_FIXEDPASSWORD = FIXED)
            Dim f As String = Path.Combine(_dir, "other.txt")
            ' The .enc is made with a password other than FIXED.
            File.WriteAllBytes(f & ".enc", C_EncDec.EncryptBinary(System.Text.Encoding.UTF8.GetBytes("他人のパスワード"), "someone else's password", C_EncDec.EDMODE.AES))
            Dim main As F_Main = OpenMain()
            ' Decrypt returns False and writes no output file.
            Assert.False(CBool(Answering(Function() Invoke(main, "Decrypt", New String() {f & ".enc"}, False, True))))
            Assert.False(File.Exists(f))
            Assert.Equal("復号できません。", _messages.Last())
        End Sub

        <Fact>
        Public Sub TruncatedEncFileIsRefused()
            Dim f As String = NewFile("cut.bin", 1000)
            Dim main As F_Main = OpenMain()
            Ctl(Of RadioButton)(main, "rdoPublic").Checked = True
            Assert.True(CBool(Answering(Function() Invoke(main, "Encrypt", New String() {f}, False, True))))
            ' Keeping only the first 700 of the more than 1,280 bytes cuts the file short of its
            ' blocks.
            File.WriteAllBytes(f & ".enc", File.ReadAllBytes(f & ".enc").Take(700).ToArray())
            File.Delete(f)
            Assert.False(CBool(Answering(Function() Invoke(main, "Decrypt", New String() {f & ".enc"}, False, True))))
            Assert.False(File.Exists(f))
            ' Only the start of the message is fixed; what follows it is not checked.
            Assert.StartsWith("復号処理を中止しました", _messages.Last())
        End Sub

        <Fact>
        Public Sub MissingPathEndsTheProgramWithoutProcessingAnything()
            SetConfig(Sub(c) c.ED_FIXEDPASSWORD = FIXED)
            Dim f As String = NewFile("kept.txt", 26)
            ' The program still ends with 0 when one of its paths is missing.
            Assert.Equal(0, RunProgram("/enc", f, Path.Combine(_dir, "missing.txt")))
            ' No .enc appears even for the existing file: the paths are all checked before any is
            ' processed.
            Assert.False(File.Exists(f & ".enc"))
        End Sub

#End Region

#Region " issue 16: the RSA progress dialogs report a failed worker "

        <Fact>
        Public Sub DecodingDialogEndsAbortOnABlockOfTheWrongLength()
            Dim dlg As D_BackgroundDecoding = Track(New D_BackgroundDecoding())
            ' New Byte(9) {} is 10 bytes, far from a 128-byte block.
            dlg.SRCLIST = New List(Of Byte()) From {New Byte(9) {}}   ' a 1024-bit key's blocks are 128 bytes
            dlg.EncodeProvider = New System.Security.Cryptography.RSACryptoServiceProvider(1024)
            Assert.Equal(DialogResult.Abort, dlg.ShowDialog())
            ' After the events are handled the result must still be Abort, so a later report from
            ' the worker cannot overwrite it.
            Settle()
            Assert.Equal(DialogResult.Abort, dlg.DialogResult)
            ' No output list is kept when the worker fails.
            Assert.Null(dlg.CUTLIST)
        End Sub

        <Fact>
        Public Sub EncodingDialogEndsAbortWhenAChunkIsTooLongForTheKey()
            Dim dlg As D_BackgroundEncoding = Track(New D_BackgroundEncoding())
            dlg.SRCLIST = New List(Of Byte()) From {New Byte(199) {}}   ' a 1024-bit key takes at most 86 bytes with OAEP
            dlg.EncodeProvider = New System.Security.Cryptography.RSACryptoServiceProvider(1024)
            Assert.Equal(DialogResult.Abort, dlg.ShowDialog())
            Settle()
            Assert.Equal(DialogResult.Abort, dlg.DialogResult)
            ' As with decoding, a failed worker leaves no chunk list.
            Assert.Null(dlg.CUTLIST)
        End Sub

        ''' <summary>Handles the events for a while, as a caller's next dialog does, so that every worker has reported back.</summary>
        Private Shared Sub Settle()
            ' About 25 rounds of pumping with 20 ms pauses, half a second in all.
            Dim ends As Date = Now.AddSeconds(0.5)
            Do While Now < ends
                Application.DoEvents()
                System.Threading.Thread.Sleep(20)
            Loop
        End Sub

#End Region

#Region " helpers "

        Private Shared Sub SetConfig(ByVal change As Action(Of C_config))
            ' A fresh C_config reads the current values, so change touches only what it sets and
            ' SetConfigToTable writes the rest back unchanged; the tests call this before
            ' OpenMain, whose initData reads the settings.
            Dim cfg As New C_config()
            change(cfg)
            cfg.SetConfigToTable()
        End Sub

        Private Function NewFile(ByVal name As String, ByVal size As Integer) As String
            Dim data(size - 1) As Byte
            ' Seeding Random with size makes the content depend only on the size, and data(size -
            ' 1) holds exactly size bytes.
            Call New System.Random(size).NextBytes(data)
            Dim f As String = Path.Combine(_dir, name)
            File.WriteAllBytes(f, data)
            Return f
        End Function

        ''' <summary>The main window with its settings read and its controls set, as its Load does.</summary>
        Private Function OpenMain() As F_Main
            ' Track registers the window so Dispose frees it; the window is never shown.
            Dim main As F_Main = Track(New F_Main())
            ' initData runs before initCntrl, the order Load uses, so the controls are set from
            ' the settings just read.
            Invoke(main, "initData")
            Invoke(main, "initCntrl")
            Return main
        End Function

        Private Shared Function EncryptText(ByVal main As F_Main, ByVal radio As String, ByVal text As String) As String
            ' The radio button picks the key before the button runs.
            Ctl(Of RadioButton)(main, radio).Checked = True
            Ctl(Of TextBox)(main, "txtNormal").Text = text
            Click(main, "btnEnc")
            Return Ctl(Of TextBox)(main, "txtEncrypted").Text
        End Function

        Private Shared Function DecryptText(ByVal main As F_Main, ByVal cipher As String) As String
            ' txtNormal is cleared first so a leftover plain text cannot make the result look
            ' right.
            Ctl(Of TextBox)(main, "txtNormal").Text = ""
            Ctl(Of TextBox)(main, "txtEncrypted").Text = cipher
            Click(main, "btnDec")
            Return Ctl(Of TextBox)(main, "txtNormal").Text
        End Function

        ''' <summary>What the clipboard watcher reports for a copy: OnClipBoardChanged.</summary>
        Private Shared Sub Copied(ByVal main As F_Main, ByVal ev As ClipboardEventArgs)
            ' main is passed as the sender, and any message box the handler shows is answered.
            Answering(Function() Invoke(main, "OnClipBoardChanged", main, ev))
        End Sub

        ''' <summary>The file drop list on the clipboard (Mono gives the program's own as written).</summary>
        Private Shared Function ClipboardFiles() As String()
            Dim raw As Object = System.Windows.Forms.Clipboard.GetDataObject().GetData(DataFormats.FileDrop)
            ' The file drop list may come as a StringCollection or as a string array.
            If TypeOf raw Is System.Collections.Specialized.StringCollection Then
                Return CType(raw, System.Collections.Specialized.StringCollection).Cast(Of String)().ToArray()
            End If
            Return CType(raw, String())
        End Function

        Private Shared Function TrayItem(ByVal main As F_Main, ByVal name As String) As ToolStripMenuItem
            ' Reads a non-public instance property by name; a wrong name gives Nothing from
            ' GetProperty and the call then throws.
            Return CType(GetType(F_Main).GetProperty(name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(main), ToolStripMenuItem)
        End Function

        Private Shared Function Invoke(ByVal main As F_Main, ByVal name As String, ParamArray args() As Object) As Object
            ' Reflection reaches the window's non-public methods; an exception inside one arrives
            ' wrapped in a TargetInvocationException.
            Return GetType(F_Main).GetMethod(name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(main, args)
        End Function

        ''' <summary>
        ''' Starts the program itself with the arguments and waits for it to end. Its My.Settings (the
        ''' test's database, the disclaimer already accepted, the common key) go in the user.config that
        ''' Mono reads for it: XDG_DATA_HOME/company/TextEncDec.exe_Url_(SHA-1 of its code base).
        ''' </summary>
        Private Function RunProgram(ParamArray args() As String) As Integer
            Dim asm As System.Reflection.Assembly = GetType(F_Main).Assembly
            ' The company folder comes from the assembly's AssemblyCompany attribute.
            Dim company As String = CType(System.Attribute.GetCustomAttribute(asm, GetType(System.Reflection.AssemblyCompanyAttribute)), System.Reflection.AssemblyCompanyAttribute).Company
            ' The folder suffix is the SHA-1 of the escaped code base in UTF-8, written as two
            ' lowercase hex digits per byte.
            Dim hash As Byte() = System.Security.Cryptography.SHA1.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(asm.EscapedCodeBase))
            Dim home As String = Path.Combine(_dir, "home")
            Dim cfgDir As String = Path.Combine(home, company, "TextEncDec.exe_Url_" & String.Concat(hash.Select(Function(b) b.ToString("x2"))))
            Directory.CreateDirectory(cfgDir)
            ' The child gets the test's database folder, IsShowReadme False and LastUsedKey 0.
            File.WriteAllText(Path.Combine(cfgDir, "user.config"),
                "<?xml version=""1.0"" encoding=""utf-8""?><configuration><configSections>" &
                "<sectionGroup name=""userSettings"" type=""System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"">" &
                "<section name=""TextEncDec.My.MySettings"" type=""System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"" requirePermission=""false"" />" &
                "</sectionGroup></configSections><userSettings><TextEncDec.My.MySettings>" &
                "<setting name=""DataBasePath"" serializeAs=""String""><value>" & Path.Combine(_dir, "db") & "</value></setting>" &
                "<setting name=""IsShowReadme"" serializeAs=""String""><value>False</value></setting>" &
                "<setting name=""LastUsedKey"" serializeAs=""String""><value>0</value></setting>" &
                "</TextEncDec.My.MySettings></userSettings></configuration>")
            ' Each argument is wrapped in double quotes so that paths with spaces stay whole.
            Dim psi As New System.Diagnostics.ProcessStartInfo("mono", """" & asm.Location & """ " & String.Join(" ", args.Select(Function(a) """" & a & """")))
            psi.UseShellExecute = False
            ' Output and error are redirected and read asynchronously, so a full pipe cannot stall
            ' the child.
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            ' XDG_DATA_HOME points the child at the folder holding the user.config written above.
            psi.EnvironmentVariables("XDG_DATA_HOME") = home
            Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                p.BeginOutputReadLine()
                p.BeginErrorReadLine()
                ' The events are handled meanwhile: the program asks this process for the clipboard
                ' when this process holds it.
                Dim ends As Date = Now.AddMinutes(2)
                ' WaitForExit(100) polls every 100 ms, leaving the loop free to pump events in
                ' between.
                Do Until p.WaitForExit(100)
                    Application.DoEvents()
                    ' After two minutes the child is killed and the test fails rather than hang.
                    If Now > ends Then
                        p.Kill()
                        Assert.Fail("TextEncDec.exe " & String.Join(" ", args) & " did not end")
                    End If
                Loop
                Return p.ExitCode
            End Using
        End Function

        Private Function Track(Of T As Form)(ByVal frm As T) As T
            ' Every tracked form is disposed in Dispose; returning the same form lets a caller
            ' wrap New in the call.
            _forms.Add(frm)
            Return frm
        End Function

#End Region

    End Class

End Namespace
