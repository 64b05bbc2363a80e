' A Windows Forms viewer that browses drives in a tree and lists the .enc and .zip files of a
' folder, decrypts a chosen .enc file into the temp folder, and shows the entries of the resulting
' or chosen zip. Setting txtSelectFile.Text is the single trigger: its TextChanged handler
' decrypts or copies the file into TEMPDIRPATH and fills lvFilesInZip, and folder clicks,
' double-clicks and history restores all work by setting that text. Each listing is stored in
' _NodeCash and offered as a history entry in ecmbListCash, which the prev/next buttons also walk.
' Entries are extracted into the temp folder on demand and opened by file association or by a
' program chosen from the list's context menu. _DECIndicate picks the key, and _IsComboSelecting
' stops a restored listing from being processed again.
Imports System.IO
Imports GarvaNex.Common
Imports GarvaNex.Common.TcUserControl
Imports System.Security.Cryptography
Imports System.Text

Public Class F_EncZipViewer

#Region "Declare"
    ''' <summary>
    ''' Chooses the key that TextChanged uses to decrypt .enc files: PUBLICKEY loads STR_SYS_PRVKEY,
    ''' PERSONALKEY loads STR_PER_PRVKEY, GROUPKEY loads STR_GRP_PRVKEY or the group manager's key,
    ''' and COMMONKEY switches to a symmetric method named by cmbCommon.
    ''' </summary>
    Enum DEC_IND
        PUBLICKEY = 0
        PERSONALKEY = 1
        GROUPKEY = 2
        COMMONKEY = 3
    End Enum

    Private _config As C_config
    ''' <summary>
    ''' Direction sign for column sorting, starting at -1 and negated on every header click. The
    ''' first click gives the comparer -1 * -1 = 1 (ascending), the second gives -1 * 1 = -1
    ''' (descending), and so on.
    ''' </summary>
    Private _srtsw As Integer
    Private _AplList As C_AplList

    ''' <summary>
    ''' Captured from btnPublic in the constructor before any button is highlighted, so it holds the
    ''' designer color that btnKeys_Click restores on unselected buttons.
    ''' </summary>
    Private _DefBtnColor As Color
    Private _SelectBtnColor As Color
    Private _keyList As C_keylist
    Private _grpkeyMan As C_GrpKeyManager
    ''' <summary>
    ''' Cache of earlier listings, keyed by tree node or by temp zip path. After Add, CashIndex
    ''' identifies the entry, and the history combo stores that index as its value.
    ''' </summary>
    Private _NodeCash As C_ViewerCash

    ''' <summary>
    ''' History entries for ecmbListCash, with the newest inserted at index 0. Each ItemValue is a
    ''' _NodeCash index. ClearTemp(True) empties it.
    ''' </summary>
    Private _ArrayCashComboData As ArrayList
    ''' <summary>
    ''' True only while the combo handler writes a restored path into txtSelectFile, so that
    ''' TextChanged returns at once instead of decrypting or copying the file again.
    ''' </summary>
    Private _IsComboSelecting As Boolean

    ''' <summary>
    ''' Starts as PUBLICKEY (0) unless DEC_INDICATER is set before the form loads. Afterwards
    ''' btnKeys_Click changes it.
    ''' </summary>
    Private _DECIndicate As DEC_IND

    ''' <summary>
    ''' Set this before Load, because Load applies the value through btnKeys_Click, which highlights
    ''' the button and may request the group key. A later assignment changes only the key used by
    ''' the next decryption, not the highlighted button.
    ''' </summary>
    Public WriteOnly Property DEC_INDICATER As DEC_IND
        Set(ByVal value As DEC_IND)
            _DECIndicate = value
        End Set
    End Property
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Builds the form's long-lived helpers from a fresh C_config, gives the key list and group key
    ''' manager the license key, and disables the key buttons that have nothing to work with. It
    ''' then decorates the fixed context-menu items and appends the registered programs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        _config = New C_config
        _srtsw = -1

        _AplList = New C_AplList

        _keyList = New C_keylist
        _keyList.LICENSEKEY = _config.LICENSEKEY
        _keyList.RefreshList()

        _grpkeyMan = New C_GrpKeyManager
        _grpkeyMan.LICENSEKEY = _config.LICENSEKEY

        _NodeCash = New C_ViewerCash
        _ArrayCashComboData = New ArrayList

        _DefBtnColor = btnPublic.BackColor
        ' RGB returns an OLE color value, and FromOle turns it into a Color, here a light green
        ' used to mark the active key button.
        _SelectBtnColor = ColorTranslator.FromOle(RGB(192, 255, 192))
        _IsComboSelecting = False

        '各鍵選択ボタンを初期設定
        cmbCommon.SelectedIndex = 0
        'SELECT事に選択を動かしてしまう為

        If _config.STR_PER_PRVKEY = "" Then
            ' Without a personal private key in the configuration, personal-key decryption cannot
            ' be chosen by the user.
            btnPersonal.Enabled = False
        End If

        ' The group button is disabled when the first table of the key list's dataset has no rows.
        If _keyList.LISTDATASET.Tables(0).Rows.Count = 0 Then
            btnGroup.Enabled = False
        End If

        ' buildFixedMenu must run before buildMenu. buildMenu deletes everything after the "指定アプリ"
        ' item, so the fixed items it keeps need to be decorated first.
        buildFixedMenu()
        buildMenu()


    End Sub

#End Region
#Region "Form Load"

    ''' <summary>
    ''' Deletes every file and folder under the temp folder and empties the history, so decrypted
    ''' content does not outlive the window.
    ''' </summary>
    Private Sub F_EncZipViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '一時フォルダを削除
        ClearTemp(True)
    End Sub

    Private Sub F_EncZipViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With this checked and ED_FIXEDPASSWORD non-empty, TextChanged passes False as the third
        ' argument of Decrypt. Otherwise it passes True.
        tsmOptionIsFixedPass.Checked = True

        Call InitializeListView()
        Call InitializeTreeView()
        ' Attached here instead of with a Handles clause, so the sort handler is active only after
        ' the columns are built.
        AddHandler Me.lvFilesInZip.ColumnClick, AddressOf lvFilesInZip_ColumnClick


        ' The initial mode goes through btnKeys_Click, so the highlight and the group-key request
        ' happen exactly as they would for a user click. It is called directly, because
        ' PerformClick raises no Click on buttons that are not yet visible during Load.
        Select Case _DECIndicate
            Case DEC_IND.PUBLICKEY
                btnKeys_Click(btnPublic, EventArgs.Empty)
            Case DEC_IND.PERSONALKEY
                btnKeys_Click(btnPersonal, EventArgs.Empty)
            Case DEC_IND.GROUPKEY
                btnKeys_Click(btnGroup, EventArgs.Empty)
            Case DEC_IND.COMMONKEY
                btnKeys_Click(btnCommon, EventArgs.Empty)
        End Select

        ' Replaces the first method item with a label that shows the configured ED_METHOD. That
        ' text matches none of "AES", "3DES" or "DES" in TextChanged, so choosing it falls to the
        ' branch that reads _config.ED_METHOD.
        cmbCommon.Items.RemoveAt(0)
        cmbCommon.Items.Insert(0, "環境設定値(" & _config.ED_METHOD.ToString & ")")
        cmbCommon.SelectedIndex = 0


        ' The combo shares the same ArrayList instance. After each insert, the handlers set
        ' ItemList to Nothing and then back to the list.
        ecmbListCash.ItemList = _ArrayCashComboData

    End Sub
#End Region
#Region "Area Changing Event"
#Region "txtSelectFile_TextChanged"
    ''' <summary>
    ''' Processes the path in the text box. A path that is not .zip is treated as encrypted and
    ''' decrypted into TEMPDIRPATH, while a .zip is copied there. The zip named by the path without
    ''' ".enc" is then listed and cached. A decrypted result that is not a zip is opened with its
    ''' associated program.
    ''' </summary>
    Private Sub txtSelectFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelectFile.TextChanged

        Try

            tslText.Text = txtSelectFile.Text

            '2回カウント抑制フラグ設定
            If _IsComboSelecting = False Then

            Else
                ' Clearing the flag here as well as in the combo handler means a skipped change
                ' can never leave the flag set for the next real change.
                _IsComboSelecting = False
                Exit Sub
            End If

            ' For any path that is not .enc, ClearTemp() without deletion only marks the temp
            ' files hidden. This includes the empty text that NodeMouseClick sets before listing a
            ' folder.
            If Path.GetExtension(txtSelectFile.Text.Trim) = ".enc" Then
                '復号
            Else
                Call ClearTemp()
            End If

            ' Empty text stops here, after the temp files have been hidden, so clearing the box
            ' never lists anything.
            If txtSelectFile.Text <> "" Then

                '選択ファイルが1つのため、Z-INDEX=0に決め打ち
                Dim sSelect(0) As String
                sSelect(0) = txtSelectFile.Text.Trim

                '暗号ファイルかどうかを見る
                If Path.GetExtension(sSelect(0)) <> ".zip" Then
                    '暗号ファイルの場合

                    '復号する
                    Dim dec As New C_Crypter
                    ' Created for every mode so that the RSA branches can load a key into it. The
                    ' common-key branch replaces it with Nothing, so Decrypt then receives no RSA
                    ' key.
                    Dim rsa As New RSACryptoServiceProvider
                    dec.CRYPT_TYPE = C_Crypter.CRYPTTYPEID.PUBLICKEY
                    ' Stays NONE for the three RSA modes. Only the common-key branch sets a
                    ' symmetric method.
                    Dim shellMethod As C_Crypter.ED_METHODTYPE = C_Crypter.ED_METHODTYPE.NONE

                    If _DECIndicate = DEC_IND.PUBLICKEY Then
                        ' The private keys are kept in the configuration as XML strings and loaded
                        ' with FromXmlString.
                        rsa.FromXmlString(_config.STR_SYS_PRVKEY)

                    ElseIf _DECIndicate = DEC_IND.PERSONALKEY Then
                        rsa.FromXmlString(_config.STR_PER_PRVKEY)

                    ElseIf _DECIndicate = DEC_IND.GROUPKEY Then
                        ' A configured group key wins. Otherwise the key comes from the group
                        ' manager, for which btnKeys_Click calls GetTopGrpKey when group mode is
                        ' selected without a configured key.
                        If _config.STR_GRP_PRVKEY <> "" Then
                            rsa.FromXmlString(_config.STR_GRP_PRVKEY)
                        Else
                            rsa.FromXmlString(_grpkeyMan.GrpPrivateKey)
                        End If

                    Else
                        rsa = Nothing
                        dec.CRYPT_TYPE = C_Crypter.CRYPTTYPEID.COMMONKEY

                        ' The explicit method names map directly. Any other text, such as the
                        ' configured-value label that Load puts at index 0, uses
                        ' _config.ED_METHOD, and an unrecognised configured value falls back to
                        ' AES. For example, with ED_METHOD = DES and the first item selected, the
                        ' text "環境設定値(DES)" reaches Case Else and gives DES.
                        Select Case cmbCommon.Text
                            Case "AES"
                                shellMethod = C_Crypter.ED_METHODTYPE.AES
                            Case "3DES"
                                shellMethod = C_Crypter.ED_METHODTYPE.TRPLDES
                            Case "DES"
                                shellMethod = C_Crypter.ED_METHODTYPE.DES
                            Case Else
                                Select Case _config.ED_METHOD
                                    Case C_config.FILEEDMODE.AES
                                        shellMethod = C_Crypter.ED_METHODTYPE.AES
                                    Case C_config.FILEEDMODE.DES
                                        shellMethod = C_Crypter.ED_METHODTYPE.DES
                                    Case C_config.FILEEDMODE.TRPLDES
                                        shellMethod = C_Crypter.ED_METHODTYPE.TRPLDES
                                    Case Else
                                        shellMethod = C_Crypter.ED_METHODTYPE.AES

                                End Select

                        End Select
                    End If
                    dec.OWNER = Me '呼び出し元

                    ' And evaluates both sides. The fixed password is only chosen when the option
                    ' is checked and a fixed password is actually configured.
                    If tsmOptionIsFixedPass.Checked And _config.ED_FIXEDPASSWORD <> "" Then
                        ' A False result from Decrypt ends processing, and the list keeps its
                        ' previous contents.
                        If Not dec.Decrypt(sSelect, rsa, False, C_Crypter.VIEW_MODE.INNER, shellMethod) Then
                            Exit Sub
                        End If
                    Else
                        If Not dec.Decrypt(sSelect, rsa, True, C_Crypter.VIEW_MODE.INNER, shellMethod) Then
                            Exit Sub
                        End If
                    End If

                Else
                    '暗号ファイル以外の場合、一時フォルダへコピー
                    ' Copied each time, so that a zip of the same name from another folder replaces
                    ' the earlier copy; only a zip opened from the temp folder itself is not copied.
                    Dim spath As String = Path.Combine(_config.TEMPDIRPATH, Path.GetFileName(sSelect(0)))
                    ' The full paths are compared case-insensitively. A zip reopened from the temp
                    ' folder itself, for example through history, would otherwise be copied onto
                    ' itself, which File.Copy refuses.
                    If Not String.Equals(Path.GetFullPath(sSelect(0)), Path.GetFullPath(spath), StringComparison.OrdinalIgnoreCase) Then
                        ' The earlier copy is hidden, and Copy overwrites no hidden file on Windows.
                        If File.Exists(spath) Then File.SetAttributes(spath, FileAttributes.Normal)

                        File.Copy(sSelect(0), spath, True)

                        ' Hidden matches the state ClearTemp() gives temp files when it does not
                        ' delete them.
                        File.SetAttributes(spath, FileAttributes.Hidden)
                    End If


                End If


                ' Replace removes every ".enc" in the path, not just a suffix. "a.zip.enc" becomes
                ' "a.zip" and is listed, while "doc.pdf.enc" gives ".pdf" and goes to the Else
                ' branch, which opens the decrypted file.
                If Path.GetExtension((sSelect(0).Replace(".enc", ""))) = ".zip" Then

                    ' The decrypted or copied zip is looked up in TEMPDIRPATH under the file name
                    ' with ".enc" removed. If it is not there, the empty Else does nothing.
                    Dim sZipFile As String = Path.Combine(_config.TEMPDIRPATH, Path.GetFileName(sSelect(0)).Replace(".enc", ""))

                    If File.Exists(sZipFile) Then
                        Dim zipList As ArrayList
                        ' A configured external archiver is described by ArciveInfo: the stored
                        ' passwords, the archiver path, its API name and the default password.
                        If _config.SELECTARCNAME <> "" Then

                            Dim udata As New C_ZipUtil.ArciveInfo
                            Dim lclArcList As New C_ArcList
                            Dim lclArcPassList As New C_ArcPassList
                            udata.password = lclArcPassList.GetPasswords
                            udata.path = _config.SELECTARCNAME
                            udata.apiName = lclArcList.GetAPIName(_config.SELECTARCNAME)
                            udata.defPassword = _config.ARCPASSWORD

                            Dim defpass As String = ""

                            ' defpass starts empty and is checked after the call. When it is
                            ' non-empty, that password is stored through AddFixPassword with a
                            ' label of "AU:" plus the zip's file name.
                            zipList = C_ZipUtil.ReadZipList(sZipFile, udata, defpass)

                            If defpass <> "" Then
                                lclArcPassList.AddFixPassword(defpass, "AU:" & Path.GetFileName(sZipFile))
                            End If
                        Else
                            zipList = C_ZipUtil.ReadZipList(sZipFile)
                        End If

                        ' A Nothing listing shows an error and leaves the current list and the
                        ' history unchanged.
                        If zipList Is Nothing Then
                            MessageBox.Show("処理対象のないファイルです。", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If

                        Me.lvFilesInZip.BeginUpdate()
                        Me.lvFilesInZip.Items.Clear()

                        Dim lvit As ListViewItem = Nothing
                        For Each t As Object In zipList
                            Dim fiz As C_FileAtributeInZipFile = DirectCast(t, C_FileAtributeInZipFile)
                            ' The column order is name, size text, extension without its dot, and
                            ' timestamp. ListViewItemComparer relies on the size being at index 1,
                            ' and the handlers read the name from index 0.
                            Dim strArray() As String = New String() _
                            {fiz.FileName, _
                            GetSizeWithUnit(fiz.Size), _
                            Path.GetExtension(fiz.FileName).Replace(".", ""), _
                            fiz.LastWriteDateTime.ToString("yyyy/MM/dd HH:mm:ss")}
                            lvit = New ListViewItem(strArray)
                            Me.lvFilesInZip.Items.Add(lvit)
                        Next
                        Me.lvFilesInZip.EndUpdate()
                        Me.lvFilesInZip.Refresh()

                        ' Only an OK result adds a history entry, at the top and pointing at the
                        ' new cache index. FOUND and any other result leave the history unchanged.
                        Select Case _NodeCash.Add(sZipFile, Me.lvFilesInZip.Items)
                            Case C_ViewerCash.CASHEXIST.OK

                                Dim s As ExComboBox.ListData = New ExComboBox.ListData
                                s.ItemDisplay = sZipFile

                                s.ItemValue = _NodeCash.CashIndex
                                _ArrayCashComboData.Insert(0, s)
                                ecmbListCash.ItemList = Nothing
                                ecmbListCash.ItemList = _ArrayCashComboData

                            Case C_ViewerCash.CASHEXIST.FOUND

                        End Select
                    Else


                    End If
                Else
                    ' A decrypted file that is not a zip is opened with the program associated
                    ' with its extension.
                    Process.Start(Path.Combine(_config.TEMPDIRPATH, Path.GetFileName(sSelect(0)).Replace(".enc", "")))
                End If
            End If

        Catch ex As Exception
            ' Any failure during decryption, copying or listing is reported in a message box, and
            ' the list keeps whatever state it had reached.
            MessageBox.Show("システムエラーです" & vbCrLf & ex.Message, "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
#End Region
#Region "tvDiskSystem_NodeMouseClick"
    ''' <summary>
    ''' Expands a drive or folder node into its subfolders and lists the .enc and .zip files
    ''' directly inside it, with full paths in the first column. The listing is then cached like a
    ''' zip listing.
    ''' </summary>
    Private Sub tvDiskSystem_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvDiskSystem.NodeMouseClick

        Try

            Dim nodSelect As TreeNode
            nodSelect = e.Node

            ' The drive is taken from the first character of FullPath, for example "C" from
            ' "C:\Users". For the extra export-path node, this is the first character of that
            ' configured path.
            Dim myDrive As New System.IO.DriveInfo(nodSelect.FullPath.Substring(0, 1))
            If myDrive.IsReady = False Then
                Dim sub_f As New F_AutoCloseMessage
                sub_f.lblMessage.Text = "ドライブの準備が" & vbCrLf & "できていません。"
                sub_f.StartPosition = FormStartPosition.CenterParent
                sub_f.ShowInTaskbar = False
                sub_f.ShowDialog(Me)
                Exit Sub
            End If

            ' Clearing the text first means the list that follows is a folder listing. The .enc
            ' branch of DoubleClick tests for this empty text.
            Me.txtSelectFile.Text = ""

            ' The first two characters of the startup path, for example "C:". A bare "C:" is
            ' drive-relative in .NET, so that root node is opened through the drive name "C:\"
            ' instead.
            Dim sBasedrive As String = Application.StartupPath.Substring(0, 2)

            Dim di As DirectoryInfo
            If nodSelect.FullPath = sBasedrive Then
                di = New DirectoryInfo(myDrive.Name)
            Else
                ' The root "/" joined by the tree's "\" separator gives "/\tmp", a UNC path to Mono.
                di = New DirectoryInfo(nodSelect.FullPath.Replace("/\", "/"))
            End If

            Dim dirArray() As DirectoryInfo = Nothing
            ' A folder that cannot be read, for example because access is denied, leaves the node
            ' and the list as they were.
            Try
                dirArray = di.GetDirectories
            Catch ex As Exception
                Exit Sub
            End Try

            ' The children are rebuilt on every click, so the tree follows changes on disk. Images
            ' 2 and 3 from the image list are used for the normal and selected state.
            nodSelect.Nodes.Clear()
            Dim dos As DirectoryInfo
            Me.tvDiskSystem.BeginUpdate()


            For Each dos In dirArray
                Dim nodChild As New TreeNode(dos.Name, 2, 3)
                nodSelect.Nodes.Add(nodChild)
            Next

            Me.tvDiskSystem.EndUpdate()

            ' Toggle expands or collapses, so a second click on the same node collapses it again
            ' while still refreshing the file list.
            nodSelect.Toggle()

            Dim sFiles() As String = Directory.GetFiles(Path.GetFullPath(di.FullName))

            Me.lvFilesInZip.BeginUpdate()
            Me.lvFilesInZip.Items.Clear()

            'ListViewデータ作成-----------------------------------------------
            For Each s In sFiles
                Dim fi As New System.IO.FileInfo(s)
                ' Only these two extensions are listed. Because the first column holds the full
                ' path, DoubleClick can pass it straight to txtSelectFile.
                If Path.GetExtension(s) = ".enc" Or Path.GetExtension(s) = ".zip" Then

                    Dim strArray() As String = New String() {s, _
                        GetSizeWithUnit(fi.Length), _
                        Path.GetExtension(s).Replace(".", ""), _
                        fi.LastWriteTime.ToString("yyyy/MM/dd HH:mm:ss")}
                    Dim lvit As New ListViewItem(strArray)
                    Me.lvFilesInZip.Items.Add(lvit)
                End If
            Next
            Me.lvFilesInZip.EndUpdate()
            Me.lvFilesInZip.Refresh()


            ' Keyed by the node itself. The history text is the node's FullPath, not a zip path.
            Select Case _NodeCash.Add(e.Node, Me.lvFilesInZip.Items)
                Case C_ViewerCash.CASHEXIST.OK

                    Dim s As ExComboBox.ListData = New ExComboBox.ListData
                    s.ItemDisplay = e.Node.FullPath

                    s.ItemValue = _NodeCash.CashIndex
                    _ArrayCashComboData.Insert(0, s)
                    ecmbListCash.ItemList = Nothing
                    ecmbListCash.ItemList = _ArrayCashComboData

                Case C_ViewerCash.CASHEXIST.FOUND

            End Select
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "btnPrev_Click"
    ''' <summary>
    ''' Moves the cache cursor one step back and reloads that listing. The handler is called
    ''' directly so the list is restored from the index just set.
    ''' </summary>
    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click


        Try

            ' There is nothing to step through until at least one history list has been bound.
            If ecmbListCash.ItemList Is Nothing Then Exit Sub
            _NodeCash.PrevCash()

            ecmbListCash.SelectedValue = _NodeCash.CashIndex
            ecmbListCash_ExSelectionChangeCommitted(sender, e)
        Catch ex As Exception

        End Try


    End Sub
#End Region
#Region "btnNext_Click"
    ''' <summary>
    ''' Same as btnPrev_Click, but moves the cache cursor one step forward.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click


        Try

            If ecmbListCash.ItemList Is Nothing Then Exit Sub
            _NodeCash.NextCash()

            ecmbListCash.SelectedValue = _NodeCash.CashIndex
            ecmbListCash_ExSelectionChangeCommitted(sender, e)
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "ecmbListCash_ExSelectionChangeCommitted"

    ''' <summary>
    ''' Restores a cached listing without decrypting or unzipping again. The items are copied from
    ''' their texts because a ListViewItem that already belongs to a ListView cannot be added to
    ''' another one, and a Clone made by Mono still measures its columns on the cached item.
    ''' </summary>
    Private Sub ecmbListCash_ExSelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ecmbListCash.ExSelectionChangeCommitted
        Try
            If ecmbListCash.ItemList Is Nothing Then Exit Sub
            Dim l As ListView.ListViewItemCollection
            ' The selected value is the cache index stored when the entry was added. An index with
            ' no cached list leaves everything unchanged.
            l = _NodeCash.GetIndexList(CInt(ecmbListCash.SelectedValue))
            If Not l Is Nothing Then

                ' Cleared before BeginUpdate, so the emptying is drawn at once and the refill
                ' follows in a single update.
                Me.lvFilesInZip.Items.Clear()
                Me.lvFilesInZip.BeginUpdate()

                'ListViewデータ作成-----------------------------------------------
                For Each x As ListViewItem In l
                    Me.lvFilesInZip.Items.Add(New ListViewItem(x.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(si) si.Text).ToArray()))
                Next
                Me.lvFilesInZip.EndUpdate()
                Me.lvFilesInZip.Refresh()
                ' Set before the text assignment so that the TextChanged it raises returns early
                ' instead of processing the file again, and cleared after it, because an unchanged
                ' text raises no TextChanged.
                _IsComboSelecting = True
                Me.txtSelectFile.Text = ecmbListCash.SelectedText
                _IsComboSelecting = False
            End If
        Catch ex As Exception

        End Try


    End Sub

#End Region
#Region "tvDiskSystem_AfterSelect"
    Private Sub tvDiskSystem_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDiskSystem.AfterSelect

        Try

        Catch ex As Exception

        End Try


    End Sub
#End Region
#Region "lvFilesInZip_DoubleClick"
    ''' <summary>
    ''' Acts on the first selected item. An .enc item in a folder listing (empty text box) is opened
    ''' through TextChanged. An .enc entry inside a zip is extracted to the temp folder and then
    ''' decrypted. A .zip item is passed to TextChanged. Any other entry is extracted and opened
    ''' with its associated program.
    ''' </summary>
    Private Sub lvFilesInZip_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFilesInZip.DoubleClick

        Try
            'ZIPファイルの場合それぞれコピーと解凍処理を行う
            'EXPORT先
            'コピー
            If Path.GetExtension(lvFilesInZip.SelectedItems(0).Text) = ".enc" Then
                '暗号ファイルの場合、ダブルクリックしたらとりあえずツリーを表示
                If txtSelectFile.Text = "" Then

                    ' In a folder listing the item text is already a full path, so setting it is
                    ' enough to start decryption and listing.
                    txtSelectFile.Text = lvFilesInZip.SelectedItems(0).Text
                    Exit Sub
                End If

                Dim sTempDir As String = _config.TEMPDIRPATH
                'テンポラリディレクトリにコピー------------------------------------------------()
                Dim spath As String = Path.Combine(sTempDir, Path.GetFileName(txtSelectFile.Text.Trim).Replace(".enc", ""))
                ' Entry names that would resolve outside the temp folder, for example "..\x.enc",
                ' are neither extracted nor opened.
                If Not IsPathInside(sTempDir, lvFilesInZip.SelectedItems(0).Text) Then Exit Sub
                '解凍
                If _config.SELECTARCNAME <> "" Then
                    Dim udata As New C_ZipUtil.ArciveInfo

                    Dim lclArcList As New C_ArcList
                    Dim lclArcPassList As New C_ArcPassList
                    udata.password = lclArcPassList.GetPasswords
                    udata.path = _config.SELECTARCNAME
                    udata.apiName = lclArcList.GetAPIName(_config.SELECTARCNAME)
                    udata.defPassword = _config.ARCPASSWORD

                    Dim defpass As String = ""
                    ' A False result means extraction failed, so nothing is decrypted. A password
                    ' that worked is stored only when the call reports one in defpass.
                    If C_ZipUtil.UnZip(spath, sTempDir, udata, lvFilesInZip.SelectedItems(0).Text, defpass) Then
                        If defpass <> "" Then
                            lclArcPassList.AddFixPassword(defpass, "AU:" & Path.GetFileName(spath))
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    C_ZipUtil.UnZip(spath, sTempDir, lvFilesInZip.SelectedItems(0).Text)
                End If

                ' Zip entry names use "/", so it is replaced with "\" before comparing. An
                ' unchanged text raises no TextChanged, so the handler is called directly to
                ' decrypt the freshly extracted file again.
                If txtSelectFile.Text = Path.Combine(sTempDir, lvFilesInZip.SelectedItems(0).Text).Replace("/", "\") Then
                    txtSelectFile_TextChanged(sender, e)
                Else
                    txtSelectFile.Text = Path.Combine(sTempDir, lvFilesInZip.SelectedItems(0).Text).Replace("/", "\")
                End If

                Exit Sub
            ElseIf Path.GetExtension(lvFilesInZip.SelectedItems(0).Text) = ".zip" Then

                ' A zip shown in a folder listing is opened by setting the text, which copies it
                ' to the temp folder and lists it.
                txtSelectFile.Text = lvFilesInZip.SelectedItems(0).Text
                Exit Sub
            End If

            Dim sTempDirs As String = _config.TEMPDIRPATH
            'テンポラリディレクトリにコピー------------------------------------------------()
            Dim spaths As String = Path.Combine(sTempDirs, Path.GetFileName(txtSelectFile.Text.Trim).Replace(".enc", ""))
            ' The same containment check as the .enc branch, applied to ordinary entries before
            ' extraction.
            If Not IsPathInside(sTempDirs, lvFilesInZip.SelectedItems(0).Text) Then Exit Sub

            '解凍
            If _config.SELECTARCNAME <> "" Then
                Dim udata As New C_ZipUtil.ArciveInfo

                Dim lclArcList As New C_ArcList
                Dim lclArcPassList As New C_ArcPassList
                udata.password = lclArcPassList.GetPasswords
                udata.path = _config.SELECTARCNAME
                udata.apiName = lclArcList.GetAPIName(_config.SELECTARCNAME)
                udata.defPassword = _config.ARCPASSWORD

                Dim defpass As String = ""
                If C_ZipUtil.UnZip(spaths, sTempDirs, udata, lvFilesInZip.SelectedItems(0).Text, defpass) Then
                    If defpass <> "" Then
                        lclArcPassList.AddFixPassword(defpass, "AU:" & Path.GetFileName(spaths))
                    End If
                Else
                    Exit Sub
                End If
            Else
                C_ZipUtil.UnZip(spaths, sTempDirs, lvFilesInZip.SelectedItems(0).Text)
            End If

            '開く
            Process.Start(Path.Combine(sTempDirs, lvFilesInZip.SelectedItems(0).Text).Replace("/"c, Path.DirectorySeparatorChar))


        Catch ex As Exception
            ' Any failure deletes the temp folder's contents and the history before reporting the
            ' error.
            ClearTemp(True)
            MessageBox.Show("システムエラー" & vbCrLf & ex.Message, "障害発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try


    End Sub
#End Region
#Region "tsmHelpOperationGuid_Click"
    ''' <summary>
    ''' Opens the help form without blocking, placed against this window's right edge at the same
    ''' top, and owned by this form so it stays above it.
    ''' </summary>
    Private Sub tsmHelpOperationGuid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmHelpOperationGuid.Click

        Dim f As New F_EncZipViewHelp

        f.StartPosition = Windows.Forms.FormStartPosition.Manual

        f.Location = New Point(Me.Location.X + Me.Width, Me.Location.Y)
        f.ShowInTaskbar = False
        f.Show(Me)

    End Sub
#End Region
#Region "tsmFileEnd_Click"
    Private Sub tsmFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFileEnd.Click

        Me.Close()

    End Sub
#End Region
#Region "tsmOptionIsFixedPass_Click"
    Private Sub tsmOptionIsFixedPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOptionIsFixedPass.Click

    End Sub
#End Region
#Region "LVAplSend_Click"
    ''' <summary>
    ''' Opens every selected entry with the shell "open" verb. Each entry is extracted from the temp
    ''' zip first if it is not already in the temp folder. One Process object is reused, with its
    ''' StartInfo replaced for each entry.
    ''' </summary>
    Private Sub tsmLVAplSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmLVAplSend.Click

        Try
            Dim sTempDir As String = _config.TEMPDIRPATH

            Dim sZipFile As String = Path.Combine(sTempDir, Path.GetFileName(txtSelectFile.Text.Trim).Replace(".enc", ""))

            Dim psi As New Process
            Dim sSelicetFile As String
            If lvFilesInZip.SelectedItems.Count >= 1 Then
                For i = 0 To lvFilesInZip.SelectedItems.Count - 1
                    ' Entries whose names resolve outside the temp folder are skipped, and the
                    ' loop continues with the next selected item.
                    If Not IsPathInside(sTempDir, lvFilesInZip.SelectedItems(i).Text) Then Continue For
                    sSelicetFile = Path.Combine(sTempDir, lvFilesInZip.SelectedItems(i).Text).Replace("/"c, Path.DirectorySeparatorChar)
                    If Not File.Exists(sSelicetFile) Then

                        If _config.SELECTARCNAME <> "" Then
                            Dim udata As New C_ZipUtil.ArciveInfo
                            Dim lclArcList As New C_ArcList
                            Dim lclArcPassList As New C_ArcPassList
                            udata.password = lclArcPassList.GetPasswords
                            udata.path = _config.SELECTARCNAME
                            udata.apiName = lclArcList.GetAPIName(_config.SELECTARCNAME)
                            udata.defPassword = _config.ARCPASSWORD

                            Dim defpass As String = ""
                            If C_ZipUtil.UnZip(sZipFile, sTempDir, udata, lvFilesInZip.SelectedItems(i).Text, defpass) Then
                                If defpass <> "" Then
                                    lclArcPassList.AddFixPassword(defpass, "AU:" & Path.GetFileName(sZipFile))
                                End If
                            Else
                                ' A failed extraction through the external archiver ends the whole
                                ' loop, so later selected entries are not opened.
                                Exit Sub
                            End If
                        Else
                            C_ZipUtil.UnZip(sZipFile, sTempDir, lvFilesInZip.SelectedItems(i).Text)
                        End If
                    End If

                    psi.StartInfo.FileName = sSelicetFile
                    psi.StartInfo.Verb = "open"
                    psi.Start()

                Next

            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "lvFilesInZip_MouseClick"
    ''' <summary>
    ''' On a right click over a selection, fits the context menu to what is selected, then shows it
    ''' at the cursor.
    ''' </summary>
    Private Sub lvFilesInZip_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvFilesInZip.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If lvFilesInZip.SelectedItems.Count > 0 Then
                '選択しているファイルがZIPであれば表示
                If txtSelectFile.Text.Trim <> "" Then

                    Select Case _config.FILEOUTPUTTYPE
                        Case C_config.OUTPUTTYPE.FIX
                            '選択しようとしているファイルの場所を確認
                            If Path.GetDirectoryName(txtSelectFile.Text.Trim) = _config.DECFILEEXPORTPATH Then
                                tsmUnzip.Visible = False
                            Else
                                tsmUnzip.Visible = True
                            End If
                        Case Else
                            tsmUnzip.Visible = True
                    End Select


                    ' With one item selected, View is offered only for .enc and .zip items,
                    ' because those open a new listing. With several items selected, only
                    ' extraction is offered.
                    If lvFilesInZip.SelectedItems.Count = 1 Then


                        Dim sSelicteFile As String = lvFilesInZip.SelectedItems(0).Text
                        If Path.GetExtension(sSelicteFile) <> ".enc" Then
                            If Path.GetExtension(sSelicteFile) <> ".zip" Then
                                tsmView.Visible = False
                            Else
                                tsmView.Visible = True
                            End If

                        Else
                            tsmView.Visible = True
                        End If
                        tsmUnzip.Visible = True
                    Else

                        tsmUnzip.Visible = True
                        tsmView.Visible = False
                    End If
                Else
                    ' In a folder listing (empty text box) there is no zip to extract from, so
                    ' only View is offered.
                    tsmUnzip.Visible = False
                    tsmView.Visible = True
                End If

                ' The separator is shown only when at least one of the two items above it is
                ' visible.
                If tsmUnzip.Visible = False And tsmView.Visible = False Then
                    tssListView1.Visible = False
                Else
                    tssListView1.Visible = True
                End If

                cmsListView.Show(MousePosition.X, MousePosition.Y)
            End If
        End If
    End Sub
#End Region
#Region "tvDiskSystem_MouseClick"
    ''' <summary>
    ''' The context menu opens only when a node is selected. tvDiskSystem_MouseDown selects the node
    ''' under the cursor before this runs.
    ''' </summary>
    Private Sub tvDiskSystem_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvDiskSystem.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Me.tvDiskSystem.SelectedNode Is Nothing Then
            Else

                cmsTreeView.Show(MousePosition.X, MousePosition.Y)
            End If
        End If

    End Sub
#End Region
#Region "cmsListView_Click"
    ''' <summary>
    ''' Handles a click on the list's context menu by finding the highlighted menu item, whose Tag
    ''' holds a program path. The selected entries are extracted as needed and handed to that
    ''' program. Only the first highlighted item is used.
    ''' </summary>
    Private Sub cmsListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsListView.Click

        '選択されているアイコンに関連付きしているアプリケーションを開く
        Try

            For Each tssi As Object In cmsListView.Items

                ' TypeName compares exact type names, so separators and any other item types are
                ' skipped.
                If Not TypeName(tssi) = "ToolStripMenuItem" Then
                    Continue For
                End If

                If DirectCast(tssi, System.Windows.Forms.ToolStripMenuItem).Selected Then
                    Dim sApp As String = CType(DirectCast(tssi, System.Windows.Forms.ToolStripMenuItem).Tag, String)
                    Try
                        'テンプディレクトリパスを取得
                        Dim sTempDir As String = _config.TEMPDIRPATH

                        Dim sZipFile As String = Path.Combine(sTempDir, Path.GetFileName(txtSelectFile.Text.Trim).Replace(".enc", ""))

                        Dim psi As New Process

                        Dim sSelicetFile As String

                        If lvFilesInZip.SelectedItems.Count >= 1 Then

                            Dim sb As New StringBuilder
                            sb.Length = 0
                            Dim sArgs As New List(Of String)

                            For i = 0 To lvFilesInZip.SelectedItems.Count - 1
                                If Not IsPathInside(sTempDir, lvFilesInZip.SelectedItems(i).Text) Then Continue For
                                sSelicetFile = Path.Combine(sTempDir, lvFilesInZip.SelectedItems(i).Text).Replace("/"c, Path.DirectorySeparatorChar)
                                ' Entries not yet in the temp folder are extracted from the
                                ' current temp zip. A failure through the external archiver ends
                                ' the whole handler.
                                If Not File.Exists(sSelicetFile) Then
                                    '選択されているものが無い場合、ZIPを解凍
                                    If _config.SELECTARCNAME <> "" Then
                                        Dim udata As New C_ZipUtil.ArciveInfo
                                        Dim lclArcList As New C_ArcList
                                        Dim lclArcPassList As New C_ArcPassList
                                        udata.password = lclArcPassList.GetPasswords
                                        udata.path = _config.SELECTARCNAME
                                        udata.apiName = lclArcList.GetAPIName(_config.SELECTARCNAME)
                                        udata.defPassword = _config.ARCPASSWORD

                                        Dim defpass As String = ""
                                        If C_ZipUtil.UnZip(sZipFile, sTempDir, udata, lvFilesInZip.SelectedItems(i).Text, defpass) Then
                                            If defpass <> "" Then
                                                lclArcPassList.AddFixPassword(defpass, "AU:" & Path.GetFileName(sZipFile))
                                            End If
                                        Else
                                            Exit Sub
                                        End If
                                    Else
                                        C_ZipUtil.UnZip(sZipFile, sTempDir, lvFilesInZip.SelectedItems(i).Text)
                                    End If
                                End If

                                'インターネットエクスプローラ用
                                If sApp.Contains("iexplore.exe") Then
                                    If sSelicetFile.Contains("html") Or sSelicetFile.Contains("htm") Then
                                        sArgs.Add(sSelicetFile)
                                    Else
                                        sArgs.Add("file://" & sSelicetFile)
                                    End If


                                Else
                                    ' Other programs receive all selected paths, each quoted as one
                                    ' argument and separated by spaces, in a single launch.
                                    sb.Append(QuoteArgument(sSelicetFile))
                                    sb.Append(" ")
                                End If

                            Next

                            ' For Internet Explorer, each collected path is started as a separate
                            ' process with that path quoted as its only argument.
                            If sApp.Contains("iexplore.exe") Then
                                ' The browser is started once for each path, with the path as
                                ' its one argument.
                                For Each s In sArgs
                                    Dim psiIE As New Process
                                    psiIE.StartInfo.FileName = sApp
                                    psiIE.StartInfo.Verb = "open"
                                    psiIE.StartInfo.Arguments = QuoteArgument(s)
                                    psiIE.Start()
                                Next

                            Else
                                ' Any other program is started once, with all quoted paths in sb
                                ' joined by spaces. The trailing space is harmless.
                                psi.StartInfo.FileName = sApp
                                psi.StartInfo.Verb = "open"
                                psi.StartInfo.Arguments = sb.ToString
                                psi.Start()

                            End If


                        End If
                    Catch ex As Exception

                    End Try
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "tsmOptionAplReg_Click"
    ''' <summary>
    ''' Shows the program-registration dialog. Only an OK result rebuilds the registered part of the
    ''' context menu.
    ''' </summary>
    Private Sub tsmOptionAplReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOptionAplReg.Click

        Try

            Dim s As New D_AplReg
            s.StartPosition = FormStartPosition.CenterParent
            s.TopMost = True
            s.ShowDialog(Me)
            If s.DialogResult = Windows.Forms.DialogResult.OK Then

                Call buildMenu()

            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "tsmExplore_Click"
    Private Sub tsmExplore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExplore.Click

        Try
            Dim node As TreeNode = Me.tvDiskSystem.SelectedNode
            Dim psi As New Process
            psi.StartInfo.FileName = "explorer.exe"
            ' The "/e," option opens the node's FullPath in Explorer. For a drive root, FullPath
            ' is just the drive name, for example "C:".
            psi.StartInfo.Arguments = "/e," & node.FullPath
            psi.Start()
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "tsmTreeViewExplorer_Click "
    ''' <summary>
    ''' Reuses tsmExplore_Click, so both menu entries open the selected node in Explorer.
    ''' </summary>
    Private Sub tsmTreeViewExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmTreeViewExplorer.Click
        tsmExplore_Click(sender, e)
    End Sub
#End Region
#Region "tvDiskSystem_MouseDown"
    'ノードをマウスクリックで選択する為のイベントハンドラ
    Private Sub tvDiskSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvDiskSystem.MouseDown

        Try

            Dim myPoint As Point

            Dim mySelectedNode As TreeNode

            ' Cursor.Position is in screen coordinates and must be converted to client coordinates
            ' before GetNodeAt can find the node under the pointer. A miss selects Nothing.
            myPoint = tvDiskSystem.PointToClient(Cursor.Position)

            mySelectedNode = tvDiskSystem.GetNodeAt(myPoint)

            tvDiskSystem.SelectedNode = mySelectedNode

        Catch ex As Exception

        End Try

    End Sub

#End Region
#Region "tsmUnzip_Click"
    ''' <summary>
    ''' Extracts the selected entries of the current temp zip into a folder chosen by
    ''' FILEOUTPUTTYPE, then offers to open that folder in Explorer.
    ''' </summary>
    Private Sub tsmUnzip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmUnzip.Click

        Try
            Dim sOutPutPath As String = ""

            ' FIX and any unknown type use DECFILEEXPORTPATH, and SAME uses the folder of the file
            ' in the text box. EVERYTIME asks with a folder dialog, and cancelling ends the
            ' handler without extracting.
            Select Case _config.FILEOUTPUTTYPE
                Case C_config.OUTPUTTYPE.FIX
                    sOutPutPath = _config.DECFILEEXPORTPATH
                Case C_config.OUTPUTTYPE.SAME
                    'そのとき店開いたフォルダ
                    sOutPutPath = Path.GetDirectoryName(txtSelectFile.Text)
                Case C_config.OUTPUTTYPE.EVERYTIME


                    fbdOutput.ShowNewFolderButton = True
                    fbdOutput.Description = "出力先のフォルダを選択してください。"
                    If fbdOutput.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                    sOutPutPath = fbdOutput.SelectedPath
                Case Else
                    sOutPutPath = _config.DECFILEEXPORTPATH
            End Select

            ' Despite its name, this holds the path of the temp zip copy, which is the source of
            ' the extraction.
            Dim sTempDir As String = Path.Combine(_config.TEMPDIRPATH, Path.GetFileName(txtSelectFile.Text.Trim).Replace(".enc", ""))


            Dim udata As New C_ZipUtil.ArciveInfo
            Dim lclArcList As New C_ArcList
            Dim lclArcPassList As New C_ArcPassList
            udata.password = lclArcPassList.GetPasswords
            udata.path = _config.SELECTARCNAME
            udata.apiName = lclArcList.GetAPIName(_config.SELECTARCNAME)
            udata.defPassword = _config.ARCPASSWORD
            If _config.SELECTARCNAME <> "" Then


                Dim sDefPassword As String = ""
                For Each s As ListViewItem In Me.lvFilesInZip.SelectedItems
                    ' An entry is extracted only when its name resolves inside the output folder.
                    ' Otherwise the loop moves on to the next entry.
                    If Not IsPathInside(sOutPutPath, s.Text) Then Continue For
                    sDefPassword = ""
                    ' sDefPassword is reset for each entry, so only a password reported for that
                    ' entry is stored. A failed entry is skipped silently.
                    If C_ZipUtil.UnZip(sTempDir, sOutPutPath, udata, s.Text, sDefPassword) Then
                        If sDefPassword <> "" Then
                            lclArcPassList.AddFixPassword(sDefPassword, "AU:" & Path.GetFileName(sTempDir))
                        End If
                    End If
                Next
            Else
                For Each s As ListViewItem In Me.lvFilesInZip.SelectedItems
                    If Not IsPathInside(sOutPutPath, s.Text) Then Continue For
                    C_ZipUtil.UnZip(sTempDir, sOutPutPath, s.Text)
                Next
            End If

            If MessageBox.Show("出力先を開きますか？", "処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim psi As New Process
                psi.StartInfo.FileName = "explorer.exe"
                psi.StartInfo.Arguments = "/e," & sOutPutPath
                psi.Start()
            End If
        Catch ex As Exception

            ' Any exception, including one from the folder dialog or Explorer, shows a single
            ' failure message.
            MessageBox.Show("取り出し失敗", "処理確認", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
#End Region
#Region "btnKeys_Click"
    ''' <summary>
    ''' Shared by the four key buttons, and called directly by Load. It identifies the button by
    ''' Name, records the mode, and marks the chosen button Flat and green while resetting the
    ''' others to Standard and their default color.
    ''' </summary>
    Private Sub btnKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommon.Click, btnGroup.Click, btnPersonal.Click, btnPublic.Click

        Dim btn As Button = CType(sender, Button)

        Select Case btn.Name
            Case btnPublic.Name
                _DECIndicate = DEC_IND.PUBLICKEY
                btnPublic.FlatStyle = Windows.Forms.FlatStyle.Flat
                btnPersonal.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnGroup.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnCommon.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnPublic.BackColor = _SelectBtnColor
                btnPersonal.BackColor = _DefBtnColor
                btnGroup.BackColor = _DefBtnColor
                btnCommon.BackColor = _DefBtnColor

            Case btnPersonal.Name
                _DECIndicate = DEC_IND.PERSONALKEY
                btnPublic.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnPersonal.FlatStyle = Windows.Forms.FlatStyle.Flat
                btnGroup.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnCommon.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnPublic.BackColor = _DefBtnColor
                btnPersonal.BackColor = _SelectBtnColor
                btnGroup.BackColor = _DefBtnColor
                btnCommon.BackColor = _DefBtnColor

            Case btnGroup.Name
                _DECIndicate = DEC_IND.GROUPKEY
                btnPublic.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnPersonal.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnGroup.FlatStyle = Windows.Forms.FlatStyle.Flat
                btnCommon.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnPublic.BackColor = _DefBtnColor
                btnPersonal.BackColor = _DefBtnColor
                btnGroup.BackColor = _SelectBtnColor
                btnCommon.BackColor = _DefBtnColor
                ' Without a configured group key, the group manager is asked for one here, before
                ' TextChanged reads GrpPrivateKey.
                If _config.STR_GRP_PRVKEY = "" Then
                    _grpkeyMan.GetTopGrpKey()
                Else

                End If

            Case btnCommon.Name
                _DECIndicate = DEC_IND.COMMONKEY
                btnPublic.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnPersonal.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnGroup.FlatStyle = Windows.Forms.FlatStyle.Standard
                btnCommon.FlatStyle = Windows.Forms.FlatStyle.Flat
                btnPublic.BackColor = _DefBtnColor
                btnPersonal.BackColor = _DefBtnColor
                btnGroup.BackColor = _DefBtnColor
                btnCommon.BackColor = _SelectBtnColor
        End Select
    End Sub
#End Region
#End Region
#Region "Area Initialize"
#Region "ListView Controller"
    ''' <summary>
    ''' A new comparer is built for the clicked column on every click. Assigning ListViewItemSorter
    ''' sorts the list right away. The direction sign then flips for the next click.
    ''' </summary>
    Private Sub lvFilesInZip_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        Dim comparer As New ListViewItemComparer(e.Column)
        comparer.SORT_SW = comparer.SORT_SW * _srtsw
        Me.lvFilesInZip.ListViewItemSorter = comparer
        _srtsw = _srtsw * -1
    End Sub

    ''' <summary>
    ''' Sorts list items by one column. Column 1 (size) is compared numerically, and every other
    ''' column as text. The SORT_SW sign sets the direction.
    ''' </summary>
    Private Class ListViewItemComparer
        Implements System.Collections.IComparer
        Private _sortswitch As Integer
        Private _column As Integer

        Public Property SORT_SW() As Integer
            Get
                Return _sortswitch
            End Get
            Set(ByVal value As Integer)
                _sortswitch = value
            End Set
        End Property

        Public Sub New(ByVal col As Integer)
            _column = col
            _sortswitch = -1
        End Sub

        ''' <summary>
        ''' For sizes, "2KB" against "900" compares 2048 with 900, so the result is 1 * SORT_SW.
        ''' Equal sizes return 0 in either direction. Other columns use String.Compare, which is
        ''' culture-sensitive, times the sign.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim itx As ListViewItem = CType(x, ListViewItem)
            Dim ity As ListViewItem = CType(y, ListViewItem)

            If _column = 1 Then
                If GetOriginalValue(itx.SubItems(_column).Text) > GetOriginalValue(ity.SubItems(_column).Text) Then
                    Return 1 * _sortswitch
                Else
                    If GetOriginalValue(itx.SubItems(_column).Text) = GetOriginalValue(ity.SubItems(_column).Text) Then
                        Return 0
                    Else
                        Return -1 * _sortswitch
                    End If
                End If

            Else
                Return String.Compare(itx.SubItems(_column).Text, ity.SubItems(_column).Text) * _sortswitch
            End If

        End Function

        ''' <summary>
        ''' Turns size texts made by GetSizeWithUnit back into numbers: "-" gives -1, "3KB" gives 3
        ''' * 1024 = 3072, and "1,024KB" gives 1024 * 1024. Plain digits are read with CLng. Because
        ''' the texts are rounded, 1536 bytes and 2048 bytes both read back as 2048.
        ''' </summary>
        Private Function GetOriginalValue(ByVal src As String) As Long

            Try
                If src.Length = 1 Then
                    If src = "-" Then
                        Return -1
                    End If
                ElseIf src.Length >= 3 Then
                    If src.Substring(src.Length - 2, 2) = "KB" Then
                        Return CLng(src.Replace("KB", "")) * 1024
                    ElseIf src.Substring(src.Length - 2, 2) = "MB" Then
                        Return CLng(src.Replace("MB", "")) * 1024 * 1024
                    ElseIf IsNumeric(src) = True Then
                        Return CLng(src)
                    Else
                        Return -1
                    End If

                ElseIf IsNumeric(src) = True Then
                    Return CLng(src)
                Else
                    Return -1
                End If
            Catch ex As Exception
                Return -1
            End Try

        End Function

    End Class
#End Region
#Region "コントロール初期化"
    ''' <summary>
    ''' Creates the four detail columns: name, size, type and last-modified. Their order must match
    ''' the arrays built by the listing handlers.
    ''' </summary>
    Private Sub InitializeListView()
        Me.lvFilesInZip.FullRowSelect = True
        Me.lvFilesInZip.GridLines = False
        Me.lvFilesInZip.Sorting = SortOrder.Ascending

        Me.lvFilesInZip.View = View.Details

        'カラムヘッダ配列
        Dim colh(3) As ColumnHeader
        colh(3) = New ColumnHeader
        colh(3).Text = "最終更新日時"
        colh(3).Width = 140
        colh(3).TextAlign = HorizontalAlignment.Center

        colh(2) = New ColumnHeader
        colh(2).Text = "種類"
        colh(2).Width = 40
        colh(2).TextAlign = HorizontalAlignment.Center


        colh(1) = New ColumnHeader
        colh(1).Text = "サイズ"
        colh(1).Width = 60

        colh(0) = New ColumnHeader
        colh(0).Text = "ファイル名"
        ' The name column takes what the other three leave, minus 20. For example, a list 500 wide
        ' gives 500 - 60 - 40 - 140 - 20 = 240.
        colh(0).Width = Me.lvFilesInZip.Width - colh(1).Width - colh(2).Width - colh(3).Width - 20
        colh(0).TextAlign = HorizontalAlignment.Center

        Me.lvFilesInZip.Columns.Clear()

        Dim col As ColumnHeader
        For Each col In colh
            ' Every header is centered first, then the name is aligned left and the size right,
            ' which overrides the earlier per-column settings.
            col.TextAlign = HorizontalAlignment.Center
        Next

        colh(0).TextAlign = HorizontalAlignment.Left
        colh(1).TextAlign = HorizontalAlignment.Right

        Me.lvFilesInZip.Columns.AddRange(colh)


    End Sub

    ''' <summary>
    ''' Rebuilds the tree with one root node per drive, plus a node for ENCFILEEXPORTPATH. Any
    ''' failure closes the form.
    ''' </summary>
    Private Sub InitializeTreeView()

        Try
            'ツリーセットアップ
            Dim nodSystem As TreeNode
            Dim myDrive As DriveInfo

            Me.tvDiskSystem.BeginUpdate()
            '選択はNothing()
            Me.tvDiskSystem.ImageList = Me.iltIcons
            Me.tvDiskSystem.SelectedNode = Nothing
            '前のノードはクリアする
            Me.tvDiskSystem.Nodes.Clear()

            '現在のドライブを取得
            For Each myDrive In DriveInfo.GetDrives()

                '書くドライブに対してノードを作成
                Select Case myDrive.DriveType.ToString
                    Case "Fixed"
                        ' The drive name without its backslash, for example "C:", is the node
                        ' text. Children are joined with the tree's default "\" separator, so
                        ' FullPath gives "C:\Users".
                        nodSystem = New TreeNode(myDrive.Name.Replace("\", ""), 0, 0)
                    Case "Network"
                        nodSystem = New TreeNode(myDrive.Name.Replace("\", ""), 6, 7)
                    Case "Removable"
                        nodSystem = New TreeNode(myDrive.Name.Replace("\", ""), 4, 5)
                    Case "CDRom"
                        nodSystem = New TreeNode(myDrive.Name.Replace("\", ""), 1, 1)
                    Case Else
                        nodSystem = New TreeNode(myDrive.Name.Replace("\", ""), 0, 0)
                End Select

                Me.tvDiskSystem.Nodes.Add(nodSystem)
            Next


            ' The node's text is the whole configured path, so its FullPath is that path and
            ' NodeMouseClick can list it directly.
            Me.tvDiskSystem.Nodes.Add(New TreeNode(_config.ENCFILEEXPORTPATH, 2, 3))


            Me.tvDiskSystem.EndUpdate()
            Me.tvDiskSystem.Refresh()
        Catch ex As Exception
            Me.Close()
        End Try


    End Sub
#End Region
#End Region
#Region "Area Function"
#Region "ClearTemp()"
    ''' <summary>
    ''' Works on the temp folder it decrypts into (TEMPDIRPATH). With isDelete True, it deletes all files
    ''' and subfolders and empties the history combo data. Otherwise it only marks the files hidden.
    ''' Any error, such as a locked file, stops the remaining work silently.
    ''' </summary>
    Private Sub ClearTemp(Optional ByVal isDelete As Boolean = False)

        Try
            Dim sa() As String
            Dim sd() As String
            ' The file list is gathered recursively before deleting or hiding anything.
            sa = Directory.GetFiles(_config.TEMPDIRPATH, "*", SearchOption.AllDirectories)

            Dim s As String
            If isDelete Then
                For Each s In sa
                    File.Delete(s)
                Next
                sd = Directory.GetDirectories(_config.TEMPDIRPATH, "*", SearchOption.AllDirectories)
                Dim d As String
                For Each d In sd
                    Directory.Delete(d, True)
                Next
                ' The combo history is emptied together with the files, because its listings point
                ' to zips that no longer exist.
                _ArrayCashComboData.Clear()

            Else

                For Each s In sa
                    File.SetAttributes(s, FileAttributes.Hidden)
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "UpdateConfig()"
    ''' <summary>
    ''' Later reads use the freshly loaded settings. The key list and the group key manager keep the
    ''' license key they received in the constructor.
    ''' </summary>
    Public Sub UpdateConfig()
        _config = New C_config
    End Sub
#End Region
#Region "Build Menu"
    ''' <summary>
    ''' Finds the first "標準アプリ" item and decorates each ToolStripMenuItem directly after it. Each
    ''' item's Tag is resolved with GetFullPath and its icon is drawn as a 16x16 image. Decoration
    ''' stops at the first item of another type.
    ''' </summary>
    Private Sub buildFixedMenu()
        Try

            For i = 0 To cmsListView.Items.Count - 1

                If cmsListView.Items(i).Text = "標準アプリ" Then
                    'キーを探す
                    For ii = i + 1 To cmsListView.Items.Count - 1
                        If Not TypeName(cmsListView.Items(ii)) = "ToolStripMenuItem" Then
                            Exit For
                        Else
                            Try
                                'アイコン(親)
                                Dim myEmbededIcon As Icon
                                Dim sApp As String = ""

                                sApp = GetFullPath(CStr(DirectCast(cmsListView.Items(ii), System.Windows.Forms.ToolStripMenuItem).Tag))
                                ' A program that cannot be found gets no icon. Icon failures are
                                ' swallowed for each item separately, so one bad entry does not
                                ' stop the others.
                                If sApp = "" Then Continue For
                                myEmbededIcon = Icon.ExtractAssociatedIcon(sApp)

                                DirectCast(cmsListView.Items(ii), System.Windows.Forms.ToolStripMenuItem).ImageScaling = ToolStripItemImageScaling.SizeToFit
                                DirectCast(cmsListView.Items(ii), System.Windows.Forms.ToolStripMenuItem).BackgroundImageLayout = ImageLayout.None
                                DirectCast(cmsListView.Items(ii), System.Windows.Forms.ToolStripMenuItem).ImageAlign = ContentAlignment.MiddleCenter
                                DirectCast(cmsListView.Items(ii), System.Windows.Forms.ToolStripMenuItem).TextImageRelation = TextImageRelation.ImageBeforeText
                                DirectCast(cmsListView.Items(ii), System.Windows.Forms.ToolStripMenuItem).BackgroundImage = myEmbededIcon.ToBitmap.GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)


                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    Exit Sub
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes every item after "指定アprite" working from the end, then appends one item per
    ''' registered program. Calling it again after registration therefore adds no duplicates. If
    ''' that header item is missing, every item is removed.
    ''' </summary>
    Private Sub buildMenu()
        Try

            'まず全てのサブメニューを消す
            For i = cmsListView.Items.Count - 1 To 0 Step -1
                If cmsListView.Items(i).Text = "指定アプリ" Then
                    Exit For
                Else
                    cmsListView.Items.RemoveAt(i)
                End If
            Next


            Dim c As TcDbClassLite
            c = New TcDbClassLite(M_common.CONNECTION_STRING, _
                                    "T_APLLIST")

            Dim ds As DataSet
            Dim dtr As DataRow

            ' Only rows with AL_ISUSE = 'True' are loaded, ordered by AL_SORTNO. Their display
            ' names and paths go through Null2Space before use.
            ds = c.SelectData("SELECT * FROM T_APLLIST WHERE AL_ISUSE = 'True' ORDER BY AL_SORTNO ")

            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    For Each dtr In ds.Tables(0).Rows
                        Dim a As New ToolStripMenuItem
                        a.Text = C_StringConverter.Null2Space(dtr("AL_DISPNAME"))
                        a.Tag = C_StringConverter.Null2Space(dtr("AL_FULLPATH"))
                        Try
                            'アイコン(親)
                            Dim myEmbededIcon As Icon

                            ' The icon is read from the path in Tag. If that fails, the item is
                            ' still added, just without an icon.
                            myEmbededIcon = Icon.ExtractAssociatedIcon(CStr(a.Tag))

                            a.ImageScaling = ToolStripItemImageScaling.SizeToFit
                            a.BackgroundImageLayout = ImageLayout.None
                            a.ImageAlign = ContentAlignment.MiddleCenter
                            a.TextImageRelation = TextImageRelation.ImageBeforeText
                            a.BackgroundImage = myEmbededIcon.ToBitmap.GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)
                        Catch ex As Exception

                        End Try
                        cmsListView.Items.Add(a)
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


#End Region
#Region "GetFullPAth()"
    ''' <summary>
    ''' Finds a program by file name. Each PATH directory is searched first, then each direct
    ''' subfolder of Program Files, and the first match is returned. No match returns an empty
    ''' string.
    ''' </summary>
    Private Function GetFullPath(ByVal apl As String) As String

        'ファイル名を渡してフルパスを取得する

        Try
            Dim myPathArray As String() = System.Environment.GetEnvironmentVariable("PATH").Split(";"c)
            For Each i As String In myPathArray
                For Each j As String In System.IO.Directory.GetFiles(i, apl, System.IO.SearchOption.TopDirectoryOnly)
                    Return j
                Next
            Next

            Dim MyPfArray As String() = System.IO.Directory.GetDirectories(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles))
            For Each i As String In MyPfArray
                ' An unreadable Program Files subfolder is skipped, and the search continues with
                ' the next one.
                Try
                    For Each j As String In System.IO.Directory.GetFiles(i, apl, System.IO.SearchOption.TopDirectoryOnly)
                        Return j
                    Next
                Catch
                End Try
            Next

            Return ""
        Catch ex As Exception
            Return ""
        End Try


    End Function
#End Region
#Region "IsPathInside()"
    ''' <summary>
    ''' Returns True only when entryName, joined to baseDir, still lies inside baseDir. With base
    ''' "C:\tmp", "a/b.txt" gives "C:\tmp\a\b.txt" (True) and "../x" gives "C:\x" (False).
    ''' </summary>
    Private Function IsPathInside(ByVal baseDir As String, ByVal entryName As String) As Boolean
        Try
            ' An empty base stands for the current directory.
            Dim sBaseDir As String = If(String.IsNullOrEmpty(baseDir), ".", baseDir)
            ' Exactly one trailing separator is added, so "C:\tmp2\x" does not pass as being
            ' inside "C:\tmp".
            Dim sBase As String = Path.GetFullPath(sBaseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            ' Zip names use "/", which is made "\" before combining. A rooted entry replaces the
            ' base in Path.Combine and then fails the prefix test.
            Dim sTarget As String = Path.GetFullPath(Path.Combine(sBaseDir, entryName.Replace("/", "\")))
            Return sTarget.StartsWith(sBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Names GetFullPath cannot handle, such as ones with invalid characters, count as
            ' outside.
            Return False
        End Try
    End Function
#End Region
#Region "QuoteArgument(ByVal arg As String) As String"
    ''' <summary>
    ''' Quotes a path as one command-line argument, so that spaces and quotes in it do not split it
    ''' or end it: a quote inside gets a backslash, and the backslashes before a quote or at the
    ''' end are doubled. For example, C:\a b\ gives "C:\a b\\".
    ''' </summary>
    Private Function QuoteArgument(ByVal arg As String) As String
        ' Doubles the backslashes that precede a quote and escapes the quote itself, so a\"b
        ' becomes a\\\"b. The second step doubles any trailing backslashes before the closing
        ' quote is added.
        Dim s As String = System.Text.RegularExpressions.Regex.Replace(arg, "(\\*)""", "$1$1\""")
        Return """" & System.Text.RegularExpressions.Regex.Replace(s, "(\\+)$", "$1$1") & """"
    End Function
#End Region
#Region "GetSizeWithUnit(ByVal srcSz As Long) As String"
    ''' <summary>
    ''' Formats a byte count for the size column. A negative count gives "-", 1024 or more gives
    ''' whole KB, 1048576 or more gives whole MB, and anything smaller is shown in bytes with digit
    ''' grouping. The formats round, so 1536 gives "2KB" and 1048575 gives "1,024KB".
    ''' </summary>
    Private Function GetSizeWithUnit(ByVal srcSz As Long) As String

        If srcSz < 0 Then
            Return "-"
        Else
            Return CStr(IIf(srcSz >= 1048576, ((srcSz / 1024 / 1024).ToString("#,##0") & "MB"), IIf(srcSz >= 1024, ((srcSz / 1024).ToString("#,##0") & "KB"), srcSz.ToString("#,##0"))))
        End If

    End Function
#End Region

#End Region
#Region "Menu Tool"
#Region "tsmView_Click"
    ''' <summary>
    ''' Viewing works like double-clicking the first selected item.
    ''' </summary>
    Private Sub tsmView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmView.Click
        lvFilesInZip_DoubleClick(sender, e)
    End Sub
#End Region
#Region "tsmFile_Click"
    ''' <summary>
    ''' The list submenu and its separator are shown only while the list has a selection.
    ''' </summary>
    Private Sub tsmFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFile.Click
        If lvFilesInZip.SelectedItems.Count <= 0 Then
            tsmListMenu.Visible = False
            tssMenu1.Visible = False
        Else
            tsmListMenu.Visible = True
            tssMenu1.Visible = True
        End If
    End Sub

#End Region

#End Region
End Class
