' Runs a tray-resident text and file encryption tool: Load reads the command line and either shows
' the window after the startup password check, parks it in the tray, or runs one batch encrypt or
' decrypt and exits. Encrypt sorts the given paths and picks an RSA public key or a common-key
' password. It then hands each output to EncryptFile, while Decrypt hands everything to C_Crypter.
' OnClipBoardChanged, fed by the clipboard viewer, converts clipboard text or files automatically.
' The key is chosen from My.Settings.LastUsedKey, which FormClosing saves. Shared flags tie the
' parts together: _IsDoingEncDec keeps the clipboard handler out while work runs,
' _CBOutFileDropList collects output paths for the clipboard, _IsStayHidden keeps the window
' hidden, and _IsFourceExit lets a close really end the program instead of going to the tray.
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

#Region " コントロール定義 "

#End Region

#Region " プロパティ定義 "

    ''' <summary>システム設定格納庫オブジェクト</summary>
    ''' <remarks>ｾｯﾄ原則使用不可</remarks>
    Public Property CONFIG() As C_config
        Get
            Return _config
        End Get
        Set(ByVal value As C_config)
            _config = value
        End Set
    End Property

#End Region

#Region " フィールド定義 "

    ''' <summary>クリップボード監視オブジェクト</summary>
    Private viewer As MyClipboardViewer = New MyClipboardViewer(Me)

    Private _IsGroupKeyMode As Boolean

    ''' <summary>クリップボード直接処理ファイル一時作業領域パス</summary>
    Private _CBTempFolderPath As String

    ''' <summary>非表示のまま保つ(起動時にトレイへ隠した場合)</summary>
    Private _IsStayHidden As Boolean

    ''' <summary>フォームロード済み</summary>
    Private _IsLoaded As Boolean

#End Region

#Region " コンストラクタ及び終了処理  "

    ''' <summary>コンストラクタ</summary>
    ''' <remarks>インスタンスの初期化及びクリップボード監視イベントハンドラの追加指定を行う</remarks>
    Public Sub New()
        MyBase.New()

        ' The handler is attached before InitializeComponent, but OnClipBoardChanged returns while
        ' _config is Nothing, so clipboard changes that arrive before settings are assigned are
        ' ignored.
        AddHandler viewer.ClipboardHandler, AddressOf Me.OnClipBoardChanged

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _IsDoingEncDec = False
        ' While this stays False, FormClosing in tray mode cancels the close and hides the window
        ' instead; each batch and error exit sets it to True first.
        _IsFourceExit = False
        ' Clipboard auto-conversion runs without a fixed password only when this is True, and it
        ' is also passed on as the askPassword argument.
        _IsPassRequest = False

        ' Both lists start as Nothing; EncryptFile records output paths only while
        ' _CBOutFileDropList is not Nothing, and only the clipboard handler creates it.
        _CBFileDropList = Nothing
        _CBOutFileDropList = Nothing
    End Sub

    ''' <summary>フォームクローズイベント</summary>
    ''' <param name="sender">オブジェクト送信元</param>
    ''' <param name="e">フォームクローズイベントハンドラ</param>
    ''' <remarks>トレイの終了イベントは存在しないため、当イベントで行う。</remarks>
    Private Sub F_Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Reached only when FormClosing did not cancel, so a real close ends the whole
        ' application, tray icon included.
        Application.Exit()
    End Sub

    ''' <summary>ウィンドウ破棄時にタスクトレイのアイコンを外す</summary>
    ''' <remarks>
    ''' Under Mono an icon still in the tray when the program ends is removed by its finalizer after
    ''' the display connection is closed, which crashes or hangs the exit (Application.Exit raises
    ''' no FormClosed there).
    ''' </remarks>
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        ' RecreatingHandle is True when a property change such as ShowInTaskbar rebuilds the
        ' window; the icon must stay then, because Load makes that change for batch runs.
        If Not Me.RecreatingHandle Then
            nfiTaskTray.Visible = False
        End If
        MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>フォームクロージングイベント</summary>
    ''' <param name="sender">オブジェクト送信元</param>
    ''' <param name="e">キャンセルイベントハンドラー</param>
    ''' <remarks>アプリケーション終了状態を判別し、任意の処理を行う</remarks>
    Private Sub F_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saving is offered only in NORMAL status; during LOADING, STARTUP_LOADING or MINIMUM
        ' (batch) runs SAVE_TEXT is cleared without asking. Both operands of And are evaluated.
        If txtNormal.Text.Trim.Length > 0 And _TaskStatus = TASK_STATUSID.NORMAL Then
            If MessageBox.Show("入力されている平文を保存しますか？", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                _config.SAVE_TEXT = txtNormal.Text.Trim
            Else
                txtNormal.Text = ""
                _config.SAVE_TEXT = ""
            End If
        Else
            _config.SAVE_TEXT = ""
        End If

        ' SAVE_TEXT is decided in every branch above before it is stored here.
        _config.SetText()

        ' The checked tray menu item picks the clipboard mode; if none is checked,
        ' CLIPBOADDIRECTEX_MODE keeps its earlier value.
        If tsmEncClip.Checked = True Then
            _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTOENC
        ElseIf tsmDecClip.Checked = True Then
            _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTODEC
        ElseIf tsmNoneClip.Checked = True Then
            _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.NONE
        End If

        _config.SetCBDirectMode()
        _config.SetCBDirect_FileCrypt()

        '終了時に現在の操作鍵方式設定を保存する
        If rdoPublic.Checked = True Then
            ' Key codes: 1 public (rdoPublic), 2 personal, 3 group; Encrypt and Decrypt read the
            ' same codes to pick their key.
            My.Settings.LastUsedKey = 1
        ElseIf rdoPersonal.Checked = True Then
            My.Settings.LastUsedKey = 2
        ElseIf rdoGroup.Checked = True Then
            My.Settings.LastUsedKey = 3
        Else
            ' 0 means none of the three is checked, which Encrypt and Decrypt treat as the
            ' common-key (password) method.
            My.Settings.LastUsedKey = 0
        End If
        ' Saved at once so the next start, including a command-line batch run, uses the key method
        ' chosen at close.
        My.Settings.Save()

        ' In tray mode a user close becomes a hide: the close is cancelled, the clipboard emptied,
        ' and the toggle handler hides the visible window and shows the balloon tip.
        If _config.IS_INTASKTRAY = True AndAlso _IsFourceExit = False Then
            e.Cancel = True
            Clipboard.Clear()
            Me.nfiTaskTray_DoubleClick(sender, e)
        End If
    End Sub

#End Region

#Region " フォームロード "

    ''' <summary>フォームロードイベント</summary>
    ''' <param name="sender">オブジェクト送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub F_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again when the handle is recreated inside Load (ShowInTaskbar below):
        ' the window loads once.
        If _IsLoaded Then
            Exit Sub
        End If
        ' Set before the Try so that a Load raised again while the window is rebuilt returns at
        ' the check above.
        _IsLoaded = True
        Try
            ' LOADING keeps FormClosing from offering to save text if the load ends early.
            _TaskStatus = TASK_STATUSID.LOADING

            '通常メニュー選択
            tsmMainView_NML.PerformClick()

            '処理領域の初期化実行
            Call initData()

            'コントロールの初期化処理
            Call initCntrl()

            ' args(0) is the program path, so Length 1 means no arguments, 2 means one argument (a
            ' file or "/stup"), and more means a switch in args(1) followed by paths.
            Dim args() As String
            args = Environment.GetCommandLineArgs()
            Select Case args.Length
                Case 1
                    ' An interactive start asks for the startup password whenever one is set,
                    ' whatever NOTREQUESTPASS says.
                    If Me.subLoginCheck(True) = False Then
                        _IsFourceExit = True
                        Application.Exit()
                        Exit Sub
                    End If
                    ' NORMAL status lets FormClosing offer to save typed text.
                    _TaskStatus = TASK_STATUSID.NORMAL
                    Me.VisibleChange(True)
                Case 2
                    ' A single ".enc" path is decrypted and the program ends; any other single
                    ' argument except "/stup" ends it at once. For example "C:\a\report.txt.enc"
                    ' is decrypted, while "report.txt" does nothing.
                    If args.Length > 1 AndAlso args(1) <> "/stup" Then
                        Dim FilePath As String = args(1)
                        ' The comparison is exact, so ".ENC" takes the exit branch.
                        If Path.GetExtension(FilePath) = ".enc" Then
                            _TaskStatus = TASK_STATUSID.STARTUP_LOADING
                            ' A non-interactive check, so NOTREQUESTPASS can skip the prompt.
                            If Me.subLoginCheck(False) = False Then
                                _IsFourceExit = True
                                Application.Exit()
                                Exit Sub
                            End If
                            Dim targetFileList As New List(Of String)
                            targetFileList.Add(args(1))
                            _TaskStatus = TASK_STATUSID.MINIMUM
                            ' Batch runs stay out of the taskbar while the files are processed.
                            ' Set before hiding: the change recreates the window, which Mono
                            ' would show again.
                            Me.ShowInTaskbar = False
                            Me.VisibleChange(False)
                            ' askPassword False lets the fixed password be used if present;
                            ' isBatch True leaves the cursor alone.
                            Me.Decrypt(targetFileList.ToArray, False, True)
                            ' Lets FormClosing close the form instead of sending it to the tray.
                            _IsFourceExit = True
                            Application.Exit()
                            Exit Sub
                        Else
                            _IsFourceExit = True
                            Application.Exit()
                            Exit Sub
                        End If
                    End If
                    ' "/stup" starts hidden in the tray with no password check; the password is
                    ' asked when the window is opened from the tray icon.
                    _TaskStatus = TASK_STATUSID.MINIMUM
                    Me.VisibleChange(False)
                Case Else
                    ' Paths start at args(2); one path that is neither a file nor a folder ends
                    ' the run before any password is asked or anything is processed.
                    Dim targetFileList As New List(Of String)
                    For i As Integer = 2 To args.Length - 1
                        If File.Exists(args(i)) = True Or Directory.Exists(args(i)) = True Then
                            targetFileList.Add(args(i))
                        Else
                            _IsFourceExit = True
                            Application.Exit()
                            Exit Sub
                        End If
                    Next

                    If targetFileList.Count >= 1 Then
                        If Me.subLoginCheck(False) = False Then
                            _IsFourceExit = True
                            Application.Exit()
                            Exit Sub
                        End If

                        _TaskStatus = TASK_STATUSID.MINIMUM
                        Me.ShowInTaskbar = False
                        Me.VisibleChange(False)

                        ' An unknown switch processes nothing but still exits. Example: "/encp
                        ' C:\a.txt C:\docs" encrypts both and always prompts for the password.
                        Select Case args(1)
                            Case "/enc"
                                Me.Encrypt(targetFileList.ToArray, False, True)
                            Case "/dec"
                                Me.Decrypt(targetFileList.ToArray, False, True)
                            Case "/encp"
                                Me.Encrypt(targetFileList.ToArray, True, True)
                            Case "/decp"
                                Me.Decrypt(targetFileList.ToArray, True, True)
                        End Select

                        _IsFourceExit = True
                        Application.Exit()
                        Exit Sub
                    End If
            End Select

        Catch ex As Exception
            ' Any failure during load is reported and the program ends, even if the window was
            ' already shown.
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            _IsFourceExit = True
            Application.Exit()
        End Try
    End Sub

#End Region

#Region " 認証・表示切替 "

    ''' <summary>起動パスワードの確認</summary>
    ''' <param name="isInteractive">画面を開く起動か(False:コマンドライン等の変換のみ)</param>
    ''' <returns>使用してよければTrue</returns>
    ''' <remarks>
    ''' Without a startup password there is nothing to ask. NOTREQUESTPASS spares only the
    ''' non-interactive runs the prompt. C_config gives PASSWORD in clear (it is stored encrypted),
    ''' so the typed password is compared with it as it is.
    ''' </remarks>
    Private Function subLoginCheck(ByVal isInteractive As Boolean) As Boolean
        If _config.PASSWORD = "" Then
            Return True
        End If
        If isInteractive = False AndAlso _config.NOTREQUESTPASS = True Then
            Return True
        End If

        ' Centred and topmost because the main window may be hidden when this is asked.
        Dim dlg As D_RequestPassword = New D_RequestPassword
        dlg.FILENAME = "起動パスワード"
        dlg.StartPosition = FormStartPosition.CenterScreen
        dlg.TopMost = True
        ' Cancelling counts as failure, so callers exit or leave the window hidden.
        If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return False
        End If
        ' One attempt only: a wrong password returns False without asking again.
        If dlg.PASSWORD <> _config.PASSWORD Then
            MessageBox.Show("起動パスワードが違います。", "認証エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End If
        Return True
    End Function

    ''' <summary>メイン画面の表示/トレイへの格納</summary>
    ''' <param name="show">True:表示して前面へ False:隠す(トレイのアイコンのみ)</param>
    Private Sub VisibleChange(ByVal show As Boolean)
        ' The flag keeps the window hidden when Application.Run shows the main form after Load.
        _IsStayHidden = Not show
        If show Then
            Me.Visible = True
            ' Restored from minimized before Activate so the window actually comes to the front.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Me.Activate()
        Else
            Me.Visible = False
        End If
    End Sub

    ''' <summary>表示要求の制御</summary>
    ''' <remarks>A window hidden inside Load is shown again by Application.Run: hide it at once.</remarks>
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        ' The request is applied and then reverted while _IsStayHidden is set; VisibleChange(True)
        ' clears the flag before setting Visible, so its own show gets through.
        MyBase.SetVisibleCore(value)
        If value = True AndAlso _IsStayHidden = True Then
            MyBase.SetVisibleCore(False)
        End If
    End Sub

    ''' <summary>タスクトレイアイコンのダブルクリック(メイン画面の開閉)</summary>
    ''' <remarks>FormClosing calls it to send the window to the tray; the tray menu's メイン画面(開閉) joins it.</remarks>
    Private Sub nfiTaskTray_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nfiTaskTray.DoubleClick, tsmOpenWindow.Click
        ' Acts as a toggle: a visible window is hidden with a 3000 ms balloon tip, and a hidden
        ' one is shown only after the password check.
        If Me.Visible = True Then
            Me.VisibleChange(False)
            nfiTaskTray.ShowBalloonTip(3000)
        Else
            '開く前に起動パスワードを確認する
            If Me.subLoginCheck(False) = False Then
                Exit Sub
            End If
            ' NORMAL status lets FormClosing offer to save typed text later.
            _TaskStatus = TASK_STATUSID.NORMAL
            Me.VisibleChange(True)
        End If
    End Sub

#End Region

#Region " ファイル暗号化・復号化 "

    ''' <summary>ファイル・フォルダの暗号化</summary>
    ''' <param name="paths">対象のファイル・フォルダ</param>
    ''' <param name="askPassword">共通鍵のパスワードを固定パスワードに関わらず要求する</param>
    ''' <param name="isBatch">画面を使わない処理(コマンドライン・クリップボード)</param>
    ''' <returns>一つ以上暗号化したらTrue</returns>
    ''' <remarks>
    ''' Writes what C_Crypter.Decrypt reads. Common key: C_EncDec.EncryptBinary of the data with the
    ''' password in ED_METHOD. RSA key: the data cut into blocks of the OAEP size, each encrypted by
    ''' D_BackgroundEncoding, joined with "_THIS_IS_SEPARATE_" and wrapped by C_EncDec's AES with
    ''' DEF_PASS_RSA. The file is the source's name and ".enc" (".zip.enc" when compressed), so the
    ''' decrypted file takes the name back. Compression, folders, packing and random names act
    ''' only with a licence key.
    ''' </remarks>
    Private Function Encrypt(ByVal paths() As String, ByVal askPassword As Boolean, ByVal isBatch As Boolean) As Boolean
        ' An empty list returns before _IsDoingEncDec or the cursor is touched.
        If paths Is Nothing OrElse paths.Length = 0 Then
            Return False
        End If
        Dim stDate As Date = Now
        Dim lngCount As Integer = 0

        'ライセンス機能
        Dim isLicensed As Boolean = (_config.LICENSEKEY <> "")
        ' Without a licence key every option is False and filesType stays SELFFILE.
        Dim isCompress As Boolean = isLicensed AndAlso _config.IS_COMPRESS
        Dim isFolder As Boolean = isLicensed AndAlso _config.IS_FOLDERCOMPRESS
        Dim isRandomName As Boolean = isLicensed AndAlso _config.IS_RANDOMFILENAME
        'フォルダ単位・まとめは要圧縮オプション
        Dim filesType As C_config.ED_FILES_TYPE = C_config.ED_FILES_TYPE.SELFFILE
        ' PACKING and SELFFOLDER need compression; otherwise EDFILES_TYPE is ignored and each file
        ' is encrypted on its own.
        If isCompress Then
            filesType = _config.EDFILES_TYPE
        End If

        ' Keeps the clipboard handler from reacting while this runs; the Finally resets it on
        ' every exit, early returns included.
        _IsDoingEncDec = True
        If Not isBatch Then
            Me.Cursor = Cursors.WaitCursor
        End If
        Try
            '対象の振り分け(フォルダはライセンス機能)
            Dim files As New List(Of String)
            Dim folders As New List(Of String)
            Dim isSkipFolder As Boolean = False
            For Each item As String In paths
                ' Trailing separators are trimmed so "C:\docs\" becomes "C:\docs", which
                ' GetFileName and GetDirectoryName below need. Paths that exist as neither file
                ' nor folder are dropped silently.
                Dim target As String = item.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                If File.Exists(target) Then
                    files.Add(target)
                ElseIf Directory.Exists(target) Then
                    If isFolder Then
                        folders.Add(target)
                    Else
                        isSkipFolder = True
                    End If
                End If
            Next
            ' Shown in batch runs too, and processing goes on with the files.
            If isSkipFolder Then
                MessageBox.Show("フォルダは暗号化の対象外です。(ファイルのみ処理します)", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            If files.Count = 0 AndAlso folders.Count = 0 Then
                Return False
            End If

            '鍵の準備(公開鍵はbtnEncと同じ選択)
            Dim rsa As RSACryptoServiceProvider = Nothing
            Dim PW As String = Nothing
            ' A non-zero key code selects RSA; FromXmlString replaces the key pair generated at
            ' CRYPTKEYLENGTH, and code 3 takes the key selected in _keyList.
            If My.Settings.LastUsedKey <> 0 Then
                rsa = New RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                If My.Settings.LastUsedKey = 1 Then
                    rsa.FromXmlString(_config.STR_SYS_PUBKEY)
                ElseIf My.Settings.LastUsedKey = 2 Then
                    rsa.FromXmlString(_config.STR_PER_PUBKEY)
                Else
                    rsa.FromXmlString(_keyList.SELECTED_KEY)
                End If
            Else
                Dim _sec As C_Security = New C_Security
                ' The prompt title is the single path, or a generic label for several; askPassword
                ' forces the prompt even when a fixed password exists.
                PW = _sec.GetPasswordKey(askPassword, CStr(IIf(paths.Length = 1, paths(0), "ファイル暗号化")), Me)
                If PW Is Nothing OrElse PW = "" Then
                    MessageBox.Show("処理をキャンセルします。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            ' One stamp (yyyyMMddHHmmss) is shared by every output of the run, so their names
            ' match.
            Dim stamp As String = Now.ToString("yyyyMMddHHmmss")
            Select Case filesType
                ' Everything goes into one zip: files a.txt and folder docs give a single
                ' TPACK_<stamp>.zip.enc, counted once.
                Case C_config.ED_FILES_TYPE.PACKING
                    '全てを一つに(TPACK_yyyyMMddHHmmss.zip.enc)
                    Dim items As New List(Of String)(files)
                    items.AddRange(folders)
                    If EncryptFile(items.ToArray, "TPACK_" & stamp & ".zip", True, "", rsa, PW) Then lngCount += 1
                Case C_config.ED_FILES_TYPE.SELFFOLDER
                    'フォルダごとに(TPACK_yyyyMMddHHmmss_フォルダ名.zip.enc)、ファイルはファイルごと
                    For Each f As String In files
                        If EncryptFile(New String() {f}, GetEncName(f, isCompress, isRandomName, stamp), isCompress Or isRandomName, "", rsa, PW) Then lngCount += 1
                    Next
                    For Each d As String In folders
                        ' Each folder is zipped whole with its name in the output, while loose
                        ' files follow the per-file naming.
                        If EncryptFile(New String() {d}, "TPACK_" & stamp & "_" & Path.GetFileName(d) & ".zip", True, "", rsa, PW) Then lngCount += 1
                    Next
                Case Else
                    'ファイルごとに(フォルダは中のファイル全て、固定出力先ではフォルダ構成を残す)
                    For Each f As String In files
                        If EncryptFile(New String() {f}, GetEncName(f, isCompress, isRandomName, stamp), isCompress Or isRandomName, "", rsa, PW) Then lngCount += 1
                    Next
                    For Each d As String In folders
                        ' C_FolderManager lists the files under the folder; a Nothing list skips
                        ' that folder.
                        Dim fm As C_FolderManager = New C_FolderManager(New String() {d})
                        If fm.ALL_FULLPATHLIST Is Nothing Then Continue For
                        ' Measured from the folder's parent so the folder name stays in subFolder.
                        ' Example: d = "C:\data\docs" gives baseLength 7, and
                        ' "C:\data\docs\sub\x.txt" yields "\docs\sub", trimmed to "docs\sub". Only
                        ' FIX output uses it.
                        Dim baseLength As Integer = Path.GetDirectoryName(d).Length
                        For Each f As String In fm.ALL_FULLPATHLIST
                            Dim subFolder As String = Path.GetDirectoryName(f).Substring(baseLength).TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                            If EncryptFile(New String() {f}, GetEncName(f, isCompress, isRandomName, stamp), isCompress Or isRandomName, subFolder, rsa, PW) Then lngCount += 1
                        Next
                    Next
            End Select

            If lngCount > 0 Then
                If PW IsNot Nothing Then
                    '使用したパスワードを保管(復号失敗時に試す)
                    Try
                        Dim fpl As C_FixPassList = New C_FixPassList
                        ' Labelled "FE:" with the first path's name and the method; a failure to
                        ' store is ignored so it cannot undo a finished encryption.
                        fpl.AddFixPassword(PW, "FE:" & Path.GetFileName(paths(0)) & "_" & _config.ED_METHOD.ToString)
                    Catch ex As Exception
                    End Try
                End If
                ' Seconds with two decimals and grouping, e.g. 1234.5 becomes "1,234.50".
                Dim stTime As String = Now.Subtract(stDate).TotalSeconds.ToString("#,##0.00")
                Dim frm As F_AutoCloseMessage = New F_AutoCloseMessage
                frm.lblMessage.Text = "暗号化処理完了(" & stTime & "秒)"
                If Me.Visible Then
                    frm.StartPosition = FormStartPosition.CenterParent
                    frm.ShowDialog(Me)
                Else
                    frm.StartPosition = FormStartPosition.CenterScreen
                    frm.ShowDialog()
                End If
            End If
            ' True when at least one output was written; if every output fails without an
            ' exception, no completion message appears.
            Return lngCount > 0
        Catch ex As Exception
            ' An exception from EncryptFile stops the whole run here; outputs written before it
            ' remain.
            MessageBox.Show("暗号化できません。" & vbCrLf & ex.Message, "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            _IsDoingEncDec = False
            ' Reset even in batch runs, where it was never changed.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>共通鍵の暗号方式(ED_METHOD)に当たる C_EncDec の方式</summary>
    Private Function GetCommonKeyMode() As C_EncDec.EDMODE
        Select Case _config.ED_METHOD
            Case C_config.FILEEDMODE.DES
                Return C_EncDec.EDMODE.DES
            Case C_config.FILEEDMODE.TRPLDES
                Return C_EncDec.EDMODE.TRPLDES
            ' Any method other than DES and TRPLDES, including values added later, maps to AES.
            Case Else
                Return C_EncDec.EDMODE.AES
        End Select
    End Function

    ''' <summary>ファイルごとの暗号化ファイル名(.encの前まで)</summary>
    ''' <remarks>A random name (TFILE_yyyyMMddHHmmss_XXXX) needs the zip, which keeps the real name.</remarks>
    Private Function GetEncName(ByVal filePath As String, ByVal isCompress As Boolean, ByVal isRandomName As Boolean, ByVal stamp As String) As String
        ' The random name wins over compression and always ends in ".zip"; callers pass isCompress
        ' Or isRandomName as isZip so the real name survives inside the zip. "report.txt" becomes
        ' "report.txt", "report.txt.zip" or "TFILE_<stamp>_" plus the C_RandomString.Create(4)
        ' part and ".zip".
        If isRandomName Then
            Return "TFILE_" & stamp & "_" & C_RandomString.Create(4) & ".zip"
        ElseIf isCompress Then
            Return Path.GetFileName(filePath) & ".zip"
        Else
            Return Path.GetFileName(filePath)
        End If
    End Function

    ''' <summary>一つの暗号化ファイルを作る</summary>
    ''' <param name="items">元のファイル・フォルダ(ZIPにしない場合はファイル一つ)</param>
    ''' <param name="outName">出力名(.encの前まで)</param>
    ''' <param name="isZip">ZIPにまとめてから暗号化する</param>
    ''' <param name="subFolder">固定出力先の下に作るフォルダ</param>
    ''' <param name="rsa">公開鍵(共通鍵の場合はNothing)</param>
    ''' <param name="password">共通鍵のパスワード</param>
    Private Function EncryptFile(ByVal items() As String, ByVal outName As String, ByVal isZip As Boolean, ByVal subFolder As String, ByVal rsa As RSACryptoServiceProvider, ByVal password As String) As Boolean
        ' Empty means no temporary zip was made; the Finally deletes only a path set here.
        Dim zipFile As String = ""
        Try
            '出力先(FILEOUTPUTTYPE)
            Dim dstFile As String
            ' FIX writes under ENCFILEEXPORTPATH (or FILES beside the program) plus subFolder,
            ' SAME writes beside the first item, and any other value asks per output, where
            ' cancelling skips only this output.
            Select Case _config.FILEOUTPUTTYPE
                Case C_config.OUTPUTTYPE.FIX
                    Dim dstDir As String = _config.ENCFILEEXPORTPATH
                    If dstDir = "" Then
                        dstDir = Path.Combine(Application.StartupPath, "FILES")
                    End If
                    ' An empty subFolder leaves dstDir unchanged.
                    dstDir = Path.Combine(dstDir, subFolder)
                    If Not Directory.Exists(dstDir) Then
                        Directory.CreateDirectory(dstDir)
                    End If
                    dstFile = Path.Combine(dstDir, outName & ".enc")
                Case C_config.OUTPUTTYPE.SAME
                    ' For a PACKING zip this is the first item's folder.
                    dstFile = Path.Combine(Path.GetDirectoryName(items(0)), outName & ".enc")
                Case Else
                    dlgFileSave.Title = "暗号化ファイルの出力先選択"
                    dlgFileSave.DefaultExt = "enc"
                    dlgFileSave.OverwritePrompt = True
                    dlgFileSave.InitialDirectory = Path.GetDirectoryName(items(0))
                    dlgFileSave.FileName = outName & ".enc"
                    If dlgFileSave.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        dstFile = dlgFileSave.FileName
                    Else
                        MessageBox.Show("このファイルの暗号化を中止します。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Return False
                    End If
            End Select

            '元データ(圧縮する場合は作業領域にZIPを作る)
            Dim srcFile As String = items(0)
            If isZip Then
                Dim fm As C_FolderManager = New C_FolderManager(items)
                If fm.ALL_FULLPATHLIST Is Nothing Then
                    Return False
                End If
                'ZIP内のパスは共通の親フォルダから(フォルダ名を残す)
                Dim cutName As String = Path.GetDirectoryName(items(0))
                ' Walks cutName up until every item lies below it. Example: "C:\a\b\x.txt" and
                ' "C:\a\c" start at "C:\a\b", which "C:\a\c" is not under, so it rises to "C:\a"
                ' and becomes "C:\a\", giving entries "b\x.txt" and "c\...".
                For Each item As String In items
                    Do While cutName IsNot Nothing AndAlso Not item.StartsWith(cutName.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar)
                        cutName = Path.GetDirectoryName(cutName)
                    Loop
                Next
                ' Reaching the drive root or Nothing leaves cutName empty.
                If cutName Is Nothing OrElse cutName = Path.GetPathRoot(cutName) Then
                    cutName = ""
                Else
                    cutName = cutName.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
                End If

                Dim tempDir As String = _config.TEMPDIRPATH
                If tempDir = "" Then
                    tempDir = Path.Combine(Application.StartupPath, "TEMP")
                End If
                If Not Directory.Exists(tempDir) Then
                    Directory.CreateDirectory(tempDir)
                End If
                ' A new GUID name per call keeps concurrent or repeated zips apart; it is removed
                ' in the Finally.
                zipFile = Path.Combine(tempDir, Guid.NewGuid.ToString("N") & ".zip")

                Dim isZipped As Boolean
                ' A chosen archiver with its default extraction password is used only with a
                ' licence key and a selected name.
                If _config.LICENSEKEY <> "" AndAlso _config.SELECTARCNAME <> "" Then
                    '選択されたアーカイバ(既定の解凍パスワード付き)
                    Dim arcInfo As New C_ZipUtil.ArciveInfo
                    arcInfo.path = _config.SELECTARCNAME
                    arcInfo.apiName = New C_ArcList().GetAPIName(_config.SELECTARCNAME)
                    arcInfo.defPassword = _config.ARCPASSWORD
                    isZipped = C_ZipUtil.Zip(fm.ALL_FULLPATHLIST, zipFile, True, cutName, arcInfo)
                Else
                    isZipped = C_ZipUtil.Zip(fm.ALL_FULLPATHLIST, zipFile, True, cutName)
                End If
                If Not isZipped Then
                    MessageBox.Show("圧縮に失敗しました。" & vbCrLf & outName, "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return False
                End If
                srcFile = zipFile
            End If

            ' The whole source, or the temporary zip, is read into memory at once.
            Dim srcBytes As Byte() = File.ReadAllBytes(srcFile)
            Dim encBytes As Byte()
            If rsa IsNot Nothing Then
                'RSAで一度に暗号化できる長さに分割(空のファイルも一ブロック)
                Dim blockSize As Integer = C_CryptUtility.GetRGBLengthOAEPPadding(rsa.KeySize, C_CryptUtility.PADDING_TYPE.SHA1)
                Dim srcList As List(Of Byte()) = C_StringUtility.CutByteAsSize(srcBytes, blockSize)
                ' An empty file still yields one empty block, so the output holds one encrypted
                ' block.
                If srcList.Count = 0 Then
                    srcList.Add(New Byte() {})
                End If
                ' The dialog runs the block encryption modally, owned by this form, and returns
                ' the encrypted blocks in CUTLIST.
                Dim frm As D_BackgroundEncoding = New D_BackgroundEncoding
                frm.ObjectName = Path.GetFileName(dstFile)
                frm.SRCLIST = srcList
                frm.EncodeProvider = rsa
                frm.ShowInTaskbar = False
                If Me.Visible AndAlso Me.WindowState = FormWindowState.Normal Then
                    frm.StartPosition = FormStartPosition.CenterParent
                Else
                    frm.StartPosition = FormStartPosition.CenterScreen
                End If
                frm.ShowDialog(Me)
                ' A failed worker ends the dialog with Abort and leaves CUTLIST Nothing.
                If frm.DialogResult <> Windows.Forms.DialogResult.OK OrElse frm.CUTLIST Is Nothing Then
                    frm.Dispose()
                    MessageBox.Show("暗号化を中止しました。" & vbCrLf & Path.GetFileName(dstFile), "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                '区切り込みで連結し、固定キーのAESで包む
                encBytes = C_EncDec.EncryptBinary(C_StringUtility.JoinByte(frm.CUTLIST), M_common.DEF_PASS_RSA, C_EncDec.EDMODE.AES)
                frm.Dispose()
            Else
                ' The common key encrypts the whole data in one call with the method from
                ' ED_METHOD.
                encBytes = C_EncDec.EncryptBinary(srcBytes, password, GetCommonKeyMode())
            End If
            ' In FIX and SAME modes an existing file of the same name is overwritten without
            ' asking.
            File.WriteAllBytes(dstFile, encBytes)

            '元ファイルの削除
            If _config.IS_DELETESOURCEFILE Then
                ' Sources are deleted only after the output was written; folders go recursively,
                ' and in PACKING every packed item is deleted.
                For Each item As String In items
                    If File.Exists(item) Then
                        File.Delete(item)
                    ElseIf Directory.Exists(item) Then
                        Directory.Delete(item, True)
                    End If
                Next
            End If

            'クリップボードへ戻す一覧
            If _CBOutFileDropList IsNot Nothing Then
                ' Filled only when the clipboard handler created the list, so the outputs can go
                ' back on the clipboard.
                _CBOutFileDropList.Add(dstFile)
            End If
            Return True
        Finally
            ' Runs on every exit path, including exceptions that Encrypt then reports.
            If zipFile <> "" AndAlso File.Exists(zipFile) Then
                File.Delete(zipFile)
            End If
        End Try
    End Function

    ''' <summary>暗号化ファイルの復号化</summary>
    ''' <param name="paths">対象の .enc ファイル</param>
    ''' <param name="askPassword">共通鍵のパスワードを固定パスワードに関わらず要求する</param>
    ''' <param name="isBatch">画面を使わない処理(コマンドライン・クリップボード)</param>
    ''' <remarks>C_Crypter.Decrypt with the key chosen as btnDec chooses it.</remarks>
    Private Function Decrypt(ByVal paths() As String, ByVal askPassword As Boolean, ByVal isBatch As Boolean) As Boolean
        If paths Is Nothing OrElse paths.Length = 0 Then
            Return False
        End If
        ' The crypter shares the save dialog and the clipboard output list, so decrypted outputs
        ' are collected the same way as EncryptFile's.
        Dim crypter As C_Crypter = New C_Crypter
        crypter.OWNER = Me
        crypter.DLG_FILESAVE = dlgFileSave
        crypter.FileDropList = _CBOutFileDropList

        Dim rsa As RSACryptoServiceProvider = Nothing
        ' Mirrors Encrypt's key codes with private keys; code 3 uses STR_GRP_PRVKEY, not the key
        ' selected in _keyList.
        If My.Settings.LastUsedKey <> 0 Then
            crypter.CRYPT_TYPE = C_Crypter.CRYPTTYPEID.PUBLICKEY
            rsa = New RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
            If My.Settings.LastUsedKey = 1 Then
                'システムの秘密鍵を使う
                rsa.FromXmlString(_config.STR_SYS_PRVKEY)
            ElseIf My.Settings.LastUsedKey = 2 Then
                '個人用の秘密鍵を使う
                rsa.FromXmlString(_config.STR_PER_PRVKEY)
            ElseIf _config.STR_GRP_PRVKEY <> "" Then
                'グループの秘密鍵を使う
                rsa.FromXmlString(_config.STR_GRP_PRVKEY)
            Else
                ' Without a group private key nothing is decrypted.
                MessageBox.Show("この鍵は復号に対応していません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
        Else
            crypter.CRYPT_TYPE = C_Crypter.CRYPTTYPEID.COMMONKEY
        End If

        ' Set only once the key is ready, so the early return above leaves it untouched; the
        ' Finally resets it even if C_Crypter throws.
        _IsDoingEncDec = True
        If Not isBatch Then
            Me.Cursor = Cursors.WaitCursor
        End If
        Try
            Return crypter.Decrypt(paths, rsa, askPassword)
        Finally
            _IsDoingEncDec = False
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

#Region " クリップボード監視 "

    ''' <summary>クリップボード変更時の自動暗号化・復号化</summary>
    ''' <remarks>
    ''' Text is processed with the common key and the fixed password (ED_METHOD) and put back between
    ''' the markers that btnEnc/btnDec strip. Files go through Encrypt/Decrypt; with
    ''' ISCBDIRECT_FILECRYPT the results go back on the clipboard as a file drop list. Text already
    ''' marked and files already in the target form are left alone, so the program's own writes are
    ''' not processed again.
    ''' </remarks>
    Private Sub OnClipBoardChanged(ByVal sender As Object, ByVal ev As ClipboardEventArgs)
        Try
            '設定読込前・処理中・自動変換なしの場合は何もしない
            If _config Is Nothing OrElse _IsDoingEncDec Then
                Exit Sub
            End If
            If _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.NONE Then
                Exit Sub
            End If
            '自動変換は固定パスワードを使う機能
            If _config.ED_FIXEDPASSWORD = "" AndAlso _IsPassRequest = False Then
                Exit Sub
            End If
            Dim isEnc As Boolean = (_config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTOENC)

            If ev.FileDropList IsNot Nothing AndAlso ev.FileDropList.Count > 0 Then
                '暗号化は .enc 以外、復号化は .enc のみ
                Dim targets As New List(Of String)
                For Each item As String In ev.FileDropList
                    ' Encrypt mode keeps non-".enc" files and decrypt mode keeps ".enc" files: in
                    ' encrypt mode {a.txt, b.enc} gives only a.txt. This also skips the program's
                    ' own outputs when they come back on the clipboard.
                    If (Path.GetExtension(item) = ".enc") <> isEnc Then
                        targets.Add(item)
                    End If
                Next
                If targets.Count = 0 Then
                    Exit Sub
                End If
                '常駐中の変換の都度、起動パスワードを確認する(NOTREQUESTPASS_CB で省略)
                If _config.NOTREQUESTPASS_CB = False AndAlso Me.subLoginCheck(True) = False Then
                    Exit Sub
                End If
                _CBFileDropList = ev.FileDropList
                If _config.ISCBDIRECT_FILECRYPT Then
                    ' Without ISCBDIRECT_FILECRYPT the list stays Nothing and the clipboard is
                    ' left as it was.
                    _CBOutFileDropList = New System.Collections.Specialized.StringCollection
                End If
                If isEnc Then
                    Me.Encrypt(targets.ToArray, _IsPassRequest, True)
                Else
                    Me.Decrypt(targets.ToArray, _IsPassRequest, True)
                End If
                If _CBOutFileDropList IsNot Nothing AndAlso _CBOutFileDropList.Count > 0 Then
                    ' The outputs replace the clipboard; the change this raises is skipped by the
                    ' extension filter above.
                    Clipboard.SetFileDropList(_CBOutFileDropList)
                End If
            ElseIf ev.Text IsNot Nothing AndAlso ev.Text.Trim <> "" Then
                Dim text As String = ev.Text
                If isEnc Then
                    ' Text already marked as ciphertext is not encrypted again; the decrypted
                    ' markers are removed so a decrypted block is encrypted without them.
                    If text.StartsWith("---ここから暗号文---") Then
                        Exit Sub
                    End If
                    text = text.Replace("---ここから復号文---" & vbCrLf, "").Replace(vbCrLf & "---ここまで復号文---", "")
                Else
                    If text.StartsWith("---ここから復号文---") Then
                        Exit Sub
                    End If
                    ' Markers and surrounding blanks are removed so only the ciphertext is passed
                    ' on.
                    text = text.Replace("---ここから暗号文---" & vbCrLf, "").Replace(vbCrLf & "---ここまで暗号文---", "").Trim
                End If
                If _config.NOTREQUESTPASS_CB = False AndAlso Me.subLoginCheck(True) = False Then
                    Exit Sub
                End If
                Dim _sec As C_Security = New C_Security
                ' Cancelling or an empty password drops this clipboard change silently.
                Dim PW As String = _sec.GetPasswordKey(_IsPassRequest, "クリップボード", Me)
                If PW Is Nothing OrElse PW = "" Then
                    Exit Sub
                End If
                Dim mode As C_EncDec.EDMODE = GetCommonKeyMode()

                ' Set around SetText so the change event it raises is ignored.
                _IsDoingEncDec = True
                Try
                    If isEnc Then
                        Clipboard.SetText("---ここから暗号文---" & vbCrLf & C_EncDec.EncryptString(text, PW, mode) & vbCrLf & "---ここまで暗号文---")
                    Else
                        Dim plain As String = Nothing
                        Try
                            plain = C_EncDec.DecryptString(text, PW, mode)
                        Catch ex As Exception
                            '保管パスワードで試す
                            Dim fpl As C_FixPassList = New C_FixPassList
                            ' Stored passwords are tried in table order; the first that decrypts
                            ' without an exception wins, and plain stays Nothing if all fail.
                            For Each dr As DataRow In fpl.TABLE.Rows
                                Try
                                    plain = C_EncDec.DecryptString(text, CStr(dr("FP_FIXPASSWORD")), mode)
                                    Exit For
                                Catch ex2 As Exception
                                End Try
                            Next
                        End Try
                        If plain Is Nothing Then
                            MessageBox.Show("クリップボードのテキストを復号化できません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        Clipboard.SetText("---ここから復号文---" & vbCrLf & plain & vbCrLf & "---ここまで復号文---")
                    End If
                Finally
                    _IsDoingEncDec = False
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show("クリップボードの処理に失敗しました。" & vbCrLf & ex.Message, "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Cleared on every exit, so later Encrypt or Decrypt calls from the window or command
            ' line do not add to a stale list.
            _CBFileDropList = Nothing
            _CBOutFileDropList = Nothing
        End Try
    End Sub

#End Region

End Class
