Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Imports TcSecurity.Crypt
Imports TcSecurity.SHA
Imports TcSecurity.RSA
Imports TcSecurity.Base
Imports TcSecurity.Digest
Imports TcSecurity.Signature

Imports TcDbClassLite
Imports TcDbClassLite.Tc_Tables

Imports TcUtil.Util

Imports SystemCommon.C_common
Imports SystemCommon.C_enum
Imports SystemCommon.C_struct

Imports TcUtilClass.FileUtil

Imports GarvaNexUserControlLib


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

#End Region

#Region " コンストラクタ及び終了処理  "

    ''' <summary>コンストラクタ</summary>
    ''' <remarks>インスタンスの初期化及びクリップボード監視イベントハンドラの追加指定を行う</remarks>
    Public Sub New()
        MyBase.New()

        ' The handler is attached before InitializeComponent, so clipboard notifications that
        ' arrive while the controls are being built still reach OnClipBoardChanged.
        AddHandler viewer.ClipboardHandler, AddressOf Me.OnClipBoardChanged

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _IsDoingEncDec = False
        ' False lets a close request be turned into a move to the tray. Every path that really
        ' ends the program sets it to True before calling Application.Exit.
        _IsFourceExit = False
        _IsPassRequest = False

        _CBFileDropList = Nothing
        _CBOutFileDropList = Nothing
    End Sub

    ''' <summary>フォームクローズイベント</summary>
    ''' <param name="sender">オブジェクト送信元</param>
    ''' <param name="e">フォームクローズイベントハンドラ</param>
    ''' <remarks>トレイの終了イベントは存在しないため、当イベントで行う。</remarks>
    Private Sub F_Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The tray icon has no exit event of its own, so ending the application is done here once
        ' the form has actually closed.
        Application.Exit()
    End Sub

    ''' <summary>フォームクロージングイベント</summary>
    ''' <param name="sender">オブジェクト送信元</param>
    ''' <param name="e">キャンセルイベントハンドラー</param>
    ''' <remarks>アプリケーション終了状態を判別し、任意の処理を行う</remarks>
    Private Sub F_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The prompt to keep text appears only in NORMAL status. Command-line runs and a failed
        ' load skip it, and their saved text is cleared.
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

        _config.SetText()

        ' If none of the three items is checked, the previous clipboard mode is kept.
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
            ' Stored codes: 1 is public, 2 is personal, 3 is group, 0 is none of these.
            My.Settings.LastUsedKey = 1
        ElseIf rdoPersonal.Checked = True Then
            My.Settings.LastUsedKey = 2
        ElseIf rdoGroup.Checked = True Then
            My.Settings.LastUsedKey = 3
        Else
            My.Settings.LastUsedKey = 0
        End If
        ' Settings are saved on every close request, including one that is cancelled below and
        ' only sends the window to the tray.
        My.Settings.Save()

        ' In tray mode, without a forced exit, closing is cancelled, the clipboard is emptied and
        ' the window is hidden instead.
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
        Try
            ' LOADING keeps FormClosing from asking about the typed text if loading fails.
            _TaskStatus = TASK_STATUSID.LOADING

            '通常メニュー選択
            tsmMainView_NML.PerformClick()

            '処理領域の初期化実行
            Call initData()

            'コントロールの初期化処理
            Call initCntrl()

            Dim args() As String
            args = Environment.GetCommandLineArgs()
            ' args(0) is the executable path. One element means no arguments, so the window opens
            ' after an interactive login.
            Select Case args.Length
                Case 1
                    If Me.subLoginCheck(True) = False Then
                        ' The flag is set before Application.Exit so that FormClosing does not
                        ' cancel the exit into the tray.
                        _IsFourceExit = True
                        Application.Exit()
                    End If
                    _TaskStatus = TASK_STATUSID.NORMAL
                    Me.VisibleChange(True)
                Case 2
                    ' A single argument is either "/stup", which starts hidden in the tray, or a
                    ' file to decrypt.
                    If args.Length > 1 AndAlso args(1) <> "/stup" Then
                        Dim FilePath As String = args(1)
                        ' The extension must be exactly ".enc"; any other single argument ends the
                        ' program.
                        If Path.GetExtension(FilePath) = ".enc" Then
                            _TaskStatus = TASK_STATUSID.STARTUP_LOADING
                            If Me.subLoginCheck(False) = False Then
                                _IsFourceExit = True
                                Application.Exit()
                            End If
                            Dim targetFileList As New List(Of String)
                            targetFileList.Add(args(1))
                            _TaskStatus = TASK_STATUSID.MINIMUM
                            Me.VisibleChange(False)
                            ' Batch runs stay out of the taskbar while the files are processed.
                            Me.ShowInTaskbar = False
                            Me.Decrypt(targetFileList.ToArray, False, True)
                            _IsFourceExit = True
                            Application.Exit()
                        Else
                            _IsFourceExit = True
                            Application.Exit()
                        End If
                    End If
                    _TaskStatus = TASK_STATUSID.MINIMUM
                    Me.VisibleChange(False)
                Case Else
                    Dim targetFileList As New List(Of String)
                    ' args(1) is the switch and the paths start at index 2. One path that is
                    ' neither a file nor a folder ends the program.
                    For i As Integer = 2 To args.Length - 1
                        If File.Exists(args(i)) = True Or Directory.Exists(args(i)) = True Then
                            targetFileList.Add(args(i))
                        Else
                            _IsFourceExit = True
                            Application.Exit()
                        End If
                    Next

                    If targetFileList.Count >= 1 Then
                        If Me.subLoginCheck(False) = False Then
                            _IsFourceExit = True
                            Application.Exit()
                        End If

                        _TaskStatus = TASK_STATUSID.MINIMUM
                        Me.VisibleChange(False)
                        Me.ShowInTaskbar = False

                        ' "/encp" and "/decp" differ from "/enc" and "/dec" only in passing True
                        ' as the second argument. Any other switch processes nothing and goes
                        ' straight to exit.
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
                    End If
            End Select

        Catch ex As Exception
            ' Any failure during load is reported and always ends the program instead of leaving a
            ' half-initialised window.
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            _IsFourceExit = True
            Application.Exit()
        End Try
    End Sub

#End Region

End Class
