Imports System.Linq
Imports System.Text

Imports GarvaNex.Common.TcUserControl
Imports GarvaNex.Common

Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Partial Public Class D_EditConfig
    Inherits System.Windows.Forms.Form

#Region "enet専用部分"
    ''' <summary>
    ''' Imports a password sent by another user through the clipboard. The user first picks a key in
    ''' D_GroupKeySelect: the personal private key or one group key. The clipboard text is then
    ''' split into Base64 chunks, and each chunk is RSA-decrypted. The joined bytes are read as
    ''' UTF-8 and split into a password and a comment, which are added to the archive password list.
    ''' </summary>
    Private Sub btnArcPassInport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArcPassInport.Click
        Try

            Dim dgsk As New D_GroupKeySelect(False)
            dgsk.StartPosition = FormStartPosition.CenterParent
            dgsk.ShowDialog(Me)
            ' Any close of the key dialog other than OK ends the import before the clipboard is
            ' read.
            If dgsk.DialogResult <> Windows.Forms.DialogResult.OK Then Return

            '===========クリップボードから解凍文字列の抽出=============
            Dim encText As String = Windows.Forms.Clipboard.GetText.Trim()
            ' Removes CRLF pairs, half-width spaces, tabs and full-width spaces, so text that was
            ' wrapped or indented in a mail or chat still decodes as Base64.
            encText = encText.Replace(vbCrLf, "").Replace(" ", "").Replace(vbTab, "").Replace("　", "")

            If encText.Length > 0 Then
                '===========受信文字列を解凍===============================

                Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                ' The personal private key is stored as XML. A group key comes from the selected
                ' combo value and goes through _grpMan.EasyDecrypt before being loaded.
                If dgsk.cbxIsUsePersonalKey.Checked Then
                    rsa.FromXmlString(_config.STR_PER_PRVKEY)
                Else
                    rsa.FromXmlString(_grpMan.EasyDecrypt(CStr(dgsk.ecmbGroupKey.SelectedValue)))
                End If

                ' Set before the decryption work; the Finally block restores the default cursor on
                ' every exit path, including the early Returns.
                Me.Cursor = Cursors.WaitCursor
                ' A sender can produce several RSA blocks joined by "_THIS_IS_SEPARATE_". One
                ' piece means either a single block or a payload that is itself AES-wrapped.
                Dim strList As String() = Split(encText, "_THIS_IS_SEPARATE_")
                ' With only one piece, the whole text is tried as an AES string under
                ' M_common.DEF_PASS_RSA, and the result is split again. If that decryption throws,
                ' the error is ignored and the single original piece is used as is.
                If strList.Count() = 1 Then
                    Try
                        Dim dec As New System.Text.StringBuilder
                        dec.Length = 0
                        dec.Append(C_EncDec.DecryptString(encText, M_common.DEF_PASS_RSA, C_EncDec.EDMODE.AES))
                        strList = Split(dec.ToString, "_THIS_IS_SEPARATE_")
                    Catch ex As Exception

                    End Try
                End If
                Dim byteList As New ArrayList

                Try
                    ' Empty pieces, such as one after a trailing separator, are skipped so they do
                    ' not reach FromBase64String.
                    For Each encStr As String In strList
                        If encStr <> "" Then

                            Dim byteStr As Byte() = Convert.FromBase64String(encStr)

                            ' The True argument selects OAEP padding, so the sender must have
                            ' encrypted with OAEP too. Each decrypted block is kept in order, so
                            ' the plaintext can be rebuilt.
                            Dim encBytes As Byte() = rsa.Decrypt(byteStr, True)
                            byteList.Add(encBytes)
                        End If

                    Next

                Catch exp As Exception
                    ' When automatic key selection is on, a failure with the chosen key restarts
                    ' decryption from scratch. Every stored group key is tried for every chunk,
                    ' and byteList is cleared so partial output from the first attempt is dropped.
                    If _config.IS_AUTOKEYSELECT Then
                        Dim decBytes As Byte() = Nothing
                        Dim gm As New C_GrpKeyManager
                        gm.LICENSEKEY = _config.LICENSEKEY
                        byteList.Clear()
                        For Each encStr As String In strList
                            If encStr <> "" Then
                                Dim byteStr As Byte() = Convert.FromBase64String(encStr)
                                decBytes = Nothing
                                ' Column 2 of each group key row is passed to GetGrpKeyId, which
                                ' loads that key into gm.GrpPrivateKey. A failed Decrypt throws
                                ' before the assignment, so decBytes keeps the result of the last
                                ' key that worked, or Nothing.
                                For Each r As DataRow In gm.GRRPKEYLIST.Tables(0).Rows
                                    gm.GetGrpKeyId(CStr(r(2)))
                                    rsa.FromXmlString(gm.GrpPrivateKey)
                                    Try
                                        decBytes = rsa.Decrypt(byteStr, True)
                                    Catch ex As Exception

                                    End Try
                                Next
                                ' One chunk that no key can open stops the loop; the check below
                                ' then reports the unknown key and ends the import.
                                If decBytes Is Nothing Then Exit For
                                byteList.Add(decBytes)
                            End If

                        Next

                        If decBytes Is Nothing Then
                            MessageBox.Show("復号化に失敗しました(不明鍵)",
                                            "処理確認",
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning)
                            Return
                        End If
                    Else
                        ' Without automatic selection, the first decryption error is passed to the
                        ' outer handler, which shows the "key type?" failure message.
                        Throw exp

                    End If

                End Try
                Dim bts As Byte() = C_StringUtility.JoinByte(byteList)
                Dim decText As String = ""

                ' Senders must encode the plaintext as UTF-8 before RSA encryption, or the
                ' password text will be garbled here.
                decText = System.Text.Encoding.UTF8.GetString(bts)

                Dim msg As New F_AutoCloseMessage()

                Dim gr As New C_ArcPassList
                ' The decrypted text must be "password_THIS_IS_PSEPARATE_comment". If the
                ' separator is missing, index (1) throws and the outer handler reports the
                ' failure. When AddFixPassword returns False, the message says the password is
                ' already registered and nothing is imported.
                If Not gr.AddFixPassword(Split(decText, "_THIS_IS_PSEPARATE_")(0), Split(decText, "_THIS_IS_PSEPARATE_")(1)) Then
                    msg.StartPosition = FormStartPosition.CenterParent
                    msg.lblMessage.Text = "登録済パスワードにつき" & vbCrLf & "取り込みませんでした。"
                    msg.ShowDialog(Me)
                    Return
                End If
                Me.Cursor = Cursors.Default
                msg.StartPosition = FormStartPosition.CenterParent
                msg.lblMessage.Text = "パスワード取込完了。"
                msg.ShowDialog(Me)

                ' A fresh C_ArcPassList is bound so the grid shows the newly added row.
                gr = New C_ArcPassList()
                dgvArcPassList.DataSource = gr.TABLE
            Else
                MessageBox.Show("クリップボードが空です。" & vbCrLf & "パスワードを暗号化したテキストをコピーしてください。", _
                                "処理確認", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning, _
                                MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            MessageBox.Show("取込に失敗しました。(鍵種？)" & vbCrLf & ex.Message, _
                                              "システムエラー", _
                                              MessageBoxButtons.OK, _
                                              MessageBoxIcon.Error, _
                                              MessageBoxDefaultButton.Button1)


        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub
#End Region


#Region "プライベート"
    ''' <summary>
    ''' Column 1 holds the stored archive password, so only the comment column can be edited in this
    ''' grid.
    ''' </summary>
    Private Sub dgvArcPassList_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvArcPassList.CellBeginEdit
        If e.ColumnIndex = 1 Then
            e.Cancel = True

        End If

    End Sub
    ''' <summary>
    ''' Escape undoes pending edits on the current row by calling RejectChanges on the bound
    ''' DataTable row at the same index. Any exception, such as no current row, is ignored so a key
    ''' press never raises an error.
    ''' </summary>
    Private Sub dgvArcPassList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArcPassList.KeyDown
        Try
            If dgvArcPassList.CurrentRow.Index >= 0 And dgvArcPassList.CurrentRow.Index <= dgvArcPassList.Rows.Count - 1 Then


                Select Case e.KeyCode
                    Case Keys.Escape
                        Dim ds As DataTable = dgvArcPassList.DataSource
                        ds.Rows(dgvArcPassList.CurrentRow.Index).RejectChanges()
                    Case Else

                End Select
            End If

        Catch exp As Exception

        End Try
    End Sub

#End Region


#Region "コンストラクタ及びフォームロード"
    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>フォームロード：現在の設定を読み込み、各コントロールに反映する</summary>
    Private Sub D_EditConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failure while loading settings into the controls is shown to the user, and the form is
        ' closed instead of being shown half filled.
        Try
            Call initCntrl()
        Catch ex As Exception
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
        End Try
    End Sub
#End Region


#Region "メソッド"
    ''' <summary>コントロールの初期化</summary>
    Private Sub initCntrl()
        Try
            ' Settings are reloaded on each form load. _grpMan gets the same license key as the
            ' config, and setGrpKeyList below depends on it.
            _config = New C_config()
            _grpMan = New C_GrpKeyManager
            _grpMan.LICENSEKEY = _config.LICENSEKEY

            ' A stored personal public key means a personal key pair exists. That enables the
            ' private-key panel and export, and selects the stored save mode for the private key.
            ' Without one, DPAPI is preselected.
            If _config.STR_PER_PUBKEY IsNot Nothing AndAlso _config.STR_PER_PUBKEY <> "" Then
                cbxUsePersonal.Checked = True
                pnlPrivate.Enabled = True

                If _config.PRVKEY_SAVEMODE = C_config.SAVE_MODE.AES Then
                    rdoAES.Checked = True
                Else
                    rdoDPAPI.Checked = True
                End If

                btnExport.Enabled = True
            Else
                cbxUsePersonal.Checked = False
                rdoDPAPI.Checked = True
                pnlPrivate.Enabled = False
                btnExport.Enabled = False
            End If

            Me.setGrpKeyList()


            ' Builds the password strength choices, each mapped to a C_StringUtility.CHARSET
            ' value. Index 0, letters only, is always selected on load.
            Dim llist As New ArrayList
            Dim ld As New ExComboBox.ListData
            ld.ItemDisplay = "強度　低　英字(デフォルト)"

            ld.ItemValue = C_StringUtility.CHARSET.ALPAONLY
            llist.Add(ld)

            ld = New ExComboBox.ListData
            ld.ItemDisplay = "強度　低　数字"
            ld.ItemValue = C_StringUtility.CHARSET.NUMONLY
            llist.Add(ld)

            ld = New ExComboBox.ListData
            ld.ItemDisplay = "強度　中　英数字"
            ld.ItemValue = C_StringUtility.CHARSET.ALPAANDNUM
            llist.Add(ld)

            ld = New ExComboBox.ListData
            ld.ItemDisplay = "強度　高　英数字及び記号"
            ld.ItemValue = C_StringUtility.CHARSET.ALL
            llist.Add(ld)

            Me.ecmbLevel.ItemList = llist
            Me.ecmbLevel.SelectedIndex = 0


            lblProcesserNum.Text = System.Environment.ProcessorCount.ToString() & "個"

            ' Thread options the machine cannot run are disabled. For example, with 2 processors
            ' the 4-thread choice is disabled but the 2-thread choice stays enabled.
            If System.Environment.ProcessorCount < 4 Then rdo4.Enabled = False
            If System.Environment.ProcessorCount < 2 Then rdo2.Enabled = False

            ' An unknown stored thread mode falls back to Auto.
            Select Case _config.THREADMODE
                Case C_config.THREAD_MODE.AUTO : rdoAuto.Checked = True
                Case C_config.THREAD_MODE.ONE_FIX : rdo1.Checked = True
                Case C_config.THREAD_MODE.TWO_FIX : rdo2.Checked = True
                Case C_config.THREAD_MODE.FOUR_FIX : rdo4.Checked = True
                Case Else : rdoAuto.Checked = True

            End Select

            ' Minimum and Maximum are set before Value, because NumericUpDown rejects values
            ' outside its range. A stored threshold of 0 or less shows 512. A stored value above
            ' 4194304 throws, and Load reports the error.
            Me.numFileSizeThreashhold.Minimum = 256
            Me.numFileSizeThreashhold.Maximum = 4194304 ''  4096 * 1024

            If Me._config.FILESIZETHRESHOLD > 0 Then
                Me.numFileSizeThreashhold.Value = _config.FILESIZETHRESHOLD
            Else
                Me.numFileSizeThreashhold.Value = 512
            End If

            Me.cbxIsUseSendTo.Checked = _config.IS_USESENDTO
            Me.cbxNotRequestPass.Checked = _config.NOTREQUESTPASS
            Me.cbxIsdelSrcFile.Checked = _config.IS_DELETESOURCEFILE

            ' Empty stored paths show defaults under the application folder: TEMP for work files,
            ' and FILES for both encrypted and decrypted output.
            If _config.TEMPDIRPATH = "" Then
                Me.txtTempDirPath.Text = System.IO.Path.Combine(Application.StartupPath, "TEMP")
            Else
                Me.txtTempDirPath.Text = _config.TEMPDIRPATH
            End If


            If _config.ENCFILEEXPORTPATH = "" Then
                Me.txtEncFilePath.Text = System.IO.Path.Combine(Application.StartupPath, "FILES")
            Else
                Me.txtEncFilePath.Text = _config.ENCFILEEXPORTPATH

            End If

            If _config.DECFILEEXPORTPATH = "" Then
                Me.txtDecFilePath.Text = System.IO.Path.Combine(Application.StartupPath, "FILES")
            Else
                Me.txtDecFilePath.Text = _config.DECFILEEXPORTPATH
            End If

            ' Both PUBLICKEYEX and any unknown method select the AES option.
            If _config.ED_METHOD = C_config.FILEEDMODE.PUBLICKEYEX Then
                Me.rdoAesMethod.Checked = True
            ElseIf _config.ED_METHOD = C_config.FILEEDMODE.DES Then
                Me.rdoDesMethod.Checked = True
            ElseIf _config.ED_METHOD = C_config.FILEEDMODE.TRPLDES Then
                Me.rdo3DesMethod.Checked = True
            Else
                Me.rdoAesMethod.Checked = True

            End If
            Me.trbKeyLength.Value = _config.CRYPTKEYLENGTH
            ' Calls the key-length Validating handler directly, so whatever it derives from the
            ' track bar value is applied on load just as after user input.
            Me.trbKeyLength_Validating(Me.trbKeyLength, New System.ComponentModel.CancelEventArgs())

            Me.txtLicense.Text = _config.LICENSEKEY

            ' Any output type other than FIX or SAME selects the "every time" option.
            If _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.FIX Then
                Me.rdoFixOutput.Checked = True
            ElseIf _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.SAME Then
                Me.rdoSameOutput.Checked = True
            Else
                Me.rdoEvlyOutput.Checked = True
            End If

            Me.txtFixFilePassword.Text = _config.ED_FIXEDPASSWORD
            Dim fix As New C_FixPassList()
            Me.dgvFixKeyList.DataSource = fix.TABLE

            Me.dgvFixKeyList.RowHeadersWidth = 10
            Me.dgvFixKeyList.Columns(0).Visible = False
            Me.dgvFixKeyList.Columns(1).Width = 115

            Me.dgvFixKeyList.Columns(1).HeaderText = "保管パスワード"
            ' The comment column fills the rest of the grid: width minus 20, minus the row header,
            ' minus the password column. For a 400-pixel grid that is 400 − 20 − 10 − 115 = 255.
            Me.dgvFixKeyList.Columns(2).Width = dgvFixKeyList.Width - 20 - Me.dgvFixKeyList.RowHeadersWidth - Me.dgvFixKeyList.Columns(1).Width


            Me.dgvFixKeyList.Columns(2).HeaderText = "コメント"

            Me.txtArcPassword.Text = _config.ARCPASSWORD

            Dim arcpass As New C_ArcPassList()
            Me.dgvArcPassList.DataSource = arcpass.TABLE
            Me.dgvArcPassList.RowHeadersWidth = 10
            Me.dgvArcPassList.Columns(0).Visible = False
            Me.dgvArcPassList.Columns(1).Width = 115
            Me.dgvArcPassList.Columns(1).HeaderText = "保管パスワード"
            Me.dgvArcPassList.Columns(2).Width = dgvArcPassList.Width - 20 - Me.dgvArcPassList.RowHeadersWidth - Me.dgvArcPassList.Columns(1).Width
            Me.dgvArcPassList.Columns(2).HeaderText = "コメント"

            Dim archlist As New C_ArcList
            Me.dgvArcList.ScrollBars = ScrollBars.Both
            Me.dgvArcList.DataSource = archlist.TABLE
            Me.dgvArcList.RowHeadersWidth = 10
            Me.dgvArcList.Columns(0).Visible = False
            Me.dgvArcList.Columns(1).Width = 115
            Me.dgvArcList.Columns(1).HeaderText = "アーカイバ名"
            Me.dgvArcList.Columns(2).Width = 100
            Me.dgvArcList.Columns(2).HeaderText = "API名"

            ' The path column width subtracts only the name column, not the 100-pixel API column.
            ' A 500-pixel grid gives 500 − 20 − 10 − 115 = 355.
            Me.dgvArcList.Columns(3).Width = dgvArcList.Width - 20 - Me.dgvArcList.RowHeadersWidth - Me.dgvArcList.Columns(1).Width
            Me.dgvArcList.Columns(3).HeaderText = "パス"
            ' Quotes in the selected path are doubled for the DataTable filter syntax, so a path
            ' such as "C:\O'Tools\arc.dll" becomes "C:\O''Tools\arc.dll" in the expression.
            Dim row() As DataRow = archlist.TABLE.Select("AC_PATH='" & Replace(_config.SELECTARCNAME, "'", "''") & "'")

            '現在選択されてるアーカイバのIDを取得
            Dim selectedid As String = "[0] "
            ' When the configured archiver is found, the grid scrolls to its row, and its column 0
            ' value prefixes the label. A path of "C:\Tools\arc.dll" with value 3 shows "[3] arc";
            ' if it is not found, the label shows "[0] arc".
            If row.Length > 0 Then
                dgvArcList.FirstDisplayedScrollingRowIndex = archlist.TABLE.Rows.IndexOf(row(0))
                selectedid = "[" & CStr(row(0)(0)) & "] "
            End If


            lblSelectArcName.Text = selectedid & Path.GetFileNameWithoutExtension(_config.SELECTARCNAME)


            Me.cbxOnTaskTray.Checked = _config.IS_INTASKTRAY

            Me.cbxNotRequestPassCB.Checked = _config.NOTREQUESTPASS_CB


            ' The task-tray and clipboard "no password prompt" options need a fixed password, so
            ' they are enabled only when ED_FIXEDPASSWORD is not empty.
            If _config.ED_FIXEDPASSWORD <> "" Then
                Me.cbxOnTaskTray.Enabled = True

                Me.cbxNotRequestPassCB.Enabled = True
            Else
                Me.cbxOnTaskTray.Enabled = False
                Me.cbxNotRequestPassCB.Enabled = False
            End If

            ' Any clipboard mode other than NONE or AUTOENC selects automatic decryption.
            If _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.NONE Then
                Me.rdoModeIdle.Checked = True
            ElseIf _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTOENC Then
                Me.rdoModeAutoEnc.Checked = True
            Else
                Me.rdoModeAutoDec.Checked = True
            End If

            Me.cbxIsCBDirect_FileCopy.Checked = _config.ISCBDIRECT_FILECRYPT


            Me.cbxAutoKeySelect.Checked = _config.IS_AUTOKEYSELECT

            Me.cbxFolderProc.Checked = _config.IS_FOLDERCOMPRESS

            Me.cbxCompress.Checked = _config.IS_COMPRESS
            ' PACKING and SELFFOLDER map to their own options; any other value selects one output
            ' file per source file.
            If _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.PACKING Then
                Me.rdoPackFile.Checked = True
            ElseIf _config.EDFILES_TYPE = C_config.ED_FILES_TYPE.SELFFOLDER Then
                Me.rdoSelfFolder.Checked = True
            Else
                Me.rdoSelfFile.Checked = True
            End If


            Me.cbxRandomFileName.Checked = _config.IS_RANDOMFILENAME
            Me.cbxDeCompress.Checked = _config.IS_DECOMPRESS

            Me.txtBackupFolder.Text = _config.DBBACKUPPATH

            Me.setLicenseGurd()


        Catch ex As Exception
            ' Errors go up to the Load handler, which shows them and closes the form.
            Throw ex
        End Try
    End Sub
    ''' <summary>生成済みグループ鍵のリストを表示</summary>
    Private Sub setGrpKeyList()
        ' Group rows supply column 0 as the combo value and column 1 as the display text. With no
        ' groups, the combo and the re-export button are disabled.
        Dim grplist As DataSet = _grpMan.SelectGrp()

        If grplist IsNot Nothing AndAlso grplist.Tables(0).Rows.Count > 0 Then

            Dim lstcbx As New ArrayList
            For Each gs As DataRow In grplist.Tables(0).Rows
                Dim cbxData As New ExComboBox.ListData
                cbxData.ItemDisplay = gs(1)
                cbxData.ItemValue = CStr(gs(0))
                lstcbx.Add(cbxData)
            Next
            Me.ecmbGrpPrivate.ItemList = lstcbx
            Me.ecmbGrpPrivate.Enabled = True
            Me.btnReExport.Enabled = True
        Else
            Me.ecmbGrpPrivate.Enabled = False
            Me.btnReExport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Asks for a target folder and writes the public key, with its comment, as an AES-encrypted
    ''' .ted file. It writes the private key too when one is given. It returns True only when the
    ''' writes complete, and False on cancel or on any exception.
    ''' </summary>
    Private Function ExportKey(ByVal pubKey As String,
                               ByVal prvKey As String,
                               ByVal coment As String) As Boolean
        Try
            ' One timestamp is shared by both file names, so the public and private key files
            ' written together have matching 14-digit suffixes.
            Dim nowStr As String = Now.ToString("yyyyMMddHHmmss")
            Me.fbdFolder.Description = "鍵のエクスポート先を選択"
            Me.fbdFolder.RootFolder = Environment.SpecialFolder.Personal
            Me.fbdFolder.ShowNewFolderButton = True
            Dim folder As String
            If Me.fbdFolder.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                folder = Me.fbdFolder.SelectedPath
            Else
                MessageBox.Show("エクスポートをキャンセルしました。",
                                      "処理確認",
                                      MessageBoxButtons.OK,
                                      MessageBoxIcon.Information,
                                      MessageBoxDefaultButton.Button1)
                Return False
            End If
            Dim pubKey2 As String
            ' The public key and comment are joined with "_THIS_IS_SEPARATE_" before encryption
            ' under M_common.SECRET_PASSWORD. A reader must decrypt with the same password and
            ' split on that marker.
            pubKey2 = C_EncDec.EncryptString(pubKey & "_THIS_IS_SEPARATE_" & coment, M_common.SECRET_PASSWORD, C_EncDec.EDMODE.AES)
            File.WriteAllText(System.IO.Path.Combine(folder, "PublicKey" & nowStr & ".ted"), pubKey2)
            '秘密鍵は渡された場合のみ
            If prvKey <> "" Then
                ' In VB a Nothing string compares equal to "", so a Nothing private key also skips
                ' this second file.
                pubKey2 = C_EncDec.EncryptString(prvKey, M_common.SECRET_PASSWORD, C_EncDec.EDMODE.AES)
                File.WriteAllText(System.IO.Path.Combine(folder, "PrivateKey" & nowStr & ".ted"), pubKey2)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub InitNoSaportData()


    End Sub

    ''' <summary>
    ''' Moves settings from an older configuration into the current one, then merges personal and
    ''' group keys from the database file named in txtDBFile. Only the settings shown are copied;
    ''' SetConfigToTable stores them in the current config table. It uses _grpMan, so initCntrl must
    ''' have run first.
    ''' </summary>
    Private Sub Copy0001toNow(ByVal oldConfig As C_config)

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
            _config.SetConfigToTable()

            Dim keyNow As New C_keylist()
            keyNow.LICENSEKEY = _config.LICENSEKEY
            Dim keyOld As New C_keylist(txtDBFile.Text.Trim())

            ' An old public key is inserted, with its comment and an empty third argument, only
            ' when no row matched it in the current list before the insert. Keys already present
            ' are therefore not duplicated.
            For Each oldkeydr As DataRow In keyOld.LISTDATASET.Tables(0).Rows
                Dim r() As DataRow

                r = keyNow.LISTDATASET.Tables(0).Select("pl_public_key LIKE '" & C_StringConverter.Null2Space(oldkeydr("pl_public_key")) & "'")

                If r.Length <= 0 Then
                    keyNow.InsertKey(CStr(oldkeydr("pl_comment")), CStr(oldkeydr("pl_public_key")), "")
                End If
            Next
            Dim gmOld As New C_GrpKeyManager(txtDBFile.Text.Trim())

            ' Group keys are matched on their private key text. Missing ones are inserted with
            ' their gk_pl_id, so each stays linked to the same personal key id.
            For Each oldgrpdr As DataRow In gmOld.GRRPKEYLIST.Tables(0).Rows
                Dim r() As DataRow

                r = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")

                If r.Length <= 0 Then
                    _grpMan.InsertGKey(CStr(oldgrpdr("gk_key_private")), CInt(oldgrpdr("gk_pl_id")))
                End If
            Next

        Catch ex As Exception
            ' Failures go to the caller, which decides how to report the migration error.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Works like Copy0001toNow, but also brings over the output paths, encryption method,
    ''' delete-source and SendTo flags, and the private-key save mode. The key and group-key merge
    ''' that follows is the same.
    ''' </summary>
    Private Sub Copy0002toNow(ByVal oldConfig As C_config)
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

            _config.SetConfigToTable()

            Dim keyNow As New C_keylist()
            keyNow.LICENSEKEY = _config.LICENSEKEY
            Dim keyOld As New C_keylist(txtDBFile.Text.Trim())

            For Each oldkeydr As DataRow In keyOld.LISTDATASET.Tables(0).Rows
                Dim r() As DataRow

                r = keyNow.LISTDATASET.Tables(0).Select("pl_public_key LIKE '" & C_StringConverter.Null2Space(oldkeydr("pl_public_key")) & "'")

                If r.Length <= 0 Then
                    keyNow.InsertKey(CStr(oldkeydr("pl_comment")), CStr(oldkeydr("pl_public_key")), "")
                End If
            Next
            Dim gmOld As New C_GrpKeyManager(txtDBFile.Text.Trim())

            For Each oldgrpdr As DataRow In gmOld.GRRPKEYLIST.Tables(0).Rows
                Dim r() As DataRow

                ' A LIKE filter with no wildcard characters matches exact text, so this finds
                ' group keys whose private key equals the old one.
                r = _grpMan.GRRPKEYLIST.Tables(0).Select("gk_key_private LIKE '" & C_StringConverter.Null2Space(oldgrpdr("gk_key_private")) & "'")

                If r.Length <= 0 Then
                    _grpMan.InsertGKey(CStr(oldgrpdr("gk_key_private")), CInt(oldgrpdr("gk_pl_id")))
                End If
            Next


        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region

End Class
