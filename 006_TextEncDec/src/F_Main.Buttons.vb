Imports System.Security.Cryptography
Imports System.Text
Imports GarvaNex.Common

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    'メインコンフィグ
    'リストアップ
    'グループキー管理
    '処理にパス要求が必須かどうか（機能ペイントAuth・暗号化G復号M）

#Region "イベント"

    Private Sub btnEnc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnc.Click
        Try
            '入力チェック
            txtNormal.Text = txtNormal.Text.Replace("---ここから復号文---" & vbCrLf, "").Replace(vbCrLf & "---ここまで復号文---", "")
            ' The decrypted-text markers are stripped first, so text copied back from a decryption
            ' result is encrypted without them, and a box holding only white space is rejected.
            If txtNormal.Text.Trim.Length <= 0 Then
                '平文を入力してください
                MessageBox.Show("平文を入力してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            '暗号結果をクリア
            txtEncrypted.Text = ""
            ' LastUsedKey is written by rdoKeyChange_CheckedChanged: 0 selects the common-key
            ' branch below, 1 the system key, 2 the personal key, and any other value the key set
            ' in the key list.
            If My.Settings.LastUsedKey <> 0 Then
                '公開鍵を使います・・・必ず以下いずれか。フラグ残り最後に選択された鍵が使われる
                Dim CRP As RSACryptoServiceProvider = New RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                If My.Settings.LastUsedKey = 1 Then
                    'システムの公開鍵を使う
                    CRP.FromXmlString(_config.STR_SYS_PUBKEY)
                ElseIf My.Settings.LastUsedKey = 2 Then
                    '個人用の公開鍵を使う
                    CRP.FromXmlString(_config.STR_PER_PUBKEY)
                Else
                    'リストの公開鍵を使う 
                    Dim tmpLic As String = C_StringConverter.Null2Space(_config.LICENSEKEY)
                    ' Encryption needs only the public half, so the public key XML of the entry
                    ' chosen through _keyList.SELECTID is enough here, while decryption needs a
                    ' private key.
                    CRP.FromXmlString(_keyList.SELECTED_KEY)
                End If
                '暗号化
                '入力値をバイト列に変換
                Dim inBytes As Byte() = Encoding.UTF8.GetBytes(txtNormal.Text.Trim)
                'RSAで一度に使っていいデータ長を取得
                Dim bufferEnc As Integer = C_CryptUtility.GetRGBLengthOAEPPadding(CRP.KeySize, C_CryptUtility.PADDING_TYPE.SHA1)
                'RSAの使用しており長いがバッファサイズを超えているため複数に分割してデータを暗号化する。
                Dim encList As List(Of Byte()) = C_StringUtility.CutByteAsSize(inBytes, bufferEnc)
                ' The UTF-8 bytes are cut into pieces no larger than bufferEnc, the most one OAEP
                ' block can carry for this key size, and each piece becomes its own RSA block in
                ' the loop below.
                Dim Cnt As Integer = 0
                '分割
                Dim Data As StringBuilder = New StringBuilder
                Data.Length = 0
                For Each byt As Byte() In encList
                    ' The argument True selects OAEP padding, which is what the block size from
                    ' GetRGBLengthOAEPPadding is computed for and what CRP.Decrypt(bytS, True) in
                    ' btnDec_Click expects.
                    Dim rsaCrypted As Byte() = CRP.Encrypt(byt, True)
                    Data.Append(Convert.ToBase64String(rsaCrypted))
                    ' Cnt counts the separators written, so one goes only between blocks: three
                    ' blocks give b1_THIS_IS_SEPARATE_b2_THIS_IS_SEPARATE_b3, with nothing after
                    ' the last one.
                    If Cnt < encList.Count - 1 Then
                        Data.Append("_THIS_IS_SEPARATE_")
                        Cnt += 1
                    End If
                Next
                '非公開でもう一度AES暗号を掛ける
                txtEncrypted.Text = C_EncDec.EncryptString(Data.ToString(), M_common.DEF_PASS_RSA, C_EncDec.EDMODE.AES)
            Else
                '共通鍵を使用して暗号化
                'パスワード・キーを取得する
                Dim _sec As C_Security = New C_Security
                ' GetPasswordKey returns Nothing when the user cancels, and _IsPassRequest is
                ' reset to False by initData on every reload.
                Dim PW As String = _sec.GetPasswordKey(_IsPassRequest, "テキスト処理", Me)
                If PW Is Nothing Then
                    '処理をキャンセルします
                    MessageBox.Show("処理をキャンセルします。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' The password is remembered before encrypting, so btnDec_Click can try it
                    ' again from C_FixPassList when a typed password fails.
                    Dim fpl As C_FixPassList = New C_FixPassList
                    ' The label is TE: plus up to five leading characters and the method name:
                    ' Hello world with AES gives TE:Hello_AES, while abc gives TE:ab_AES because
                    ' shorter text takes Length - 1 characters.
                    fpl.AddFixPassword(PW, "TE:" & txtNormal.Text.Trim.Substring(0, CType(IIf(txtNormal.Text.Trim.Length >= 5, 5, txtNormal.Text.Trim.Length - 1), Integer)) & "_" & _config.ED_METHOD.ToString)
                End If
                ' Only the three listed methods produce output; any other ED_METHOD value leaves
                ' txtEncrypted empty, as it was cleared before the branch.
                Select Case _config.ED_METHOD
                    Case C_config.FILEEDMODE.AES
                        'AES256
                        txtEncrypted.Text = C_EncDec.EncryptString(txtNormal.Text.Trim(), PW, C_EncDec.EDMODE.AES)
                    Case C_config.FILEEDMODE.DES
                        'DES64
                        txtEncrypted.Text = C_EncDec.EncryptString(txtNormal.Text.Trim(), PW, C_EncDec.EDMODE.DES)
                    Case C_config.FILEEDMODE.TRPLDES
                        'TRIPLE DES
                        txtEncrypted.Text = C_EncDec.EncryptString(txtNormal.Text.Trim(), PW, C_EncDec.EDMODE.TRPLDES)
                End Select
            End If
        Catch ex As Exception
            ' Any exception from loading the key, RSA encryption or the symmetric encryption ends
            ' here in one generic message.
            MessageBox.Show("暗号化に失敗しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnDec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDec.Click
        Try
            '入力チェック
            txtEncrypted.Text = txtEncrypted.Text.Replace("---ここから暗号文---" & vbCrLf, "").Replace(vbCrLf & "---ここまで暗号文---", "").Replace("---ここから復号文---" & vbCrLf, "").Replace(vbCrLf & "---ここまで復号文---", "")
            ' Both the cipher-text markers added by btnCopyToClip_Click and the decrypted-text
            ' markers are removed before the empty check, so clipboard text can be decrypted as
            ' pasted.
            If txtEncrypted.Text.Trim.Length <= 0 Then
                '暗号文を入力してください
                MessageBox.Show("暗号文を入力してください。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' The same LastUsedKey value that chose the public key in btnEnc_Click chooses the
            ' matching private key here.
            If My.Settings.LastUsedKey <> 0 Then
                '復号化
                Dim CRP As RSACryptoServiceProvider = New RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                If My.Settings.LastUsedKey = 1 Then
                    'システムの秘密鍵を使う
                    CRP.FromXmlString(_config.STR_SYS_PRVKEY)
                ElseIf My.Settings.LastUsedKey = 2 Then
                    '個人用の秘密鍵を使う
                    CRP.FromXmlString(_config.STR_PER_PRVKEY)
                ElseIf _config.STR_GRP_PRVKEY <> "" Then
                    'グループの秘密鍵を使う
                    CRP.FromXmlString(_config.STR_GRP_PRVKEY)
                Else
                    ' Without a group private key this option has nothing to decrypt with, so the
                    ' user is told and neither text box changes.
                    MessageBox.Show("この鍵は復号に対応していません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                '暗号化ファイルはRSAで指定バッファサイズを超えているためSEPARATE文字列で連結されている
                '念のために二重AES暗号化を施し、ファイルからRSA部分を選り分ける
                Dim encdat As String()
                ' Text from btnEnc_Click is the AES-wrapped form of the joined blocks, so the
                ' separator is not visible and the split yields one element; only then is the AES
                ' layer removed with DEF_PASS_RSA and the result split again.
                encdat = Split(txtEncrypted.Text.Trim, "_THIS_IS_SEPARATE_")
                If encdat.Count = 1 Then
                    '二重AES解除を試みる
                    Try
                        ' If the AES layer cannot be removed, the error is ignored and the single
                        ' element is tried below as a bare RSA block.
                        encdat = Split(C_EncDec.DecryptString(txtEncrypted.Text.Trim, M_common.DEF_PASS_RSA, C_EncDec.EDMODE.AES), "_THIS_IS_SEPARATE_")
                    Catch ex As Exception
                    End Try
                End If

                'SEPARATE文字列を元にバイト配列化
                Dim decList As ArrayList = New ArrayList
                Dim bytS As Byte()
                Dim bytD As Byte()
                ' grpcomnt stays empty unless the auto key selection below finds a working key, in
                ' which case it prefixes the output.
                Dim grpcomnt As String = ""
                Try
                    For Each dat As String In encdat
                        ' Empty elements are skipped, so a separator at either end of the text
                        ' adds no block.
                        If dat <> "" Then
                            ' A bad Base64 element, or a block the current key cannot decrypt,
                            ' throws and jumps to the Catch, abandoning this loop.
                            bytS = Convert.FromBase64String(dat)
                            'バイト配列化に成功したら、復号化
                            bytD = CRP.Decrypt(bytS, True)
                            decList.Add(bytD)
                        End If
                    Next
                Catch ex As Exception
                    ' With auto key select on, the whole text is retried against every group key;
                    ' otherwise the exception is rethrown and reaches the generic failure message.
                    If _config.IS_AUTOKEYSELECT Then
                        bytD = Nothing
                        'オートキーセレクトが可能な場合
                        '秘密鍵生成と復号化
                        _grpKey = New C_GrpKeyManager
                        _grpKey.LICENSEKEY = _config.LICENSEKEY
                        ' Blocks already decrypted with the first key are discarded, since the
                        ' retry decrypts every block again from the start.
                        decList.Clear()
                        For Each dat As String In encdat
                            If dat <> "" Then
                                bytS = Convert.FromBase64String(dat)
                                bytD = Nothing
                                'バイト配列化に成功したら、復号化
                                For Each row As DataRow In _grpKey.GRRPKEYLIST.Tables(0).Rows
                                    'キーリスト探索
                                    '復号処理　キーセレクト　一致確認
                                    _grpKey.GetGrpKeyId(CStr(row(2)))
                                    ' Each row's key is loaded into the same CRP, so after the
                                    ' loop CRP holds the last row's key, not necessarily the one
                                    ' that worked.
                                    CRP.FromXmlString(_grpKey.GrpPrivateKey)
                                    Try
                                        ' Every row is tried even after a match: bytD keeps the
                                        ' last successful result and grpcomnt names that row,
                                        ' while a failing row leaves both as they were.
                                        bytD = CRP.Decrypt(bytS, True)
                                        grpcomnt = "【AKS：" & _keyList.GetComment(C_ValueConverter.Null2Int0(row(2))) & "】"
                                    Catch ex2 As Exception
                                    End Try
                                Next
                                ' A block that no group key can decrypt stops the retry, leaving
                                ' bytD as Nothing for the check that follows.
                                If bytD Is Nothing Then Exit For
                                decList.Add(bytD)
                            End If
                        Next
                        '復号失敗なら終了
                        If bytD Is Nothing Then
                            ' Blocks decrypted before the failing one are not shown; the method
                            ' ends without touching txtNormal.
                            MessageBox.Show("復号化に失敗しました(不明鍵)", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    Else
                        'フィニッシュ
                        Throw ex
                    End If
                End Try
                'データを連結してテキスト化
                '平文化
                Dim baseDec As Byte() = C_StringUtility.JoinByte(decList)
                ' The decrypted blocks are joined in split order and read as UTF-8, matching how
                ' btnEnc_Click encoded them, and an auto-selected key's comment goes on its own
                ' first line.
                If grpcomnt <> "" Then
                    txtNormal.Text = grpcomnt & vbCrLf & Encoding.UTF8.GetString(baseDec)
                Else
                    txtNormal.Text = Encoding.UTF8.GetString(baseDec)
                End If
            Else
                'パスワード・キーを取得する
                Dim _sec As C_Security = New C_Security
                ' Cancel returns Nothing and stops before any decryption is tried.
                Dim PW As String = _sec.GetPasswordKey(_IsPassRequest, "テキスト処理", Me)
                If PW Is Nothing Then
                    '処理をキャンセルします
                    MessageBox.Show("処理をキャンセルします。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Try
                    ' In this branch the whole text is one symmetric cipher text, so no separator
                    ' handling applies.
                    Select Case _config.ED_METHOD
                        Case C_config.FILEEDMODE.AES
                            'AES256
                            txtNormal.Text = C_EncDec.DecryptString(txtEncrypted.Text.Trim(), PW, C_EncDec.EDMODE.AES)
                        Case C_config.FILEEDMODE.DES
                            'DES64
                            txtNormal.Text = C_EncDec.DecryptString(txtEncrypted.Text.Trim(), PW, C_EncDec.EDMODE.DES)
                        Case C_config.FILEEDMODE.TRPLDES
                            'TRIPLE DES
                            txtNormal.Text = C_EncDec.DecryptString(txtEncrypted.Text.Trim(), PW, C_EncDec.EDMODE.TRPLDES)
                    End Select
                    '復号化に成功したら
                    Dim fpl As C_FixPassList = New C_FixPassList
                    ' Reached only when decryption did not throw; the label is built from the
                    ' recovered plain text in the same form btnEnc_Click uses.
                    fpl.AddFixPassword(PW, "TE:" & txtNormal.Text.Trim.Substring(0, CType(IIf(txtNormal.Text.Trim.Length >= 5, 5, txtNormal.Text.Trim.Length - 1), Integer)) & "_" & _config.ED_METHOD.ToString)
                Catch ex1 As Exception
                    ' ShowDialog blocks until this message closes, so the retry with stored
                    ' passwords starts only after it.
                    Dim inputCryptMsg As F_AutoCloseMessage = New F_AutoCloseMessage
                    inputCryptMsg.StartPosition = FormStartPosition.CenterParent
                    inputCryptMsg.lblMessage.Text = "復号化失敗。" & vbCrLf & "APSで復号します。"
                    inputCryptMsg.ShowDialog(Me)
                    'テキストフィールドで記憶したパスを使用する
                    Dim fpl As C_FixPassList = New C_FixPassList
                    Dim dr As DataRow
                    ' Each stored password other than the one just typed is tried in table order,
                    ' and the first whose decryption does not throw fills txtNormal and ends the
                    ' method.
                    For Each dr In fpl.TABLE.Rows
                        Try
                            ' A DBNull password makes CStr throw, and the empty Catch skips that
                            ' row the same as a wrong password.
                            If CStr(dr("FP_FIXPASSWORD")) = PW Then
                                '一回目の検証は飛ばす
                            Else
                                Select Case _config.ED_METHOD
                                    Case C_config.FILEEDMODE.AES
                                        'AES256
                                        txtNormal.Text = C_EncDec.DecryptString(txtEncrypted.Text.Trim(), CStr(dr("FP_FIXPASSWORD")), C_EncDec.EDMODE.AES)
                                    Case C_config.FILEEDMODE.DES
                                        'DES64
                                        txtNormal.Text = C_EncDec.DecryptString(txtEncrypted.Text.Trim(), CStr(dr("FP_FIXPASSWORD")), C_EncDec.EDMODE.DES)
                                    Case C_config.FILEEDMODE.TRPLDES
                                        'TRIPLE DES
                                        txtNormal.Text = C_EncDec.DecryptString(txtEncrypted.Text.Trim(), CStr(dr("FP_FIXPASSWORD")), C_EncDec.EDMODE.TRPLDES)
                                End Select
                                '復号化できたら完了
                                Exit Sub
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End Try
            End If
        Catch ex As Exception
            ' Failures from loading the key, the rethrow in the auto-select branch and errors
            ' outside the inner Try blocks all end here.
            MessageBox.Show("復号化に失敗しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnSelectKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectKey.Click
        '現在入力中のテキストを保存
        _config.SAVE_TEXT = txtNormal.Text.Trim
        ' initData replaces _config with a new C_config, and initCntrl refills txtNormal from
        ' SAVE_TEXT only when the box is empty, so the current text is stored first.
        _config.SetText()
        Dim _key As D_SelectKey = New D_SelectKey
        _key.StartPosition = FormStartPosition.CenterParent
        ' The dialog is modal, so the reload below sees whatever key was chosen in it.
        _key.ShowDialog(Me)
        '鍵選択後の再読み込み、画面書き換え
        Call initData()
        Call initCntrl()
    End Sub

    Private Sub btnEditConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditConfig.Click
        '現在入力中のテキストを保存
        _config.SAVE_TEXT = txtNormal.Text.Trim
        _config.SetText()
        Dim _conf As D_EditConfig = New D_EditConfig
        _conf.StartPosition = FormStartPosition.CenterParent
        _conf.ShowDialog(Me)
        '設定変更後の再読み込み、画面書き換え
        Call initData()
        Call initCntrl()
    End Sub

    Private Sub btnEditData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditData.Click

        ' Unlike the other two dialogs, the current text is not stored first; txtNormal keeps its
        ' contents because initCntrl clears only txtEncrypted.
        Dim _edit As D_KeyManager = New D_KeyManager
        _edit.StartPosition = FormStartPosition.CenterParent
        _edit.ShowDialog(Me)
        '設定変更後の再読み込み、画面書き換え
        Call initData()
        Call initCntrl()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtNormal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNormal.Validating
        ' Shift_JIS counts half-width characters as one byte and most Japanese characters as two,
        ' so the limit in characters roughly halves for Japanese text; e.Cancel keeps focus in the
        ' box.
        If C_ByteLength.CheckByteLength(txtNormal.Text, txtNormal.MaxLength, C_ByteLength.CHAR_CODE.SJIS) = False Then
            '入力文字が長すぎます
            MessageBox.Show("入力文字が長すぎます" & vbCrLf & "半角英数4000字、全角/日本語2000字が目安です", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            e.Cancel = True
        End If
    End Sub

    Private Sub btnCopyToClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClip.Click
        '暗号化
        Clipboard.Clear()
        ' These markers are the ones btnDec_Click strips, so the copied text can be pasted back
        ' and decrypted directly.
        Clipboard.SetText("---ここから暗号文---" & vbCrLf & txtEncrypted.Text & vbCrLf & "---ここまで暗号文---")
    End Sub

    Private Sub btnPasteFromClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPasteFromClip.Click
        'クリップボードから貼付
        If Clipboard.ContainsText() AndAlso Clipboard.GetText().Replace(" ", "") <> "" Then
            ' Only half-width spaces are removed in the check, so clipboard text made only of tabs
            ' or line breaks still counts as pasteable.
            txtEncrypted.Text = Clipboard.GetText()
        Else
            'ペースト可能なテキストはありません
            MessageBox.Show("ペースト可能なテキストはありません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
    End Sub

    Private Sub btnEnc_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles btnEnc.DragDrop, btnEncDrop.DragDrop
        Try
            ' FileDrop data is an array of paths, and all dropped files go to Encrypt in one call.
            Dim _path As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            Call Encrypt(_path, False, False)
        Catch ex As Exception
            ' The cursor is reset here in case it was changed before the exception.
            Me.Cursor = Cursors.Default
            '異常終了EVENTキャッチ
            MessageBox.Show("システムI/Oエラー", "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnEncDec_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles btnEnc.DragEnter, btnDec.DragEnter, btnDecDrop.DragEnter, btnEncDrop.DragEnter
        ' Only file drops get the Copy effect; with None, the drop handlers are not raised for
        ' other data.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub btnDec_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles btnDec.DragDrop, btnDecDrop.DragDrop
        Try
            Dim _path As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            ' As with encryption, all dropped paths go to Decrypt in one call.
            Call Decrypt(_path, False, False)
        Catch ex As Exception
            MessageBox.Show("復号化に失敗しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub rdoKeyChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPersonal.CheckedChanged, rdoPublic.CheckedChanged, rdoGroup.CheckedChanged, rdoCommon.CheckedChanged
        ' All four radio buttons share this handler, and CheckedChanged fires for the button being
        ' cleared as well as the one being set, so each branch also tests Checked and the cleared
        ' button falls through to the save.
        Dim rdo As RadioButton = CType(sender, RadioButton)
        If rdo.Name = rdoPublic.Name AndAlso rdoPublic.Checked Then
            '公開鍵を使う
            txtPublicKey.Text = "共用鍵を使用"
            'レジストリに記録
            My.Settings.LastUsedKey = 1
            SetCheckCryptChange(CRYPT_ID.OPN_PUB)
        ElseIf rdo.Name = rdoPersonal.Name AndAlso rdoPersonal.Checked Then
            '個人公開鍵を使う
            txtPublicKey.Text = "個人用鍵を使用"
            'レジストリに記録
            My.Settings.LastUsedKey = 2
            SetCheckCryptChange(CRYPT_ID.OPN_PER)
        ElseIf rdo.Name = rdoGroup.Name AndAlso rdoGroup.Checked Then
            ' The group option shows the comment of the key chosen in the key list rather than a
            ' fixed label.
            txtPublicKey.Text = "G鍵：" & _keyList.SELECTKEY_COMMENT
            'レジストリに記録
            My.Settings.LastUsedKey = 3
            SetCheckCryptChange(CRYPT_ID.OPN_GRP)
        ElseIf rdo.Name = rdoCommon.Name AndAlso rdoCommon.Checked Then
            '共用鍵を使う
            Select Case _config.ED_METHOD
                Case C_config.FILEEDMODE.AES
                    txtPublicKey.Text = "共通鍵(AES)を使用"
                    SetCheckCryptChange(CRYPT_ID.COM_AES)
                Case C_config.FILEEDMODE.DES
                    txtPublicKey.Text = "共通鍵(DES)を使用"
                    SetCheckCryptChange(CRYPT_ID.COM_DES)
                Case C_config.FILEEDMODE.TRPLDES
                    txtPublicKey.Text = "共通鍵(3DES)を使用"
                    SetCheckCryptChange(CRYPT_ID.COM_TDES)
                ' An unknown method is labelled and flagged as AES.
                Case Else
                    txtPublicKey.Text = "共通鍵(AES)を使用"
                    SetCheckCryptChange(CRYPT_ID.COM_AES)
            End Select
            'レジストリに記録
            My.Settings.LastUsedKey = 0
        End If
        ' The settings are saved on every call, including the call for the button being cleared,
        ' so the choice survives a restart.
        My.Settings.Save()
    End Sub

#End Region

#Region "初期処理関連メソッド"

    Private Sub initCntrl()
        Try
            If _config.LICENSEKEY <> "" Then
                Me.Text = "Ｑクリプト (L)"
            Else
                Me.Text = "Ｑクリプト"
            End If
            '入力テキストの削除
            txtEncrypted.Text = ""
            SetLicenseGurd()
            ' Saved text is restored only into an empty box, so text already on screen is never
            ' replaced by an older saved copy.
            If _config.SAVE_TEXT.Length > 0 AndAlso txtNormal.Text.Length = 0 Then
                txtNormal.Text = _config.SAVE_TEXT
            End If
            '共通暗号方式に合わせラジオボタン表示切替
            SetSelectedCryptMethod()

            txtPublicKey.ForeColor = Color.Red
            'システムの公開鍵使用可
            'システム公開鍵は常に有効
            '個人用公開鍵使用可
            If _config.STR_PER_PUBKEY <> "" Then
                rdoPersonal.Enabled = True
                tsmTTRSAPersonal.Visible = True
            Else
                rdoPersonal.Enabled = False
                tsmTTRSAPersonal.Visible = False
            End If

            'グループ公開鍵使用可
            If _config.STR_GRP_PRVKEY <> "" Then
                ' The group option is enabled by a group private key or by any key selection; a
                ' SELECTKEYID of -1 disables it unless a group private key exists.
                rdoGroup.Enabled = True
                tsmTTRSAGroup.Visible = True
            ElseIf _config.SELECTKEYID <> -1 Then
                rdoGroup.Enabled = True
                tsmTTRSAGroup.Visible = True
            Else
                rdoGroup.Enabled = False
                tsmTTRSAGroup.Visible = False
            End If

            ' The key list follows the configured selection, and a selection of 0 or above puts
            ' its comment in place of any label set earlier.
            _keyList.SELECTID = _config.SELECTKEYID
            If _config.SELECTKEYID >= 0 Then
                txtPublicKey.Text = _keyList.SELECTKEY_COMMENT
            End If

            Dim ea As EventArgs = New EventArgs
            '前回選択された共通鍵とキーの選択
            Select Case My.Settings.LastUsedKey
                ' Setting Checked on a button that is already checked raises no CheckedChanged, so
                ' the handler is called directly to refresh the label and LastUsedKey.
                Case 1
                    '公開鍵を使う
                    If rdoPublic.Checked Then
                        Call rdoKeyChange_CheckedChanged(rdoPublic, ea)
                    Else
                        rdoPublic.Checked = True
                    End If
                    SetCheckCryptChange(CRYPT_ID.OPN_PUB)
                Case 2
                    '個人鍵を使う
                    '優先順序は個人鍵->公開鍵
                    If rdoPersonal.Enabled Then
                        If rdoPersonal.Checked Then
                            Call rdoKeyChange_CheckedChanged(rdoPersonal, ea)
                        Else
                            rdoPersonal.Checked = True
                        End If
                        SetCheckCryptChange(CRYPT_ID.OPN_PER)
                    Else
                        ' If the personal option is disabled, the public key is used instead;
                        ' checking rdoPublic runs the handler, which writes LastUsedKey = 1, so
                        ' the fallback is saved.
                        If rdoPublic.Checked Then
                            Call rdoKeyChange_CheckedChanged(rdoPublic, ea)
                        Else
                            rdoPublic.Checked = True
                        End If
                        SetCheckCryptChange(CRYPT_ID.OPN_PUB)
                    End If
                Case 3
                    '選択された鍵を使用する
                    '優先順序は共有鍵->公開鍵
                    If rdoGroup.Enabled Then
                        If rdoGroup.Checked Then
                            Call rdoKeyChange_CheckedChanged(rdoGroup, ea)
                        Else
                            rdoGroup.Checked = True
                        End If
                        SetCheckCryptChange(CRYPT_ID.OPN_GRP)
                    Else
                        ' This is the same fallback, used when the group option is unavailable.
                        If rdoPublic.Checked Then
                            Call rdoKeyChange_CheckedChanged(rdoPublic, ea)
                        Else
                            rdoPublic.Checked = True
                        End If
                        SetCheckCryptChange(CRYPT_ID.OPN_PUB)
                    End If
                Case Else
                    '共通鍵を使ってきた、前回もそうだが。
                    If rdoCommon.Checked Then
                        Call rdoKeyChange_CheckedChanged(rdoCommon, ea)
                    Else
                        rdoCommon.Checked = True
                    End If
                    Select Case _config.ED_METHOD
                        Case C_config.FILEEDMODE.AES
                            SetCheckCryptChange(CRYPT_ID.COM_AES)
                        Case C_config.FILEEDMODE.DES
                            SetCheckCryptChange(CRYPT_ID.COM_DES)
                        Case C_config.FILEEDMODE.TRPLDES
                            SetCheckCryptChange(CRYPT_ID.COM_TDES)
                    End Select
            End Select

            '出力ファイルフォルダ
            Select Case _config.FILEOUTPUTTYPE
                ' Exactly one output-folder item is checked, and any value other than FIX or SAME
                ' checks tsmOPCEvry.
                Case C_config.OUTPUTTYPE.FIX
                    tsmOPCFix.Checked = True
                    tsmOPCSame.Checked = False
                    tsmOPCEvry.Checked = False
                Case C_config.OUTPUTTYPE.SAME
                    tsmOPCFix.Checked = False
                    tsmOPCSame.Checked = True
                    tsmOPCEvry.Checked = False
                Case Else
                    tsmOPCFix.Checked = False
                    tsmOPCSame.Checked = False
                    tsmOPCEvry.Checked = True
            End Select

            '暗号化してクリップボードへコピーする機能は必須パスモードでのみ使用する
            If _config.ED_FIXEDPASSWORD <> "" Then
                ' The clipboard-direct items appear only when a fixed password is configured;
                ' PerformClick runs each item's click handler as if the user chose it, which
                ' restores the saved mode.
                tssSeparate4.Visible = True
                tstCBDirect.Visible = True
                tsmEncClip.Visible = True
                tsmDecClip.Visible = True
                tsmNoneClip.Visible = True
                tsmIsCBDirectFilecopy.Visible = True
                If _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.NONE Then
                    tsmNoneClip.PerformClick()
                ElseIf _config.CLIPBOADDIRECTEX_MODE = C_config.CLIP_DIRECTEX_MODE.AUTOENC Then
                    tsmEncClip.PerformClick()
                Else
                    tsmDecClip.PerformClick()
                End If
                tsmIsCBDirectFilecopy.Checked = _config.ISCBDIRECT_FILECRYPT
            Else
                tstCBDirect.Visible = False
                tssSeparate4.Visible = False
                tsmEncClip.Visible = False
                tsmDecClip.Visible = False
                tsmNoneClip.Visible = False
                tsmIsCBDirectFilecopy.Visible = False
            End If

            'AUTH機能は一度しか定義されないので、クラスのデータを直接使用する
            If _config.PASSWORD <> "" Then
                ' The Auth item can be on only when a password is set, and NOTREQUESTPASS is
                ' inverted so that a checked item means a password is requested.
                tsmAuthONOFF.Checked = Not _config.NOTREQUESTPASS
            Else
                tsmAuthONOFF.Checked = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub initData()
        Try
            ' A new C_config reads the settings again so that changes made in a dialog take
            ' effect, and the key list is rebuilt with the license key before RefreshList.
            _config = New C_config
            _keyList = New C_keylist
            _keyList.LICENSEKEY = _config.LICENSEKEY
            _keyList.RefreshList()
            ' This flag is passed to GetPasswordKey in both text handlers, and every reload sets
            ' it back to False.
            _IsPassRequest = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
