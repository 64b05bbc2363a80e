' Runs a Windows Forms dialog for importing, listing, deleting and choosing the active encryption
' key. Keys come either from pasted text, which is added straight to the key list, or from a
' PublicKey….ted file. ReadPublicKeyFile decrypts that file into a public key and an optional
' comment, and when a license key is configured ReadPrivateKeyFile pairs it with a matching
' PrivateKey….ted file. Keys with a private part are saved through the configuration's
' SaveGroupKey, and the others are re-encrypted and inserted into the key list. GetList rebuilds
' the list and grid after each change and needs _config, so Load creates it first.
Imports System.IO
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography

Public Class D_KeyManager
    ''' <summary>
    ''' Created in Load and used by the handlers; SELECTKEYID holds the active key ID, with -1
    ''' meaning none.
    ''' </summary>
    Private _config As C_config
    ''' <summary>
    ''' Replaced with a fresh instance each time GetList runs; handlers read SELECTID from whichever
    ''' instance is current.
    ''' </summary>
    Private _keylist As C_keylist
    ''' <summary>
    ''' Read by PublicToString to build the RSA XML string.
    ''' </summary>
    Private _clsPubKey As C_PublicXml.RSAKeyValue
    ''' <summary>
    ''' ReadPublicKeyFile fills _strPubKey and _strKeyComent, and ReadPrivateKeyFile fills
    ''' _strGrpPrvKey; the values stay in these fields between imports until those methods write
    ''' them again.
    ''' </summary>
    Private _strPubKey As String
    Private _strGrpPrvKey As String
    Private _strKeyComent As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the pasted key text unchanged, with no decryption. The comment must be non-empty and
    ''' pass a 512-byte Shift-JIS check, which the message states as 512 half-width or 256
    ''' full-width characters.
    ''' </summary>
    Private Sub btnFromText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFromText.Click
        Try
            'コメントチェック
            If GarvaNex.Common.C_ByteLength.CheckByteLength(txtComent.Text.Trim, 512, GarvaNex.Common.C_ByteLength.CHAR_CODE.SJIS) AndAlso txtComent.Text.Trim.Length > 0 AndAlso txtEncrypted.Text.Trim.Length > 0 Then
                Me._keylist.InsertKey(txtComent.Text.Trim, txtEncrypted.Text.Trim, "")
                Dim _msg As New F_AutoCloseMessage
                _msg.StartPosition = FormStartPosition.CenterParent
                _msg.lblMessage.Text = "インポート完了。"
                _msg.DURATION_TIME = 1000
                _msg.ShowDialog(Me)
                ' Reloads so the new row shows in the grid.
                Me.GetList()
            Else
                MessageBox.Show("鍵情報/コメントが未入力か、コメントが長すぎます。" & ControlChars.CrLf & "（半角英数字で５１２字、全角・日本語で２５６字以内）", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Imports a key file in stages: name check, decryption of the public key, settling the
    ''' comment, an optional private key, then storing. Failures after the name check switch the
    ''' message to incomplete instead of returning, so the grid still refreshes. Cancelling the
    ''' comment re-entry is the exception and returns early.
    ''' </summary>
    Private Sub btnFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFromFile.Click
        Try
            If System.IO.File.Exists(txtFileName.Text.Trim) Then

                'PublicKeyxxxxx.ted からかチェック
                If Not Path.GetFileName(txtFileName.Text.Trim).StartsWith("PublicKey", StringComparison.Ordinal) Then
                    MessageBox.Show("ファイルが違います。" & ControlChars.CrLf & "PublicKey～.tedというファイルを指定します。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return
                End If

                Dim _msg2 As String = "インポート完了。"

                'ファイルの読み込みと復号化
                If Not ReadPublicKeyFile() Then
                    _msg2 = "インポート未完了。"
                Else
                    'コメントチェック
                    If _strKeyComent <> "" Then
                        If txtComent.Text.Trim <> "" Then
                            If MessageBox.Show("鍵の用途説明付鍵です。" & ControlChars.CrLf & "書き換えますか？" & ControlChars.CrLf & ControlChars.CrLf & "「" & _strKeyComent & "」", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                   MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                                'yesの場合上書き、noならそのまま
                                txtComent.Text = _strKeyComent
                            End If
                        Else
                            txtComent.Text = _strKeyComent
                        End If
                    Else
                        ' With no stored comment, the typed one must pass the same non-empty and
                        ' 512-byte Shift-JIS checks. One re-entry is offered, and an empty answer
                        ' cancels the import.
                        If Not GarvaNex.Common.C_ByteLength.CheckByteLength(txtComent.Text.Trim, 512, GarvaNex.Common.C_ByteLength.CHAR_CODE.SJIS) OrElse txtComent.Text.Trim.Length <= 0 Then
                            MessageBox.Show("コメントが未入力か、長すぎます。" & ControlChars.CrLf & "（半角英数字で５１２字、全角・日本語で２５６字以内）", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            txtComent.Text = InputBox("鍵の説明を再入力してください。", "鍵の説明再入力", "", -1, -1).Trim

                            If txtComent.Text = "" Then
                                MessageBox.Show("インポートを中止しました。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return
                            End If
                        End If
                    End If

                    'プライベートキーファイルの読み込み
                    ' A private key file that is there but cannot be read stops the import, rather
                    ' than leaving the private key of an earlier import in this dialog.
                    If _config.LICENSEKEY <> "" AndAlso Not ReadPrivateKeyFile() Then
                        _msg2 = "インポート未完了。"
                    ElseIf _strGrpPrvKey <> "" Then
                        ' Keys that come with a private key are saved through SaveGroupKey, not added
                        ' to the key list.
                        'プライベートキーがあるものは処理を分岐
                        If Not _config.SaveGroupKey(txtComent.Text.Trim, _strPubKey, _strGrpPrvKey) Then
                            _msg2 = "インポート未完了。"
                        End If
                    Else
                        '通常運用では公開キーは非表示の物なのでフェイルセーフみたく追加で暗号化（全関数の帰り値をチェックしてないので）
                        Dim strTemp As String = GarvaNex.common.C_EncDec.EncryptString(_strPubKey, SECRET_PASSWORD, GarvaNex.common.C_EncDec.EDMODE.AES)

                        If Not Me._keylist.InsertKey(txtComent.Text.Trim, strTemp, "") Then
                            _msg2 = "インポート未完了。"
                        End If
                    End If
                End If

                'ロードしたことを伝える
                Dim _msg As New F_AutoCloseMessage
                _msg.StartPosition = FormStartPosition.CenterParent
                _msg.lblMessage.Text = _msg2
                _msg.ShowDialog(Me)
                Me.GetList()
            Else
                MessageBox.Show("ファイルを選択してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            ' Unexpected errors from any stage end here, with the exception message appended.
            MessageBox.Show("システムエラーです" & ControlChars.CrLf & ex.Message, "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Only fills in the path; the import itself waits for btnFromFile.
    ''' </summary>
    Private Sub btnFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileSelect.Click
        Try
            ofdInport.DefaultExt = ".ted"
            ofdInport.Filter = "公開鍵ファイル|*.ted"
            ofdInport.Title = "公開鍵のインポート"
            If ofdInport.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txtFileName.Text = ofdInport.FileName
            End If
        Catch ex As Exception
            MessageBox.Show("システムエラー", "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the inputs and creates _config before GetList needs it. It then shows the active key
    ''' ID, or "not selected" for a negative ID. GetList may already have reset SELECTKEYID to -1 by
    ''' this point.
    ''' </summary>
    Private Sub D_KeyManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtComent.Text = ""
            txtEncrypted.Text = ""
            txtFileName.Text = ""

            _config = New C_config

            Call Me.GetList()

            If _config.SELECTKEYID >= 0 Then
                lblSelectedID.Text = _config.SELECTKEYID.ToString
            Else
                lblSelectedID.Text = "未選択"
            End If
        Catch ex As Exception
            ' Any failure during setup closes the dialog.
            MessageBox.Show("システムエラー", "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 1.7.2 ファイルドロップ追加
    ''' </summary>
    Private Sub lblFileDrop_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblFileDrop.DragDrop
        ' Accepts a single dropped file and reuses the whole file-import path: it puts the path in
        ' the text box and clicks btnFromFile programmatically.
        Try
            '本来なら複数のファイルに対応するのだがロジックが需要を満たしていない
            Dim _drop() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

            If _drop.Length > 1 Then
                MessageBox.Show("ファイルは一つのみ選択してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            Else
                txtFileName.Text = _drop(0)
                btnFromFile.PerformClick()
            End If
        Catch ex As Exception
            MessageBox.Show("システムI/Oエラー", "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub lblFileDrop_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lblFileDrop.DragEnter
        ' Allows a copy effect for file-list data only, so other drags show as not allowed.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgvList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvList.CellClick
        ' Header clicks give row index -1 and are ignored. Column 0 of the bound row is taken as
        ' the key ID.
        If e.RowIndex >= 0 Then
            _keylist.SELECTID = CInt(CType(dgvList.Rows(e.RowIndex).DataBoundItem, DataRowView).Row.Item(0))
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Asks once, and a second time when the key is the active one; that second prompt notes
        ' that decryption still works if the key can be re-imported.
        If _keylist.SELECTID >= 0 Then
            If MessageBox.Show("ID = " & _keylist.SELECTID.ToString & "の鍵を削除します。" & ControlChars.CrLf & "よろしいですか？", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                Return
            End If

            If _config.SELECTKEYID = _keylist.SELECTID Then
                If MessageBox.Show("適用中のIDですが、削除しますか？" & ControlChars.CrLf & "(削除後も、再インポート可能であれば復号化できます)", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                    Return
                End If
            End If

            ' On failure the list is not reloaded.
            If Not _keylist.DeletePublicKey Then
                MessageBox.Show("システムエラー", "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' Reloads; GetList clears the active ID if the deleted row held it.
            Me.GetList()

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the key list from storage for the configured license key and binds its first table
    ''' to the grid with no current cell. It also repairs the active key ID when that ID no longer
    ''' matches a row.
    ''' </summary>
    Private Sub GetList()
        Try
            btnDelete.Enabled = True
            _keylist = New C_keylist()
            _keylist.LICENSEKEY = _config.LICENSEKEY
            _keylist.RefreshList()

            dgvList.DataSource = _keylist.LISTDATASET.Tables(0)
            dgvList.CurrentCell = Nothing

            Dim _so As New DataGridViewCellStyle
            _so.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvList.ColumnHeadersDefaultCellStyle = _so

            ' An empty list disables delete. If a key was active, it clears the ID to -1, sets
            ' IS_USE_PKEYCOM and saves.
            If _keylist.LISTDATASET.Tables(0).Rows.Count <= 0 Then
                btnDelete.Enabled = False
                If _config.SELECTKEYID <> -1 Then
                    _config.IS_USE_PKEYCOM = True
                    _config.SELECTKEYID = -1
                    _config.SetConfigToTable()
                End If
            End If

            ' Example: with SELECTKEYID 3 and rows for IDs 1 and 2, the filter "pl_id=3" matches
            ' nothing, so the label resets and -1 is saved.
            Dim _rows As DataRow() = Me._keylist.LISTDATASET.Tables(0).Select("pl_id=" & _config.SELECTKEYID.ToString)
            If _rows.Length = 0 Then
                lblSelectedID.Text = "未選択"
                _config.SELECTKEYID = -1
                _config.SetConfigToTable()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole file as text, decrypts it and splits the result on "_THIS_IS_SEPARATE_".
    ''' Part 0 becomes the public key, and the last part becomes the comment when there are two or
    ''' more parts. Read or decryption failures return False instead of throwing.
    ''' </summary>
    Private Function ReadPublicKeyFile() As Boolean
        Try
            Dim _strEnc As String

            Dim _filename As String = Me.txtFileName.Text
            _strEnc = IO.File.ReadAllText(_filename)
            Me._strKeyComent = ""

            Dim _strEncs As String()
            Try
                ' A failed decryption falls through to the next attempt, and the last attempt uses
                ' a second password. The method gives up only if all of them fail.
                _strEncs = Split(GarvaNex.common.C_EncDec.DecryptString(_strEnc, SECRET_PASSWORD, GarvaNex.common.C_EncDec.EDMODE.AES), "_THIS_IS_SEPARATE_", -1, CompareMethod.Binary)
            Catch ex1 As Exception
                Try
                    _strEncs = Split(GarvaNex.Common.C_EncDec.DecryptString(_strEnc, SECRET_PASSWORD, GarvaNex.Common.C_EncDec.EDMODE.AES), "_THIS_IS_SEPARATE_", -1, CompareMethod.Binary)
                Catch ex2 As Exception
                    Try
                        _strEncs = Split(GarvaNex.Common.C_EncDec.DecryptString(_strEnc, "<LEGACY_KEY_PASSWORD>", GarvaNex.Common.C_EncDec.EDMODE.AES), "_THIS_IS_SEPARATE_", -1, CompareMethod.Binary)
                    Catch ex3 As Exception
                        Return False
                    End Try
                End Try
            End Try

            ' Example: "KEY_THIS_IS_SEPARATE_note" gives key "KEY" and comment "note". Text
            ' without the separator gives one part and leaves the comment empty from the reset
            ' above.
            _strPubKey = _strEncs(0)
            If _strEncs.Length > 1 Then
                _strKeyComent = _strEncs(_strEncs.Length - 1)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for the partner file beside the public key file. A missing file is not an error; it
    ''' yields an empty private key, so the caller falls back to a list import. Decryption tries
    ''' SECRET_PASSWORD and then the second password, and if both fail the outer Catch returns
    ''' False.
    ''' </summary>
    Private Function ReadPrivateKeyFile() As Boolean
        Try
            Dim _strFilePrv As String
            Dim _strEncPrv As String

            ' Only the file name changes: C:\Public\PublicKey01.ted becomes C:\Public\PrivateKey01.ted.
            _strFilePrv = Path.Combine(Path.GetDirectoryName(txtFileName.Text), Path.GetFileName(txtFileName.Text).Replace("Public", "Private"))

            If IO.File.Exists(_strFilePrv) Then

                _strEncPrv = IO.File.ReadAllText(_strFilePrv)

                Try
                    _strGrpPrvKey = GarvaNex.Common.C_EncDec.DecryptString(_strEncPrv, SECRET_PASSWORD, GarvaNex.Common.C_EncDec.EDMODE.AES)
                Catch ex As Exception
                    '旧バージョン作成キーのフェイルセーフ(公開鍵ファイルの最後の試行と同じパスワード)
                    _strGrpPrvKey = GarvaNex.common.C_EncDec.DecryptString(_strEncPrv, "<LEGACY_KEY_PASSWORD>", GarvaNex.common.C_EncDec.EDMODE.AES)
                End Try
            Else
                _strGrpPrvKey = ""
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds an RSAKeyValue string with Modulus and Exponent elements, the layout that .NET's RSA
    ''' ToXmlString uses for public keys. The field values are appended as they are.
    ''' </summary>
    Private Function PublicToString() As String
        Dim _strRet As StringBuilder = New StringBuilder
        _strRet.Length = 0
        _strRet.Append("<RSAKeyValue>")
        _strRet.Append("<Modulus>")
        _strRet.Append(_clsPubKey.Modulus)
        _strRet.Append("</Modulus>")
        _strRet.Append("<Exponent>")
        _strRet.Append(_clsPubKey.Exponent)
        _strRet.Append("</Exponent>")
        _strRet.Append("</RSAKeyValue>")

        Return _strRet.ToString
    End Function

    ''' <summary>
    ''' Makes the grid's selected key the active one: it sets SELECTKEYID, calls SetUsingId,
    ''' persists with SetConfigToTable and then updates the label. Without a grid selection it stops
    ''' after a prompt.
    ''' </summary>
    Private Sub btnUseKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUseKey.Click
        Try
            If _keylist.SELECTID >= 0 Then
                _config.SELECTKEYID = _keylist.SELECTID
                _config.SetUsingId()
            Else
                MessageBox.Show("リストから鍵を選択してください", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            _config.SetConfigToTable()

            Dim _msg As New F_AutoCloseMessage
            _msg.StartPosition = FormStartPosition.CenterParent
            _msg.lblMessage.Text = "選択した鍵に設定しました。"
            _msg.ShowDialog(Me)
            lblSelectedID.Text = _config.SELECTKEYID.ToString
        Catch ex As Exception
            MessageBox.Show("システムエラーです。" & ControlChars.CrLf & ex.Message, "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
