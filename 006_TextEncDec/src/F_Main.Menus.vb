' Holds the main window's menu-bar and tray-menu handlers. Most menu commands forward to a form
' button through PerformClick, so each action keeps a single handler. Tray choices of key, cipher
' and output go through SaveTraySetting, which updates the live _config and writes the same change
' to the database. The clipboard "now" commands override the clipboard mode and the password flag
' for one OnClipBoardChanged call, then restore both. SetSelectedCryptMethod and
' SetCheckCryptChange keep the tray check marks in line with the chosen key and cipher.
Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>暗号識別子</summary>
    ''' <remarks>Dataに引き渡し中</remarks>
    Public Enum CRYPT_ID
        ''' <summary>
        ''' The three OPN_ values are the public-key choices and the three COM_ values are the
        ''' common-key ciphers. SetCheckCryptChange checks the RSA parent item for exactly the OPN_
        ''' values, so a new key kind must be added to that test as well.
        ''' </summary>
        OPN_PUB = 0
        OPN_PER = 1
        OPN_GRP = 2
        COM_AES = 3
        COM_TDES = 4
        COM_DES = 5
    End Enum

    Public Enum TASK_STATUSID
        LOADING = 0
        STARTUP_LOADING = 1
        MINIMUM = 2
        NORMAL = 3
    End Enum

    ''' <summary>ライセンス機能の制限</summary>
    ''' <remarks>
    ''' What the main window offers only with a licence key is the licensed options of the settings
    ''' dialog (auto key select, compression, folders, packing, random names, the archiver), which a
    ''' database can still hold after the key is uninstalled. Without a key they are switched off in
    ''' this window's settings, as D_EditConfig's setLicenseGurd disables their panels.
    ''' </remarks>
    Private Sub SetLicenseGurd()
        ' Any non-empty key, whatever its content, leaves every option as loaded; the key itself
        ' is not checked here.
        If _config.LICENSEKEY <> "" Then
            Exit Sub
        End If
        _config.IS_AUTOKEYSELECT = False
        _config.IS_COMPRESS = False
        _config.IS_DECOMPRESS = False
        _config.IS_FOLDERCOMPRESS = False
        _config.IS_RANDOMFILENAME = False
        ' The file type goes back to SELFFILE and the archiver name is cleared, so no packing mode
        ' or archiver stays selected.
        _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.SELFFILE
        _config.SELECTARCNAME = ""
    End Sub

    ''' <summary>共通鍵の暗号方式を表示</summary>
    ''' <remarks>The radio's tooltip and the tray's common-key item name ED_METHOD.</remarks>
    Private Sub SetSelectedCryptMethod()
        Dim method As String
        ' Any ED_METHOD other than DES and TRPLDES is shown as AES. For example, TRPLDES gives the
        ' tooltip "共通鍵暗号方式(3DES)を使用します".
        Select Case _config.ED_METHOD
            Case C_config.FILEEDMODE.DES
                method = "DES"
            Case C_config.FILEEDMODE.TRPLDES
                method = "3DES"
            Case Else
                method = "AES"
        End Select
        ttpText.SetToolTip(rdoCommon, "共通鍵暗号方式(" & method & ")を使用します")
        tsmTTCommon.Text = "共通鍵(パスワード)暗号方式(" & method & ")"
        tsmTTComAES.Checked = (method = "AES")
        tsmTTCom3DES.Checked = (method = "3DES")
        tsmTTComDES.Checked = (method = "DES")
    End Sub

    ''' <summary>トレイメニューの暗号方式のチェックを切替</summary>
    ''' <param name="id">使用する鍵</param>
    Private Sub SetCheckCryptChange(ByVal id As CRYPT_ID)
        ' Each leaf item's check is recomputed from id, so for a defined id exactly one of the six
        ' items ends up checked.
        tsmTTRSAPublic.Checked = (id = CRYPT_ID.OPN_PUB)
        tsmTTRSAPersonal.Checked = (id = CRYPT_ID.OPN_PER)
        tsmTTRSAGroup.Checked = (id = CRYPT_ID.OPN_GRP)
        tsmTTComAES.Checked = (id = CRYPT_ID.COM_AES)
        tsmTTCom3DES.Checked = (id = CRYPT_ID.COM_TDES)
        tsmTTComDES.Checked = (id = CRYPT_ID.COM_DES)
        '親メニュー
        tsmTTRSA.Checked = (id = CRYPT_ID.OPN_PUB Or id = CRYPT_ID.OPN_PER Or id = CRYPT_ID.OPN_GRP)
        ' The common-key parent is set to the complement of the RSA parent, so exactly one of the
        ' two parents is checked.
        tsmTTCommon.Checked = Not tsmTTRSA.Checked
    End Sub

    ''' <summary>暗号/圧縮フォルダーを監視</summary>
    Private Sub btnOpenView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenView.Click

        ' A new viewer is created on each click and shown modeless, with this window as owner. The
        ' checked key radio decides the key it decrypts with; when none of the three public-key
        ' radios is checked, the common key is used.
        Dim frm As F_EncZipViewer = New F_EncZipViewer
        If rdoPublic.Checked = True Then
            frm.DEC_INDICATER = F_EncZipViewer.DEC_IND.PUBLICKEY
        ElseIf rdoPersonal.Checked = True Then
            frm.DEC_INDICATER = F_EncZipViewer.DEC_IND.PERSONALKEY
        ElseIf rdoGroup.Checked = True Then
            frm.DEC_INDICATER = F_EncZipViewer.DEC_IND.GROUPKEY
        Else
            frm.DEC_INDICATER = F_EncZipViewer.DEC_IND.COMMONKEY
        End If
        frm.StartPosition = FormStartPosition.CenterParent
        frm.Show(Me)
    End Sub

    Private Sub tsmMainFile_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainFile_Config.Click
        ' Forwarding to the button keeps the settings dialog on one handler. PerformClick raises
        ' nothing when the button cannot be selected.
        btnEditConfig.PerformClick()
    End Sub

    Private Sub tsmMainFile_GroupKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainFile_GroupKey.Click
        btnEditData.PerformClick()
    End Sub

    Private Sub tsmMainFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainFile_Exit.Click
        ' PerformClick raises Click only when the button can be selected, and btnClose is hidden:
        ' its handler is called directly.
        btnClose_Click(sender, e)
    End Sub

    Private Sub tsmMainEdit_ClipToEtxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_ClipToEtxt.Click
        btnPasteFromClip.PerformClick()
    End Sub

    Private Sub tsmMainEdit_EtxtToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_EtxtToClip.Click
        btnCopyToClip.PerformClick()
    End Sub

    Private Sub tsmMainHelp_Guid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_Guid.Click
        Dim _F_Hint As F_HelpMain = New F_HelpMain
        ' The point is just past the main window's right edge, top-aligned. For example, a window
        ' at (100,50) with width 400 gives (501,50).
        Dim P As Point = New Point(Me.Location.X + Me.Width + 1, Me.Location.Y)
        _F_Hint.Show()
        _F_Hint.StartPosition = FormStartPosition.Manual
        _F_Hint.Location = P
        _F_Hint.Show()
    End Sub

    Private Sub tsmMainHelp_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_Version.Click
        Dim _F_Version As F_Version = New F_Version
        _F_Version.StartPosition = FormStartPosition.CenterParent
        ' Modal: the main window stays blocked until the version dialog closes.
        _F_Version.ShowDialog(Me)
    End Sub
    Private Sub tsmMainEdit_ENC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_ENC.Click
        btnEnc.PerformClick()
    End Sub

    Private Sub tsmMainEdit_DEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_DEC.Click
        btnDec.PerformClick()
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_NML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_NML.Click
        ' A height of 476 leaves room for the text panel, and the drop layout shrinks to 248, both at
        ' the designer's font (6x12); another font scales them as it scaled the controls. This
        ' command and the text command set exactly the same layout.
        Me.Height = CInt(476 * Me.CurrentAutoScaleDimensions.Height / 12)
        btnEncDrop.Visible = False
        btnDecDrop.Visible = False
        tsmMainEdit.Visible = True
        pnlTextEdit.Visible = True
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_Txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_Txt.Click
        Me.Height = CInt(476 * Me.CurrentAutoScaleDimensions.Height / 12)
        btnEncDrop.Visible = False
        btnDecDrop.Visible = False
        tsmMainEdit.Visible = True
        pnlTextEdit.Visible = True
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_DRP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_DRP.Click
        ' The edit menu and text panel are hidden before the height shrinks, so only the drop
        ' buttons remain. At a 24-pixel font height, 248 becomes 496.
        tsmMainEdit.Visible = False
        pnlTextEdit.Visible = False
        btnEncDrop.Visible = True
        btnDecDrop.Visible = True
        Me.Height = CInt(248 * Me.CurrentAutoScaleDimensions.Height / 12)
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_ZipView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_ZipView.Click, tsmEncZipView.Click
        ' Unlike btnOpenView_Click, this handler keeps the viewer in the _F_EncZipViewer field,
        ' overwriting any earlier reference. The tray item tsmEncZipView shares this handler.
        _F_EncZipViewer = New F_EncZipViewer
        If rdoPublic.Checked = True Then
            _F_EncZipViewer.DEC_INDICATER = F_EncZipViewer.DEC_IND.PUBLICKEY
        ElseIf rdoPersonal.Checked = True Then
            _F_EncZipViewer.DEC_INDICATER = F_EncZipViewer.DEC_IND.PERSONALKEY
        ElseIf rdoGroup.Checked = True Then
            _F_EncZipViewer.DEC_INDICATER = F_EncZipViewer.DEC_IND.GROUPKEY
        Else
            _F_EncZipViewer.DEC_INDICATER = F_EncZipViewer.DEC_IND.COMMONKEY
        End If
        _F_EncZipViewer.StartPosition = FormStartPosition.CenterParent
        _F_EncZipViewer.Show(Me)
    End Sub
    ''' <summary>マニュアルの起動</summary>
    Private Sub tsmMainHelp_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_Manual.Click
        Try
            ' The manual path is relative to the executable's folder, and Process.Start opens it
            ' with the shell's associated program.
            Dim FilePath As String = System.IO.Path.Combine(Application.StartupPath, "Manual/Manual.htm")
            System.Diagnostics.Process.Start(FilePath)
        Catch ex As Exception
            ' Any failure to open the manual, such as a missing file, ends the command with no
            ' message.
            Exit Sub
        End Try
    End Sub
    Private Sub tsmMainHelp_onlineManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_onlineManual.Click
        Try
            ' Opens the online manual through the shell; failures are ignored the same way as for
            ' the local manual.
            System.Diagnostics.Process.Start("http://homepage.example/APL/QCrypt/Manual/Manual.htm")
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

#Region " タスクトレイメニュー "

    ''' <summary>トレイで変えた設定を保存する</summary>
    ''' <remarks>
    ''' The change goes to _config and, through a fresh C_config, to the database, which
    ''' C_Security, C_Crypter and the viewer read; the licensed options that SetLicenseGurd turned
    ''' off in _config stay as stored.
    ''' </remarks>
    Private Sub SaveTraySetting(ByVal change As Action(Of C_config))
        ' The same lambda runs on both objects so they cannot drift apart. Only cfg is written, so
        ' a licence override held in _config, such as IS_COMPRESS forced to False, does not reach
        ' the table.
        change(_config)
        Dim cfg As C_config = New C_config
        change(cfg)
        cfg.SetConfigToTable()
    End Sub

    ''' <summary>起動パスワードを要求する(ON/OFF)</summary>
    ''' <remarks>Only with a startup password.</remarks>
    Private Sub tsmAuthONOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAuthONOFF.Click
        ' Without a startup password the option cannot be turned on, so the item is forced back to
        ' unchecked.
        If _config.PASSWORD = "" Then
            tsmAuthONOFF.Checked = False
            Exit Sub
        End If
        ' The stored flag is the inverse of the check state: a checked item means the password is
        ' requested, so NOTREQUESTPASS becomes False.
        Dim notRequest As Boolean = Not tsmAuthONOFF.Checked
        SaveTraySetting(Sub(c) c.NOTREQUESTPASS = notRequest)
    End Sub

    ''' <summary>公開鍵暗号方式(共用鍵・個人鍵・グループ鍵)の選択</summary>
    ''' <remarks>Chooses the key as its radio button does.</remarks>
    Private Sub tsmTTRSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmTTRSAPublic.Click, tsmTTRSAPersonal.Click, tsmTTRSAGroup.Click
        ' Public key is the default; only the Personal and Group items change the radio.
        Dim rdo As RadioButton = rdoPublic
        If sender Is tsmTTRSAPersonal Then rdo = rdoPersonal
        If sender Is tsmTTRSAGroup Then rdo = rdoGroup
        ' Setting Checked on a radio that is already checked raises no CheckedChanged, so the
        ' handler is called directly to redo the key change.
        If rdo.Checked Then
            Call rdoKeyChange_CheckedChanged(rdo, e)
        Else
            rdo.Checked = True
        End If
    End Sub

    ''' <summary>共通鍵暗号方式(AES・3DES・DES)の選択</summary>
    Private Sub tsmTTCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmTTComAES.Click, tsmTTCom3DES.Click, tsmTTComDES.Click
        ' AES is used for any sender other than the 3DES and DES items.
        Dim method As C_config.FILEEDMODE = C_config.FILEEDMODE.AES
        If sender Is tsmTTCom3DES Then method = C_config.FILEEDMODE.TRPLDES
        If sender Is tsmTTComDES Then method = C_config.FILEEDMODE.DES
        SaveTraySetting(Sub(c) c.ED_METHOD = method)
        ' The setting is saved first because SetSelectedCryptMethod reads _config.ED_METHOD, so
        ' the label and check marks show the new cipher.
        SetSelectedCryptMethod()
        ' Same reason as for the RSA items: an already-checked radio needs a direct call to
        ' reapply the key.
        If rdoCommon.Checked Then
            Call rdoKeyChange_CheckedChanged(rdoCommon, e)
        Else
            rdoCommon.Checked = True
        End If
    End Sub

    ''' <summary>出力先の切替(固定・元のファイルと同じ場所・毎回変更)</summary>
    Private Sub tsmOPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOPCFix.Click, tsmOPCSame.Click, tsmOPCEvry.Click
        ' EVERYTIME is the fallback for any sender other than the Fix and Same items.
        Dim outType As C_config.OUTPUTTYPE = C_config.OUTPUTTYPE.EVERYTIME
        If sender Is tsmOPCFix Then outType = C_config.OUTPUTTYPE.FIX
        If sender Is tsmOPCSame Then outType = C_config.OUTPUTTYPE.SAME
        SaveTraySetting(Sub(c) c.FILEOUTPUTTYPE = outType)
        ' The checks come from outType, so exactly one of the three output items remains checked.
        tsmOPCFix.Checked = (outType = C_config.OUTPUTTYPE.FIX)
        tsmOPCSame.Checked = (outType = C_config.OUTPUTTYPE.SAME)
        tsmOPCEvry.Checked = (outType = C_config.OUTPUTTYPE.EVERYTIME)
    End Sub

    ''' <summary>クリップボード自動暗号化・自動復号化・解除</summary>
    ''' <remarks>initCntrl clicks the saved mode's item on every reload: a click leaves it checked.</remarks>
    Private Sub tsmClipMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEncClip.Click, tsmDecClip.Click, tsmNoneClip.Click
        ' NONE is used for any sender other than the two auto items.
        Dim mode As C_config.CLIP_DIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.NONE
        If sender Is tsmEncClip Then mode = C_config.CLIP_DIRECTEX_MODE.AUTOENC
        If sender Is tsmDecClip Then mode = C_config.CLIP_DIRECTEX_MODE.AUTODEC
        tsmEncClip.Checked = (mode = C_config.CLIP_DIRECTEX_MODE.AUTOENC)
        tsmDecClip.Checked = (mode = C_config.CLIP_DIRECTEX_MODE.AUTODEC)
        tsmNoneClip.Checked = (mode = C_config.CLIP_DIRECTEX_MODE.NONE)
        ' This path does not go through SaveTraySetting; the mode is passed on through
        ' _config.SetCBDirectMode instead.
        _config.CLIPBOADDIRECTEX_MODE = mode
        _config.SetCBDirectMode()
    End Sub

    ''' <summary>今暗号化・今復号化(Pはパスワードを要求する)</summary>
    ''' <remarks>What is on the clipboard now goes through OnClipBoardChanged in the item's mode.</remarks>
    Private Sub tsmClipNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEncNow.Click, tsmEncNowPassword.Click, tsmDecNow.Click, tsmDecNowPassword.Click
        Dim ev As ClipboardEventArgs = Nothing
        Dim sig As String = Nothing
        ' If the read fails or gives no content, the command ends before the mode or the password
        ' flag is touched.
        If Not MyClipboardViewer.TryRead(ev, sig) OrElse ev Is Nothing Then
            Exit Sub
        End If
        ' The saved mode is restored in the Finally block, so the forced mode lasts only for this
        ' one OnClipBoardChanged call, even if that call throws.
        Dim mode As C_config.CLIP_DIRECTEX_MODE = _config.CLIPBOADDIRECTEX_MODE
        If sender Is tsmEncNow OrElse sender Is tsmEncNowPassword Then
            _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTOENC
        Else
            _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTODEC
        End If
        ' The flag is True only for the two P items. It is reset to False afterwards, whatever its
        ' value was before.
        _IsPassRequest = (sender Is tsmEncNowPassword OrElse sender Is tsmDecNowPassword)
        Try
            Call OnClipBoardChanged(sender, ev)
        Finally
            _config.CLIPBOADDIRECTEX_MODE = mode
            _IsPassRequest = False
        End Try
    End Sub

    ''' <summary>ファイルをダイレクトする(ON/OFF)</summary>
    Private Sub tsmIsCBDirectFilecopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmIsCBDirectFilecopy.Click
        ' The item's current check state becomes the new value, and SetCBDirect_FileCrypt passes
        ' it on.
        _config.ISCBDIRECT_FILECRYPT = tsmIsCBDirectFilecopy.Checked
        _config.SetCBDirect_FileCrypt()
    End Sub

    ''' <summary>本ソフトウェアの終了(常駐を解除して終了)</summary>
    Private Sub tsmFourceExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFourceExit.Click
        ' The flag is set before Application.Exit starts closing the forms, so any closing handler
        ' that reads it already sees True.
        _IsFourceExit = True
        Application.Exit()
    End Sub

#End Region

End Class
