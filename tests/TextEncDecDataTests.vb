' TextEncDec's settings and data classes against a temporary copy of the template database
' DATA/TEDDB_0005.sdf. The tests set My.Settings.DataBasePath to the copy's folder, so they share
' that setting and live in one class (xunit runs the tests of one class one after another).
Namespace Global.TextEncDec

    Public Class TextEncDecDataTests
        Implements System.IDisposable

        ''' <summary>
        ''' The name of the template file in the test's DATA folder.
        ''' </summary>
        Private Const DBFILE As String = "TEDDB_0005.sdf"
        Private ReadOnly _oldDataBasePath As String
        ''' <summary>
        ''' Every folder NewDbCopy creates, deleted in Dispose.
        ''' </summary>
        Private ReadOnly _tempDirs As New System.Collections.Generic.List(Of String)

        ''' <summary>Each test gets its own copy of the template as the current database.</summary>
        Public Sub New()
            _oldDataBasePath = Global.TextEncDec.My.MySettings.Default.DataBasePath
            ' Each test gets its own copy, and DataBasePath points at the copy's folder. Every
            ' C_config or list created without a path then works on the copy.
            Global.TextEncDec.My.MySettings.Default.DataBasePath = System.IO.Path.GetDirectoryName(NewDbCopy(DBFILE))
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            ' The setting is restored before the folders go, so no later test points at a deleted
            ' folder.
            Global.TextEncDec.My.MySettings.Default.DataBasePath = _oldDataBasePath
            For Each d As String In _tempDirs
                Try
                    ' A file that is still locked must not fail a passed test, so an error while
                    ' deleting is ignored.
                    System.IO.Directory.Delete(d, True)
                Catch ex As System.Exception
                End Try
            Next
        End Sub

        <Xunit.Fact>
        Public Sub ConfigWrittenIsReadBackByAnotherInstance()
            Dim cfg As New C_config()
            ' Template defaults: no selected key (-1), a 2048-bit key length and no saved text.
            Xunit.Assert.Equal(-1, cfg.SELECTKEYID)
            Xunit.Assert.Equal(2048, cfg.CRYPTKEYLENGTH)
            Xunit.Assert.Equal("", cfg.SAVE_TEXT)

            ' The single quotes test that text reaches the database and comes back intact.
            cfg.SAVE_TEXT = "入力中の'平文'"
            cfg.FILESIZETHRESHOLD = 4194304
            cfg.ED_METHOD = C_config.FILEEDMODE.TRPLDES
            cfg.IS_INTASKTRAY = True
            cfg.STR_PER_PUBKEY = cfg.STR_SYS_PUBKEY
            cfg.STR_PER_PRVKEY = cfg.STR_SYS_PRVKEY
            cfg.SetConfigToTable()

            Dim cfg2 As New C_config()
            Xunit.Assert.Equal("入力中の'平文'", cfg2.SAVE_TEXT)
            ' 4194304 × 1024 = 4,294,967,296, above Int32's maximum. The product only succeeds if
            ' FILESIZETHRESHOLD is read back as a 64-bit value, because VB's checked Integer
            ' arithmetic would throw.
            Xunit.Assert.Equal(4194304L * 1024, cfg2.FILESIZETHRESHOLD * 1024)
            Xunit.Assert.Equal(C_config.FILEEDMODE.TRPLDES, cfg2.ED_METHOD)
            Xunit.Assert.True(cfg2.IS_INTASKTRAY)
            Xunit.Assert.Equal(cfg.STR_SYS_PUBKEY, cfg2.STR_PER_PUBKEY)
            Xunit.Assert.Equal(cfg.STR_SYS_PRVKEY, cfg2.STR_PER_PRVKEY)

            cfg2.SAVE_TEXT = ""
            ' SetText alone stores the cleared text, as the next fresh instance shows.
            cfg2.SetText()
            Xunit.Assert.Equal("", New C_config().SAVE_TEXT)
        End Sub

        <Xunit.Fact>
        Public Sub ConfigReadsAnOlderDatabaseWithoutTheNewerTables()
            ' An older database: no application, archive or password lists, and only some settings.
            Dim oldDb As String = NewDbCopy("TEDDB_0003.sdf")
            Dim old As New C_config(oldDb)
            old.SAVE_TEXT = "old text"
            old.THREADMODE = C_config.THREAD_MODE.TWO_FIX
            old.SetConfigToTable()
            Dim dbc As New GarvaNex.Common.TcDbClassLite("Data Source=" & oldDb, "")
            For Each sql As String In New String() {"DROP TABLE T_APLLIST", "DROP TABLE T_FIXPASSLIST", "DROP TABLE M_ARCLIST", "DROP TABLE T_ARCPASSLIST",
                                                    "DELETE FROM T_CONFIG WHERE CF_KEY IN ('TEMPDIRPATH', 'ARCPASSWORD', 'ISCBDIRECT_FILECRYPT')"}
                ' UpdateData returns -1 on failure, so each statement must have run.
                Xunit.Assert.NotEqual(-1, dbc.UpdateData(sql))
            Next

            old = New C_config(oldDb)
            Xunit.Assert.Equal("old text", old.SAVE_TEXT)
            Xunit.Assert.Equal(C_config.THREAD_MODE.TWO_FIX, old.THREADMODE)
            ' Without the TEMPDIRPATH row, the value falls back to a TEMP folder under the startup
            ' path.
            Xunit.Assert.Equal(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "TEMP"), old.TEMPDIRPATH)
            Xunit.Assert.Equal("", old.ARCPASSWORD)
            Xunit.Assert.Equal("", New C_config().SAVE_TEXT)   ' the current database is untouched

            ' Even with no settings table at all, construction succeeds and the defaults apply,
            ' such as -1 for SELECTKEYID.
            Xunit.Assert.NotEqual(-1, dbc.UpdateData("DROP TABLE T_CONFIG"))
            Xunit.Assert.Equal(-1, New C_config(oldDb).SELECTKEYID)
        End Sub

        <Xunit.Fact>
        Public Sub KeyListInsertsListsAndDeletes()
            Dim keys As New C_keylist()
            Dim id As String = ""
            ' The id argument is filled by the call with the new row's id, used below to select
            ' it.
            Xunit.Assert.True(keys.InsertKey("鍵'A'", "PUBLIC-KEY-TEXT", id))

            Dim list As New C_keylist()
            Xunit.Assert.Equal(1, list.LISTDATASET.Tables(0).Rows.Count)
            list.SELECTID = CInt(id)
            Xunit.Assert.Equal("鍵'A'", list.SELECTKEY_COMMENT)

            ' Deletion works on the row selected through SELECTID.
            Xunit.Assert.True(list.DeletePublicKey())
            Xunit.Assert.Equal(0, New C_keylist().LISTDATASET.Tables(0).Rows.Count)
        End Sub

        <Xunit.Fact>
        Public Sub FixPassListStoresThePasswordEncrypted()
            Xunit.Assert.True(New C_FixPassList().AddFixPassword("p@ss'word", "comment"))

            Dim fix As New C_FixPassList()
            Xunit.Assert.Equal(1, fix.ROWS.Count)
            ' ROWS shows the stored, encrypted value, while TABLE shows it decrypted.
            Xunit.Assert.NotEqual("p@ss'word", CStr(fix.ROWS(0)("FP_FIXPASSWORD")))
            Xunit.Assert.Equal("p@ss'word", CStr(fix.TABLE.Rows(0)("FP_FIXPASSWORD")))
            Xunit.Assert.Equal("comment", CStr(fix.TABLE.Rows(0)(2)))
            ' Adding the same password again is refused.
            Xunit.Assert.False(fix.AddFixPassword("p@ss'word"))
        End Sub

        <Xunit.Fact>
        Public Sub SavedGroupKeyIsReadBackByGrpKeyManager()
            Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider(1024)
            Dim pub As String = rsa.ToXmlString(False)
            Dim prv As String = rsa.ToXmlString(True)

            Dim cfg As New C_config()
            ' Without a licence key nothing is stored, and the call returns False.
            Xunit.Assert.False(cfg.SaveGroupKey("group", pub, prv))   ' no licence key: not stored
            cfg.LICENSEKEY = "TEST-LICENCE-KEY"
            Xunit.Assert.True(cfg.SaveGroupKey("group", pub, prv))

            Dim grp As New C_GrpKeyManager()
            grp.LICENSEKEY = cfg.LICENSEKEY
            Xunit.Assert.Equal(1, grp.GRRPKEYLIST.Tables(0).Rows.Count)
            Dim plId As Integer = CInt(grp.GRRPKEYLIST.Tables(0).Rows(0)("gk_pl_id"))
            grp.GetGrpKeyId(plId.ToString())
            Xunit.Assert.Equal(prv, grp.GrpPrivateKey)

            Dim keys As New C_keylist()
            keys.LICENSEKEY = cfg.LICENSEKEY
            keys.SELECTID = plId
            ' The same id selects the public half through C_keylist, so both halves sit under one
            ' id.
            Xunit.Assert.Equal(pub, keys.SELECTED_KEY)

            cfg.SELECTKEYID = plId
            ' SetUsingId loads the group private key for the selected id.
            cfg.SetUsingId()
            Xunit.Assert.Equal(prv, cfg.STR_GRP_PRVKEY)
        End Sub

        <Xunit.Fact>
        Public Sub TextLongerThanOneBlockEncryptsWithOaep()
            Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider(New C_config().CRYPTKEYLENGTH)
            Dim size As Integer = C_CryptUtility.GetRGBLengthOAEPPadding(rsa.KeySize, C_CryptUtility.PADDING_TYPE.SHA1)
            ' For a 2048-bit key, OAEP with SHA-1 allows 256 − 2 × 20 − 2 = 214 bytes per block.
            Xunit.Assert.Equal(214, size)
            ' 1000 bytes cut at 214 give four full blocks (856 bytes) and one of 144, and each
            ' must round-trip.
            For Each block As Byte() In GarvaNex.Common.C_StringUtility.CutByteAsSize(New Byte(999) {}, size)
                Xunit.Assert.Equal(block, rsa.Decrypt(rsa.Encrypt(block, True), True))
            Next
        End Sub

#Region " issue 16: a failed save keeps the stored rows "

        <Xunit.Fact>
        Public Sub ListsKeepTheirRowsWhenASaveFails()
            Dim arc As New C_ArcList()
            Dim dt As DataTable = arc.TABLE.Clone()
            dt.Rows.Add(0, "zip", "UnZip", "/opt/zip.dll")
            Xunit.Assert.True(arc.UpdateList(dt))
            dt = arc.TABLE.Clone()   ' two new rows with the same AC_ID: the second insert fails
            dt.Rows.Add(5, "7z", "SevenZip", "/opt/7z.dll")
            dt.Rows.Add(5, "rar", "UnRar", "/opt/rar.dll")
            ' The failed save returns False and leaves the earlier stored row. Both a fresh
            ' instance and the same one still show only zip.
            Xunit.Assert.False(arc.UpdateList(dt))
            Xunit.Assert.Equal("zip", CStr(Xunit.Assert.Single(New C_ArcList().ROWS)("AC_NAME")))
            Xunit.Assert.Equal("zip", CStr(Xunit.Assert.Single(arc.ROWS)("AC_NAME")))

            Dim pass As New C_ArcPassList()
            Xunit.Assert.True(pass.AddFixPassword("kept", "comment"))
            dt = pass.TABLE.Clone()
            dt.Rows.Add(5, "new 1", "")
            dt.Rows.Add(5, "new 2", "")
            ' The same failure on the archive password list keeps the one stored password.
            Xunit.Assert.False(pass.UpdateList(dt))
            Xunit.Assert.Equal("kept", CStr(Xunit.Assert.Single(New C_ArcPassList().TABLE.Rows)(1)))
            Xunit.Assert.Equal("kept", CStr(Xunit.Assert.Single(pass.TABLE.Rows)(1)))
            ' After the failed save, a new add succeeds and ends up stored beside kept: two rows.
            Xunit.Assert.True(pass.AddFixPassword("later"))   ' no row of the failed save is left pending
            Xunit.Assert.Equal(2, New C_ArcPassList().ROWS.Count)

            Dim fix As New C_FixPassList()
            Xunit.Assert.True(fix.AddFixPassword("kept"))
            dt = fix.TABLE.Clone()
            dt.Rows.Add(5, "new 1", "")
            dt.Rows.Add(5, "new 2", "")
            ' The fixed password list behaves the same way.
            Xunit.Assert.False(fix.UpdateList(dt))
            Xunit.Assert.Equal("kept", CStr(Xunit.Assert.Single(New C_FixPassList().TABLE.Rows)(1)))
        End Sub

        <Xunit.Fact>
        Public Sub ArchivePasswordListStaysUsableWhenAnAddFails()
            Dim pass As New C_ArcPassList()
            Xunit.Assert.True(pass.AddFixPassword("kept"))
            Dim db As String = System.IO.Path.Combine(Global.TextEncDec.My.MySettings.Default.DataBasePath, DBFILE)
            ' Dropping the table makes the next insert fail.
            Xunit.Assert.NotEqual(-1, New GarvaNex.Common.TcDbClassLite("Data Source=" & db, "").UpdateData("DROP TABLE T_ARCPASSLIST"))
            Xunit.Assert.False(pass.AddFixPassword("not stored"))
            ' The failed add leaves the instance's table as it was, with only kept.
            Xunit.Assert.Equal("kept", CStr(Xunit.Assert.Single(pass.TABLE.Rows)(1)))
        End Sub

        <Xunit.Fact>
        Public Sub KeyListKeepsItsKeysWhenACopyFails()
            Dim keys As New C_keylist()
            Xunit.Assert.True(keys.InsertKey("鍵A", "PUBLIC-KEY-A"))
            Dim tbl As DataTable = keys.LISTDATASET.Tables(0).Clone()   ' two rows with the same pl_id
            tbl.Rows.Add(5, "鍵B", "PUBLIC-KEY-B")
            tbl.Rows.Add(5, "鍵C", "PUBLIC-KEY-C")
            ' CopyAllData returns False, and the stored list keeps only 鍵A.
            Xunit.Assert.False(keys.CopyAllData(tbl))
            Xunit.Assert.Equal("鍵A", CStr(Xunit.Assert.Single(New C_keylist().LISTDATASET.Tables(0).Rows)("pl_comment")))
        End Sub

        <Xunit.Fact>
        Public Sub CryptListSearchGoesOnPastAFolderWithoutAMatch()
            Dim file As String = NewDbCopy(DBFILE)
            Dim root As New System.Windows.Forms.TreeNode("root")
            ' The sub branch holds only plain.txt, a node with no match, so the search must go on
            ' to the next sibling.
            root.Nodes.Add("sub").Nodes.Add("plain.txt")
            root.Nodes.Add(System.IO.Path.GetDirectoryName(file), "list.qcx")   ' the name is the folder listed
            ' Exactly one path is found: the database copy in the folder named by the node.
            Xunit.Assert.Equal(file, Xunit.Assert.Single(CryptWryter.SearchCryptList(root)))
        End Sub

#End Region

        ''' <summary>Copies the template database into a new temporary folder.</summary>
        Private Function NewDbCopy(ByVal fileName As String) As String
            Dim dir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ted_test_" & System.Guid.NewGuid().ToString("N"))
            System.IO.Directory.CreateDirectory(dir)
            _tempDirs.Add(dir)
            Dim dbFile As String = System.IO.Path.Combine(dir, fileName)
            ' Whatever fileName is, the contents always come from the 0005 template; fileName only
            ' names the copy.
            System.IO.File.Copy(System.IO.Path.Combine(Global.Tests.TestUtil.TestBinDir(), "DATA", TextEncDecDataTests.DBFILE), dbFile)
            Return dbFile
        End Function

    End Class

End Namespace
