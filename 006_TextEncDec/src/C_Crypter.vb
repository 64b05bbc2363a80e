Imports System.IO
Imports System.Text
Imports GarvaNex.common

Public Class C_Crypter
#Region "定数"
    ''' <summary>
    ''' Selects the branch Decrypt takes. PUBLICKEY splits the file and decrypts its pieces with RSA
    ''' keys. COMMONKEY decrypts the whole file with a password.
    ''' </summary>
    Public Enum CRYPTTYPEID
        PUBLICKEY = 0
        COMMONKEY = 1
    End Enum

    ''' <summary>
    ''' Lets the caller override the symmetric algorithm used by Decrypt; NONE falls back to the
    ''' configured default in C_config.ED_METHOD.
    ''' </summary>
    Public Enum ED_METHODTYPE
        NONE = 0
        AES = 1
        TRPLDES = 2
        DES = 3
    End Enum

    ''' <summary>
    ''' OUTPUT writes the plaintext to a user destination and may unzip it; INNER writes it as a
    ''' hidden file in the configured temp folder.
    ''' </summary>
    Public Enum VIEW_MODE
        OUTPUT = 0
        INNER = 1
    End Enum
#End Region

#Region "変数"
    ''' <summary>
    ''' Decrypt reads these settings from this instance: output location, archiver, auto key
    ''' selection, source deletion and temp path.
    ''' </summary>
    Dim _config As New C_config
    ''' <summary>
    ''' Decrypt reads WindowState and Visible from this form without a Nothing check, so it must be
    ''' assigned before Decrypt is called.
    ''' </summary>
    Dim _owner As Form
    ''' <summary>
    ''' Used only when the output type is neither FIX nor SAME; in that case it must be assigned
    ''' through DLG_FILESAVE first.
    ''' </summary>
    Dim dlgFileSave As SaveFileDialog
    ''' <summary>
    ''' If never set, this keeps the default value PUBLICKEY (0).
    ''' </summary>
    Private _CryptType As CRYPTTYPEID
    ''' <summary>
    ''' When a collection is supplied, Decrypt appends each written file path, or the top-level
    ''' entries of an extracted zip, to it; when Nothing, no paths are collected.
    ''' </summary>
    Private _FileDropList As Specialized.StringCollection = Nothing
#End Region

#Region "プロパティー"
    Public Property OWNER() As Form
        Get
            Return _owner
        End Get
        Set(ByVal value As Form)
            _owner = value
        End Set
    End Property

    Public WriteOnly Property DLG_FILESAVE() As SaveFileDialog
        Set(ByVal value As SaveFileDialog)
            dlgFileSave = value
        End Set
    End Property

    Public WriteOnly Property CRYPT_TYPE() As CRYPTTYPEID
        Set(ByVal value As CRYPTTYPEID)
            _CryptType = value
        End Set
    End Property

    ''' <summary>
    ''' ドロップ処理用ステーリングコレクション
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property FileDropList() As Specialized.StringCollection
        Get
            Return _FileDropList
        End Get
        Set(ByVal value As Specialized.StringCollection)
            _FileDropList = value
        End Set
    End Property
#End Region

#Region "public 関数・method"
    ''' <summary>
    ''' Decrypts each given file in order, writes the result according to mode, and returns True
    ''' once the loop finishes. It returns False as soon as the user stops, no key or password
    ''' works, unzipping fails or an exception escapes, and files handled before that keep their
    ''' output. rsa is used for PUBLICKEY; isEveryTimePassword is passed to the password prompt for
    ''' COMMONKEY.
    ''' </summary>
    Public Function Decrypt(ByVal fileName As String(), _
                            ByVal rsa As System.Security.Cryptography.RSACryptoServiceProvider, _
                            Optional ByVal isEveryTimePassword As Boolean = False, _
                            Optional ByVal mode As VIEW_MODE = VIEW_MODE.OUTPUT, Optional ByVal edmethod As ED_METHODTYPE = ED_METHODTYPE.NONE) As Boolean
        Try
            ' Start time for the elapsed seconds shown in the completion notice.
            Dim stDate As Date = Now
            ' Counts only files actually written; skipped files and cancelled save dialogs are not
            ' counted.
            Dim lngCount As Integer = 0
            ' The archive settings, including the stored password list and default password, are
            ' built once and reused for every zip extracted in this call.
            Dim arcInfo As New GarvaNex.Common.C_ZipUtil.ArciveInfo


            Dim decMethod As C_config.FILEEDMODE
            Dim objArcList As New C_ArcList
            Dim arcPassList As New C_ArcPassList
            arcInfo.password = arcPassList.GetPasswords()

            arcInfo.path = _config.SELECTARCNAME

            arcInfo.apiName = objArcList.GetAPIName(_config.SELECTARCNAME)
            arcInfo.defPassword = _config.ARCPASSWORD


            For Each strFile As String In fileName
                ' The extension test is case-sensitive, so a file ending in .ENC is treated as not
                ' encrypted.
                If Path.GetExtension(strFile) <> ".enc" Then
                    Dim ErrMessage As String = "復号対象ファイルではありません。" & vbCrLf & strFile & vbCrLf & "処理を続けますか？(このファイルをスキップ)"
                    ' Yes skips this file and continues; No shows an auto-closing notice and
                    ' aborts the whole run.
                    If MessageBox.Show(ErrMessage, "処理確認", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Warning, _
                                       MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Dim frm As New F_AutoCloseMessage
                        frm.StartPosition = FormStartPosition.CenterParent
                        frm.lblMessage.Text = "復号処理中止。"
                        frm.ShowDialog(_owner)
                        Return False
                    Else
                        Continue For
                    End If
                End If
                ' The last element is the bare file name, used as the split hint and as the
                ' progress dialog's object name.
                Dim strEnc() As String = strFile.Split("\")

                Dim SR As Byte() = File.ReadAllBytes(strFile)
                Dim decSR As Byte() = Nothing
                Select Case _CryptType
                    Case CRYPTTYPEID.PUBLICKEY
                        ' Upper bound on one RSA block for OAEP with SHA1 at this key size; the
                        ' splitter uses it when cutting the data.
                        Dim maxBlockLength As Integer = C_CryptUtility.GetRGBLengthOAEPPadding(rsa.KeySize, C_CryptUtility.PADDING_TYPE.SHA1)
                        ' Splits the file bytes on the UTF-8 separator marker; Nothing means the
                        ' data is not in a recognised layout.
                        Dim CutData As List(Of Byte()) = C_StringUtility.CutByteByPatern(SR, Encoding.UTF8.GetBytes("_THIS_IS_SEPARATE_"), strEnc.Last, maxBlockLength)
                        If CutData Is Nothing Then ''分割置き換え文字等なし
                            MessageBox.Show("復号処理を中止しました" & vbCrLf & _
                                             "(未対応フォーマット)", _
                                             "処理確認", _
                                             MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                        ' A single piece means no separator was found in the raw bytes. The file
                        ' is first decrypted with AES under a built-in key and the result is split
                        ' again. If that AES step throws, the exception is ignored and the single
                        ' piece goes on to RSA decryption.
                        If CutData.Count = 1 Then ''下バイト固定暗号解凍中
                            Try
                                Dim tmpDec As Byte()
                                tmpDec = C_EncDec.DecryptBinary(SR, M_common.DEF_PASS_RSA, C_EncDec.EDMODE.AES)
                                CutData = C_StringUtility.CutByteByPatern(tmpDec, Encoding.UTF8.GetBytes("_THIS_IS_SEPARATE_"), strEnc.Last, maxBlockLength)
                                If CutData Is Nothing Then ''分割置き換え文字等なし
                                    MessageBox.Show("復号処理を中止しました" & vbCrLf & _
                                                    "(フォーマット異常)", _
                                                    "処理確認", _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Return False
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                        ' The dialog decrypts SRCLIST with EncodeProvider and leaves the plaintext
                        ' pieces in CUTLIST; CUTLIST is reset to Nothing so that a non-Nothing
                        ' value afterwards marks success.
                        Dim frmDecoding As New D_BackgroundDecoding
                        frmDecoding.ObjectName = strEnc.Last
                        frmDecoding.CUTLIST = Nothing
                        frmDecoding.SRCLIST = CutData
                        frmDecoding.EncodeProvider = rsa
                        frmDecoding.ShowInTaskbar = False
                        frmDecoding.Owner = _owner

                        ' The dialog is centered on the owner only when the owner is in normal
                        ' state; a minimized or maximized owner gives a screen-centered dialog.
                        If _owner.WindowState = FormWindowState.Normal Then
                            frmDecoding.StartPosition = FormStartPosition.CenterParent
                        Else
                            frmDecoding.StartPosition = FormStartPosition.CenterScreen
                        End If
                        frmDecoding.ShowDialog(_owner)

                        Dim isSuccess As Boolean
                        ' Both conditions are required: an OK result with CUTLIST still Nothing
                        ' counts as failure.
                        If frmDecoding.DialogResult = Windows.Forms.DialogResult.OK And frmDecoding.CUTLIST IsNot Nothing Then ''成功
                            isSuccess = True
                        Else
                            isSuccess = False
                            ' With auto key selection on, each group key row is tried in table
                            ' order. Column 2 selects the key, its private key is loaded into
                            ' grpRsa, and a fresh dialog is shown. The first success ends the
                            ' loop, and a Cancel in any attempt aborts the whole run.
                            If _config.IS_AUTOKEYSELECT Then
                                Dim grpKeyMgr As New C_GrpKeyManager
                                grpKeyMgr.LICENSEKEY = _config.LICENSEKEY ''addition.
                                ''グループ鍵は別のプロバイダで試し、呼び出し元の鍵を次のファイルに残す
                                Dim grpRsa As New System.Security.Cryptography.RSACryptoServiceProvider()

                                For Each dtRow As DataRow In grpKeyMgr.GRRPKEYLIST.Tables(0).Rows
                                    grpKeyMgr.GetGrpKeyId(dtRow(2))
                                    grpRsa.FromXmlString(grpKeyMgr.GrpPrivateKey)

                                    ' A new dialog for each attempt gives every key a clean
                                    ' CUTLIST and DialogResult.
                                    frmDecoding.Dispose()
                                    frmDecoding = New D_BackgroundDecoding
                                    frmDecoding.ObjectName = strEnc.Last
                                    frmDecoding.CUTLIST = Nothing
                                    frmDecoding.SRCLIST = CutData
                                    frmDecoding.EncodeProvider = grpRsa
                                    frmDecoding.ShowInTaskbar = False
                                    frmDecoding.Owner = _owner

                                    If _owner.WindowState = FormWindowState.Normal Then
                                        frmDecoding.StartPosition = FormStartPosition.CenterParent
                                    Else
                                        frmDecoding.StartPosition = FormStartPosition.CenterScreen
                                    End If
                                    frmDecoding.ShowDialog(_owner)
                                    If frmDecoding.DialogResult = Windows.Forms.DialogResult.OK And frmDecoding.CUTLIST IsNot Nothing Then ''成功
                                        isSuccess = True
                                        Exit For
                                    Else
                                        If frmDecoding.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                            MessageBox.Show("復号処理を中止しました" & vbCrLf & _
                                                            "(キャンセル)", _
                                                            "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            frmDecoding.Dispose()
                                            Return False ''終了
                                        End If

                                    End If
                                Next
                                ' Checks the last dialog shown; if the group table has no rows,
                                ' this is still the original failed dialog, so the run aborts
                                ' here.
                                If frmDecoding.DialogResult <> DialogResult.OK Then
                                    MessageBox.Show("復号処理を中止しました" & vbCrLf & _
                                                        "(データ異常AKS)", _
                                                        "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    frmDecoding.Dispose()
                                    Return False
                                End If
                            Else
                                MessageBox.Show("復号処理を中止しました" & vbCrLf & _
                                                        "(データ異常２)", _
                                                        "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                frmDecoding.Dispose()
                                Return False
                            End If
                        End If

                        ' The false branch is reached when the last dialog returned OK but left
                        ' CUTLIST as Nothing.
                        If isSuccess Then
                            ' Rejoins the decrypted pieces into one byte array in list order.
                            decSR = C_StringUtility.JoinByte(frmDecoding.CUTLIST)
                        Else
                            MessageBox.Show("該当鍵がありません", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                    Case CRYPTTYPEID.COMMONKEY
                        Dim Password As String = ""
                        '暗号化で使用する文字列を取得するクラスの宣言
                        Dim o_clsSecurity As New C_Security()
                        ' The prompt returns Nothing when the user cancels. When the owner is
                        ' Nothing, an empty string comes back without a prompt and is used as the
                        ' password.
                        Password = o_clsSecurity.GetPasswordKey(isEveryTimePassword, strFile, _owner)    ''共通鍵暗号複号キー取得
                        If Password Is Nothing Then
                            MessageBox.Show("処理をキャンセルします。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                        ' For example, TRPLDES decrypts with Triple DES whatever the configured
                        ' method, while NONE uses C_config.ED_METHOD.
                        Select Case edmethod
                            Case ED_METHODTYPE.NONE
                                decMethod = _config.ED_METHOD
                            Case ED_METHODTYPE.AES
                                decMethod = C_config.FILEEDMODE.AES
                            Case ED_METHODTYPE.TRPLDES
                                decMethod = C_config.FILEEDMODE.TRPLDES
                            Case ED_METHODTYPE.DES
                                decMethod = C_config.FILEEDMODE.DES
                        End Select

                        ' A failed decryption with the entered password surfaces as an exception,
                        ' which sends control to the stored-password fallback below.
                        Try
                            Select Case decMethod
                                Case C_config.FILEEDMODE.DES
                                    decSR = C_EncDec.DecryptBinary(SR, Password, C_EncDec.EDMODE.DES)
                                Case C_config.FILEEDMODE.TRPLDES
                                    decSR = C_EncDec.DecryptBinary(SR, Password, C_EncDec.EDMODE.TRPLDES)
                                Case C_config.FILEEDMODE.AES
                                    decSR = C_EncDec.DecryptBinary(SR, Password, C_EncDec.EDMODE.AES)
                                Case Else
                                    MessageBox.Show("不明な暗号化方式です。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                            End Select

                            Dim fl As New C_FixPassList

                            ' After a successful decrypt, the password is pooled under the tag
                            ' "FD:" plus the file name, an underscore and the configured method's
                            ' name; for example, "a.txt.enc" with method AES gives
                            ' "FD:a.txt.enc_AES".
                            fl.AddFixPassword(Password, "FD:" & Path.GetFileName(strFile) & "_" & _config.ED_METHOD.ToString)

                        Catch ex As Exception
                            '復号失敗した場合に固定パスをプールから取り出す
                            Dim frm As New F_AutoCloseMessage
                            frm.StartPosition = FormStartPosition.CenterScreen
                            frm.TopMost = True
                            frm.lblMessage.Text = "復号化失敗。" & vbNewLine & "APSで復号します。"
                            frm.ShowDialog()

                            Dim fl As New C_FixPassList
                            Dim isSuccess As Boolean = False
                            ' Tries every pooled password in table order, skipping the one that
                            ' just failed. A throw on one row moves to the next, and the first row
                            ' that decrypts without throwing wins.
                            For Each RW As DataRow In fl.TABLE.Rows
                                Try
                                    If CStr(RW("FP_FIXPASSWORD")) = Password Then Continue For
                                    Select Case decMethod
                                        Case C_config.FILEEDMODE.DES
                                            decSR = C_EncDec.DecryptBinary(SR, RW("FP_FIXPASSWORD"), C_EncDec.EDMODE.DES)
                                        Case C_config.FILEEDMODE.TRPLDES
                                            decSR = C_EncDec.DecryptBinary(SR, RW("FP_FIXPASSWORD"), C_EncDec.EDMODE.TRPLDES)
                                        Case C_config.FILEEDMODE.AES
                                            decSR = C_EncDec.DecryptBinary(SR, RW("FP_FIXPASSWORD"), C_EncDec.EDMODE.AES)
                                        Case Else
                                            MessageBox.Show("不明な暗号化方式です。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Return False
                                    End Select
                                    isSuccess = True
                                    Exit For

                                Catch exx As Exception
                                End Try
                            Next

                            If Not isSuccess Then ''パスリストにも在りませんでした
                                MessageBox.Show("復号できません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                Return False
                            End If
                        End Try
                End Select

                Dim dstFile As String = ""
                ' Splits on both the backslash and the platform separator; the last element is the
                ' file name.
                Dim EncFileName() As String = strFile.Split("\"c, Path.DirectorySeparatorChar)
                If mode = VIEW_MODE.OUTPUT Then
                    ' FIX writes into the configured export folder, or into a FILES folder under
                    ' the program folder when none is set. SAME writes next to the source. Any
                    ' other type asks through the save dialog.
                    If _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.FIX Then
                        If _config.DECFILEEXPORTPATH <> "" Then
                            ' Removing the last four characters drops the ".enc" suffix; for
                            ' example, "report.pdf.enc" becomes "report.pdf".
                            dstFile = Path.Combine(_config.DECFILEEXPORTPATH, EncFileName(EncFileName.Length - 1).Substring(0, EncFileName(EncFileName.Length - 1).Length - 4))
                        Else
                            dstFile = Path.Combine(Path.Combine(Application.StartupPath, "FILES"), EncFileName(EncFileName.Length - 1).Substring(0, EncFileName(EncFileName.Length - 1).Length - 4))
                        End If
                    ElseIf _config.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.SAME Then
                        dstFile = strFile.Substring(0, strFile.Length - 4)
                    Else
                        dlgFileSave.Title = "復号化ファイルの出力先選択"
                        dlgFileSave.DefaultExt = ""
                        dlgFileSave.OverwritePrompt = True
                        dlgFileSave.FileName = EncFileName(EncFileName.Length - 1).Substring(0, EncFileName(EncFileName.Length - 1).Length - 4)

                        If dlgFileSave.ShowDialog(_owner) = Windows.Forms.DialogResult.OK Then
                            dstFile = dlgFileSave.FileName
                        Else
                            ' Cancelling the save dialog skips only this file; the loop goes on
                            ' and lngCount is not increased.
                            MessageBox.Show("このファイルの復号化を中止します。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            decSR = Nothing
                            Continue For
                        End If
                    End If
                    ' An existing file at dstFile is overwritten.
                    File.WriteAllBytes(dstFile, decSR)

                    ''解凍対象ならば解凍
                    If _config.IS_DECOMPRESS AndAlso Path.GetExtension(dstFile) = ".zip" Then
                        ' With an archiver selected, extraction uses the shared archive settings.
                        ' A non-empty password returned in notreadyPasswd is added to the archive
                        ' password list, tagged "AU:" plus the zip's name.
                        If _config.SELECTARCNAME <> "" Then
                            Dim notreadyPasswd As String = ""
                            If Not GarvaNex.Common.C_ZipUtil.UnZip(dstFile, Path.GetDirectoryName(dstFile), arcInfo, "", notreadyPasswd) Then
                                MessageBox.Show("復号処理を中止しました。" & vbCrLf & _
                                                "(解凍中止)", _
                                                "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                Return False
                            End If
                            If notreadyPasswd <> "" Then
                                arcPassList.AddFixPassword(notreadyPasswd, "AU:" & Path.GetFileName(dstFile))
                            End If

                        Else
                            ' Without a selected archiver, the zip is extracted with an empty
                            ' password.
                            If Not GarvaNex.Common.C_ZipUtil.UnZip(dstFile, Path.GetDirectoryName(dstFile), "") Then
                                MessageBox.Show("復号処理を中止しました。" & vbCrLf & _
                                                "(解凍中止)", _
                                                "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                Return False
                            End If
                        End If
                        ''解凍したルートへのパスをドロップリストに入れる。
                        If _FileDropList IsNot Nothing Then
                            ' Only the first segment of each entry path is recorded, so
                            ' "dir/a.txt" and "dir/b.txt" add the extraction folder's "dir" once;
                            ' the Contains check stops duplicates.
                            Dim lst As ArrayList = GarvaNex.Common.C_ZipUtil.ReadZipList(dstFile)
                            For Each packedFile As GarvaNex.Common.C_FileAtributeInZipFile In lst
                                Dim arcPath As String = packedFile.FileName.Split("/")(0)
                                If _FileDropList.Contains(Path.Combine(Path.GetDirectoryName(dstFile), arcPath)) Then Continue For
                                _FileDropList.Add(Path.Combine(Path.GetDirectoryName(dstFile), arcPath))
                            Next
                        End If
                        ' The zip itself is removed after extraction, so only its contents remain.
                        File.Delete(dstFile)
                    Else
                        If _FileDropList IsNot Nothing Then
                            _FileDropList.Add(dstFile)
                        End If
                    End If

                    ' Runs only after this file was written (and extracted), so a source whose
                    ' output failed earlier in the loop is kept.
                    If _config.IS_DELETESOURCEFILE Then File.Delete(strFile)
                Else
                    ' INNER mode ignores the output settings and source deletion; the file goes to
                    ' the temp folder under its name without ".enc".
                    dstFile = Path.Combine(_config.TEMPDIRPATH, EncFileName(EncFileName.Length - 1).Substring(0, EncFileName(EncFileName.Length - 1).Length - 4))
                    ' Written each time, so that an .enc of the same name from another folder
                    ' replaces the earlier copy, which is hidden and so is unhidden first.
                    If File.Exists(dstFile) Then File.SetAttributes(dstFile, FileAttributes.Normal)
                    File.WriteAllBytes(dstFile, decSR)
                    Dim tmp As New FileInfo(dstFile)
                    ' Assigning Hidden replaces all other attributes of the file.
                    tmp.Attributes = FileAttributes.Hidden
                End If
                lngCount += 1
            Next
            ' The notice appears only when at least one file was written; the seconds are
            ' formatted like "1,234.50".
            If lngCount > 0 Then
                Dim stTime As String = Now.Subtract(stDate).TotalSeconds.ToString("#,##0.00")
                Dim frm As New F_AutoCloseMessage
                frm.lblMessage.Text = "復号化処理完了(" & stTime & "秒)"
                ' When the owner is not visible, the notice is shown unowned and centered on the
                ' screen.
                If _owner.Visible Then
                    frm.StartPosition = FormStartPosition.CenterParent
                    frm.ShowDialog(_owner)
                Else
                    frm.StartPosition = FormStartPosition.CenterScreen
                    frm.ShowDialog()
                End If
            End If
            Return True
        Catch ex As Exception
            ' Any unexpected exception ends the whole run with this message, and remaining files
            ' are not processed.
            MessageBox.Show("復号できません。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
#End Region
End Class


Public Class C_PrivateXml
    ''' <summary>
    ''' Field names mirror the elements of the RSA key XML produced by ToXmlString for a private
    ''' key, and the nested class carries that XML's RSAKeyValue root name.
    ''' </summary>
    <Serializable()> Public Class RSAKeyValue
        Public Modulus As String
        Public Exponent As String
        Public P As String
        Public Q As String
        Public DP As String
        Public DQ As String
        Public InverseQ As String
        Public D As String
    End Class
End Class

''' <summary>QCryptで使用する公開鍵をシリアライズ/デシリアライズするためのクラス</summary>
Public Class C_PublicXml
    ''' <summary>
    ''' The public-key counterpart holds only Modulus and Exponent, the two elements of a public RSA
    ''' key's XML.
    ''' </summary>
    Public Class RSAKeyValue
        Public Modulus As String
        Public Exponent As String
    End Class
End Class
