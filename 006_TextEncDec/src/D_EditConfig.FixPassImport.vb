' Imports a password from the clipboard into the fixed-password list, and lets the user undo edits
' in the list's grid. After the user confirms a key choice, the clipboard text is stripped of
' whitespace, split into Base64 blocks and RSA-decrypted with the personal key or the chosen group
' key. If that fails and auto key selection is on, every listed group key is tried instead. The
' plaintext is split into two parts and stored, then the grid is rebound to a freshly built list
' table.
Imports GarvaNex.common


Partial Public Class D_EditConfig
    Inherits System.Windows.Forms.Form

    Private Sub btnInportFixPass_Click(sender As Object, e As EventArgs) Handles btnInportFixPass.Click
        Try
            '鍵選択用ダイアログを表示
            Dim dgsk As New D_GroupKeySelect(False)

            dgsk.StartPosition = FormStartPosition.CenterParent
            dgsk.ShowDialog(Me)

            '操作権限なしなら終了
            If dgsk.DialogResult <> Windows.Forms.DialogResult.OK Then
                ' Cancelling the key dialog leaves both the clipboard and the list untouched.
                Exit Sub
            End If

            Dim tmpStr As String
            ' Whitespace is removed before splitting, so a wrapped copy such as "AB CD" followed
            ' by CR LF and "EF" becomes "ABCDEF".
            tmpStr = Clipboard.GetText.Trim()
            ''改行、スペースを除去する()
            tmpStr = tmpStr.Replace(vbCrLf, "")
            tmpStr = tmpStr.Replace(" ", "")
            tmpStr = tmpStr.Replace(vbTab, "")
            ' U+3000 is the full-width ideographic space.
            tmpStr = tmpStr.Replace(ChrW(&H3000), "")

            If tmpStr.Length > 0 Then
                Dim BK() As Byte
                Dim arr As ArrayList
                ' The key size here is replaced when FromXmlString loads a full key below.
                Dim RSA As New System.Security.Cryptography.RSACryptoServiceProvider(_config.CRYPTKEYLENGTH)
                If dgsk.cbxIsUsePersonalKey.Checked Then
                    '個人キー使用の場合

                    RSA.FromXmlString(_config.STR_PER_PRVKEY)

                Else
                    ' The group's stored private key, decrypted with or without the licence key.
                    RSA.FromXmlString(_grpMan.EasyDecrypt(CStr(dgsk.ecmbGroupKey.SelectedValue)))
                End If
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Text without the separator yields a single element.
                Dim t() As String = Split(tmpStr, "_THIS_IS_SEPARATE_")
                ' A single element may be one AES-wrapped string holding the separated blocks. If
                ' AES decryption throws, t keeps the original text as one block.
                If t.Count = 1 Then
                    Try
                        Dim sb As New Text.StringBuilder()
                        sb.Length = 0

                        sb.Append(C_EncDec.DecryptString(tmpStr, DEF_PASS_RSA, C_EncDec.EDMODE.AES))
                        t = Split(sb.ToString, "_THIS_IS_SEPARATE_")

                    Catch ex As Exception

                    End Try
                End If


                arr = New ArrayList()

                Dim s As String
                Try
                    For Each s In t
                        ' Empty elements, such as the one after a trailing separator, are skipped.
                        If s <> "" Then
                            BK = Convert.FromBase64String(s)
                            ' OAEP padding is used. A block made for another key throws here, and
                            ' control moves to the Catch below.
                            Dim r() As Byte = RSA.Decrypt(BK, True)
                            arr.Add(r)
                        End If
                    Next
                Catch decEx As Exception
                    ' Each group key is tried on each block, and decrypt failures are ignored. The
                    ' message below appears when a block fits no key.
                    If _config.IS_AUTOKEYSELECT = True Then
                        Dim dec() As Byte = Nothing
                        Dim gm As New C_GrpKeyManager
                        gm.LICENSEKEY = _config.LICENSEKEY
                        ' Chunks already decrypted with the chosen key are discarded, so every
                        ' block is redone with the key list.
                        arr.Clear()
                        For Each s In t
                            If s <> "" Then
                                BK = Convert.FromBase64String(s)
                                dec = Nothing

                                '各グループキーを起動呼び出ししてないと、キーファイルにないため、TAbleを使います。
                                For Each gdRow As DataRow In gm.GRRPKEYLIST.Tables(0).Rows
                                    '一旦、鍵IDを取得して、すべてのPvtキーを特定する（なにもやっていないようで、そういうことではない
                                    gm.GetGrpKeyId(CStr(gdRow.Item(2)))
                                    ' The row's third column is passed to GetGrpKeyId before
                                    ' GrpPrivateKey is read into RSA.
                                    RSA.FromXmlString(gm.GrpPrivateKey)
                                    Try
                                        dec = RSA.Decrypt(BK, True)
                                    Catch
                                    End Try
                                Next
                                ' Stops at the first block that no key could decrypt, which leads
                                ' to the failure message below.
                                If dec Is Nothing Then Exit For
                                arr.Add(dec)
                            End If
                        Next
                        If dec Is Nothing Then
                            ''デコードできなかった場合
                            MessageBox.Show("復号化に失敗しました(不明鍵)", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                    Else
                        ' Without auto selection, the error goes to the outer handler, which shows
                        ' its message.
                        Throw decEx
                    End If


                End Try

                '配列結果を返す
                Dim clData() As Byte
                Dim clStr As String
                ' The chunks stay in block order, so the joined bytes decode as one UTF-8 string.
                clData = C_StringUtility.JoinByte(arr)
                arr = Nothing
                clStr = ""
                clStr = System.Text.Encoding.UTF8.GetString(clData)

                ''固定パスワードListに書込
                Dim msg As New F_AutoCloseMessage()
                Dim FixKey As New C_FixPassList()
                ' The text before "_THIS_IS_PSEPARATE_" and the text after it are passed as two
                ' arguments, so "abc_THIS_IS_PSEPARATE_xyz" gives "abc" and "xyz". If the
                ' separator is missing, index 1 throws and the outer handler reports it. A False
                ' result means the password was not added.
                If Not FixKey.AddFixPassword(Split(clStr, "_THIS_IS_PSEPARATE_")(0), Split(clStr, "_THIS_IS_PSEPARATE_")(1)) Then
                    ''読込失敗の場合
                    msg.StartPosition = FormStartPosition.CenterParent
                    msg.lblMessage.Text = "登録済パスワードにつき" & vbCrLf & "取り込みませんでした。"
                    msg.ShowDialog(Me)

                    ' The Finally block still restores the cursor on this early exit.
                    Exit Sub
                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default
                '終了メッセージ
                msg.StartPosition = FormStartPosition.CenterParent
                msg.lblMessage.Text = "パスワード取込完了。"
                msg.ShowDialog(Me)

                ' A new list object is built so the grid shows the table including the added
                ' entry.
                Dim clFixList As New C_FixPassList()
                '登録キー情報リスト更新
                Me.dgvFixKeyList.DataSource = clFixList.TABLE

            Else
                ' This is reached when the clipboard held nothing but whitespace.
                MessageBox.Show("クリップボードが空です。" & vbCrLf _
                                & "パスワードを暗号化したテキストをコピーしてください。", _
                                "処理確認", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show("取込に失敗しました。(鍵種？)" & vbCrLf _
                            & ex.Message, _
                            "システムエラー", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        Finally
            ' The cursor is reset here on every exit path, including message-box exits and errors.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Sub dgvFixKeyList_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvFixKeyList.KeyDown
        Dim dt As DataTable

        Try
            ' With no current row, CurrentRow is Nothing, and the empty Catch swallows the
            ' resulting exception. The DataSource must be the DataTable bound by the import.
            If dgvFixKeyList.CurrentRow.Index >= 0 And dgvFixKeyList.CurrentRow.Index <= dgvFixKeyList.Rows.Count - 1 Then
                Select Case e.KeyCode
                    Case Keys.Escape
                        '編集破棄
                        dt = dgvFixKeyList.DataSource
                        ' Only the selected row is reverted, back to its last accepted values. The grid
                        ' shows the table's default view, so a sorted grid row is found through it.
                        dt.DefaultView(dgvFixKeyList.CurrentRow.Index).Row.RejectChanges()
                End Select
            End If
        Catch ex As Exception

        End Try

    End Sub


End Class
