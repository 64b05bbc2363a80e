Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>暗号識別子</summary>
    ''' <remarks>Dataに引き渡し中</remarks>
    Public Enum CRYPT_ID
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
        If _config.LICENSEKEY <> "" Then
            Exit Sub
        End If
        _config.IS_AUTOKEYSELECT = False
        _config.IS_COMPRESS = False
        _config.IS_DECOMPRESS = False
        _config.IS_FOLDERCOMPRESS = False
        _config.IS_RANDOMFILENAME = False
        _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.SELFFILE
        _config.SELECTARCNAME = ""
    End Sub

    ''' <summary>共通鍵の暗号方式を表示</summary>
    ''' <remarks>The radio's tooltip and the tray's common-key item name ED_METHOD.</remarks>
    Private Sub SetSelectedCryptMethod()
        Dim method As String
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
        tsmTTRSAPublic.Checked = (id = CRYPT_ID.OPN_PUB)
        tsmTTRSAPersonal.Checked = (id = CRYPT_ID.OPN_PER)
        tsmTTRSAGroup.Checked = (id = CRYPT_ID.OPN_GRP)
        tsmTTComAES.Checked = (id = CRYPT_ID.COM_AES)
        tsmTTCom3DES.Checked = (id = CRYPT_ID.COM_TDES)
        tsmTTComDES.Checked = (id = CRYPT_ID.COM_DES)
        '親メニュー
        tsmTTRSA.Checked = (id = CRYPT_ID.OPN_PUB Or id = CRYPT_ID.OPN_PER Or id = CRYPT_ID.OPN_GRP)
        tsmTTCommon.Checked = Not tsmTTRSA.Checked
    End Sub

    ''' <summary>暗号/圧縮フォルダーを監視</summary>
    Private Sub btnOpenView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenView.Click

        Dim _F_EncZipViewer As F_EncZipViewer = New F_EncZipViewer
        ' The checks run in this order, so only the first checked option among public, personal
        ' and group counts. If none of the three is checked, the common key is used.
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
        ' The window is shown without blocking, with this form as owner. Each click opens a new
        ' viewer, so several can be open at once.
        _F_EncZipViewer.Show(Me)
    End Sub

    Private Sub tsmMainFile_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainFile_Config.Click
        ' PerformClick raises Click only when the button can be selected, so a hidden or disabled
        ' button also silences its menu command.
        btnEditConfig.PerformClick()
    End Sub

    Private Sub tsmMainFile_GroupKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainFile_GroupKey.Click
        btnEditData.PerformClick()
    End Sub

    Private Sub tsmMainFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainFile_Exit.Click
        btnClose.PerformClick()
    End Sub

    Private Sub tsmMainEdit_ClipToEtxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_ClipToEtxt.Click
        btnPasteFromClip.PerformClick()
    End Sub

    Private Sub tsmMainEdit_EtxtToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_EtxtToClip.Click
        btnCopyToClip.PerformClick()
    End Sub

    Private Sub tsmMainHelp_Guid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_Guid.Click
        Dim _F_Hint As F_HelpMain = New F_HelpMain
        ' The hint window goes one pixel right of this window's outer edge, level with its top.
        ' For example, X=100 and Width=400 give X=501.
        Dim P As Point = New Point(Me.Location.X + Me.Width + 1, Me.Location.Y)
        _F_Hint.Show()
        _F_Hint.StartPosition = FormStartPosition.Manual
        _F_Hint.Location = P
        _F_Hint.Show()
    End Sub

    Private Sub tsmMainHelp_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_Version.Click
        Dim _F_Version As F_Version = New F_Version
        _F_Version.StartPosition = FormStartPosition.CenterParent
        ' This is modal and blocks until the version window closes.
        _F_Version.ShowDialog(Me)
    End Sub
    Private Sub テキストを暗号化ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_ENC.Click
        btnEnc.PerformClick()
    End Sub

    Private Sub テキストを復号化ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainEdit_DEC.Click
        btnDec.PerformClick()
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_NML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_NML.Click
        ' A height of 476 leaves room for the text panel, and the drop layout shrinks to 248. This
        ' command and the text command set exactly the same layout.
        Me.Height = 476
        btnEncDrop.Visible = False
        btnDecDrop.Visible = False
        tsmMainEdit.Visible = True
        pnlTextEdit.Visible = True
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_Txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_Txt.Click
        Me.Height = 476
        btnEncDrop.Visible = False
        btnDecDrop.Visible = False
        tsmMainEdit.Visible = True
        pnlTextEdit.Visible = True
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_DRP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_DRP.Click
        ' Hiding the edit menu with the panel keeps its text commands out of reach while no text
        ' box is visible.
        tsmMainEdit.Visible = False
        pnlTextEdit.Visible = False
        btnEncDrop.Visible = True
        btnDecDrop.Visible = True
        Me.Height = 248
    End Sub
    ''' <summary>クイックボタンの押下</summary>
    Private Sub tsmMainView_ZipView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainView_ZipView.Click
        ' This assigns the form field, so it keeps only the most recently opened viewer. Earlier
        ' viewers stay open but are no longer held here.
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
            ' The path is resolved from the executable's folder, so the manual must sit in a
            ' Manual subfolder beside it.
            Dim FilePath As String = System.IO.Path.Combine(Application.StartupPath, "Manual/Manual.htm")
            ' If no file or program association is found, the exception is swallowed and nothing
            ' opens.
            System.Diagnostics.Process.Start(FilePath)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Private Sub tsmMainHelp_onlineManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMainHelp_onlineManual.Click
        Try
            System.Diagnostics.Process.Start("http://homepage.example/APL/QCrypt/Manual/Manual.htm")
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
End Class
