''' <summary>TcDbClassLite, TcDbClass and ExComboBox over a SQLite file served by the SqlServerCe stand-in.</summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Each test gets its own database: a zero-length file named t.sdf in a new temp folder, on
    ''' which a first connection creates T_ITEM with id as primary key. The test expects UpdateData
    ''' to return 0 for the CREATE TABLE, since it changes no rows. This setup connection passes a
    ''' Password, while the tests connect without one, so the same file is opened both ways.
    ''' </summary>
    Private Shared Function NewDb() As String
        Dim db As String = Path.Combine(NewTempDir(), "t.sdf")
        File.WriteAllBytes(db, New Byte() {})
        Dim setup As New TcDbClassLite("Data Source=" & db & ";Password=x")
        Assert.Equal(0, setup.UpdateData("CREATE TABLE T_ITEM (id INT NOT NULL PRIMARY KEY, name NVARCHAR(100), used BIT)"))
        Return db
    End Function

    <Fact>
    Public Sub LiteSelectInsertByAdapterAndUpdate()
        Dim db As String = NewDb()
        Dim con As String = "Data Source=" & db
        Dim lite As New TcDbClassLite(con, "T_ITEM")
        Dim ds As DataSet = lite.SelectData("SELECT * FROM T_ITEM")
        Assert.Equal(0, ds.Tables(0).Rows.Count)
        ' On an empty table GetNewId gives "0" as a string.
        Assert.Equal("0", lite.GetNewId("T_ITEM", "id"))

        Dim r As DataRow = ds.Tables(0).NewRow()
        r(0) = 0 : r(1) = "first" : r(2) = True
        ds.Tables(0).Rows.Add(r)
        r = ds.Tables(0).NewRow()
        r(0) = 1 : r(1) = "second" : r(2) = False
        ds.Tables(0).Rows.Add(r)
        ' The adapter built for T_ITEM inserts both new rows and reports 2. GetNewId then gives
        ' "2", one past the largest id, 1.
        Assert.Equal(2, lite.DataAdapterCe.Update(ds))
        Assert.Equal("2", lite.GetNewId("T_ITEM", "id"))

        Assert.Equal(1, lite.UpdateData("UPDATE T_ITEM SET name = 'changed' WHERE id = 1"))
        ' The bit column is compared with the string 'True'. Only the row with id 0 matches, so
        ' the first row back is "first".
        Dim back As DataSet = New TcDbClassLite(con).SelectData("SELECT name FROM T_ITEM WHERE used = 'True'")
        Assert.Equal("first", back.Tables(0).Rows(0)(0))
        back = New TcDbClassLite(con).SelectData("SELECT name, used FROM T_ITEM WHERE id = 1")
        Assert.Equal("changed", back.Tables(0).Rows(0)(0))
        ' The row with id 1 reads back with its changed name, and used comes back as the Boolean
        ' False.
        Assert.Equal(False, back.Tables(0).Rows(0)(1))

        ' A failing statement is rolled back and reported as -1; a bad query gives Nothing.
        Assert.Equal(-1, lite.UpdateData("UPDATE NO_SUCH_TABLE SET x = 1"))
        Assert.Null(lite.SelectData("SELECT * FROM NO_SUCH_TABLE"))
    End Sub

    <Fact>
    Public Sub LiteTransactionRollsBack()
        Dim db As String = NewDb()
        Dim lite As New TcDbClassLite("Data Source=" & db, "T_ITEM")
        ' The Auto variants keep the transaction inside the object instead of handing it back. The
        ' insert reports 1 row, ending with False rolls it back, and the table is empty again.
        Assert.True(lite.DoBeginTransactionAuto())
        Assert.Equal(1, lite.UpdateDataAuto("INSERT INTO T_ITEM (id, name, used) VALUES (5, 'gone', 'False')"))
        Assert.True(lite.DoEndTransactionAuto(False))
        Assert.Equal(0, lite.SelectData("SELECT * FROM T_ITEM").Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub ComboBoxFillsFromTable()
        Dim db As String = NewDb()
        Dim lite As New TcDbClassLite("Data Source=" & db)
        lite.UpdateData("INSERT INTO T_ITEM (id, name, used) VALUES (7, 'seven', 'True')")
        lite.UpdateData("INSERT INTO T_ITEM (id, name, used) VALUES (8, 'eight', 'False')")
        Dim cmb As New ExComboBox()
        Dim f As New Form()
        f.Controls.Add(cmb)
        ' Reading Handle creates the window handles of the form and of the combo it holds before
        ' setup, as showing the form would.
        Dim h As IntPtr = f.Handle
        ' The arguments are the table, the display column name, the value column id, an ORDER BY
        ' clause and True. The list then holds 3 items for 2 rows, so the extra item sits at index
        ' 0, and index 2 is the row with id 8 and name "eight".
        cmb.SetupComboBox(New TcDbClass("Data Source=" & db, TcDbClass.FILETYPE.SDF), "T_ITEM", "name", "id", "ORDER BY id", True)
        Assert.Equal(3, cmb.ItemList.Count)
        cmb.SelectedIndex = 2
        Assert.Equal("eight", cmb.SelectedText)
        Assert.Equal(8, CInt(cmb.SelectedValue))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NewIdSortsTheIdsAndGivesEmptyOnError()
        Dim db As String = NewDb()
        Dim con As String = "Data Source=" & db
        Dim lite As New TcDbClassLite(con)
        ' Both classes are checked against the same file, TcDbClass with the SDF file type on
        ' every call.
        Dim full As New TcDbClass(con, TcDbClass.FILETYPE.SDF)
        ' A table without a key hands its ids back in insert order, here 1 before 0.
        lite.UpdateData("CREATE TABLE T_SEQ (id INT)")
        lite.UpdateData("INSERT INTO T_SEQ VALUES (1)")
        lite.UpdateData("INSERT INTO T_SEQ VALUES (0)")
        ' The ids are read back as 1, then 0. The result is still "2", so the next id is one past
        ' the largest id, not one past the last id read. Going by the last id would give "1".
        Assert.Equal("2", lite.GetNewId("T_SEQ", "id"))
        Assert.Equal("2", full.GetNewId("T_SEQ", "id", TcDbClass.FILETYPE.SDF))
        ' An unknown table gives an empty string, not an exception.
        Assert.Equal("", lite.GetNewId("NO_SUCH_TABLE", "id"))
        Assert.Equal("", full.GetNewId("NO_SUCH_TABLE", "id", TcDbClass.FILETYPE.SDF))
    End Sub

    <Fact>
    Public Sub TransactionsEndCleanlyAfterFailures()
        Dim db As String = NewDb()
        Dim con As String = "Data Source=" & db
        Dim sdf As TcDbClass.FILETYPE = TcDbClass.FILETYPE.SDF
        Dim full As New TcDbClass(con, sdf)
        Dim lite As New TcDbClassLite(con)
        lite.UpdateData("CREATE TABLE T_NOKEY (id INT)")
        ' Without a table name the begun transaction is handed back, used and committed.
        Dim trn As System.Data.SqlServerCe.SqlCeTransaction = full.DoBeginTransaction(sdf)
        ' The insert runs inside trn and reports 1 row. DoEndTransaction called with no second
        ' argument commits, as the row count below shows.
        Assert.Equal(1, full.UpdateData("INSERT INTO T_ITEM (id) VALUES (1)", trn))
        Assert.True(full.DoEndTransaction(trn))
        trn = lite.DoBeginTransaction()
        Assert.Equal(1, lite.UpdateData("INSERT INTO T_ITEM (id) VALUES (2)", trn))
        Assert.True(lite.DoEndTransaction(trn))
        ' Both inserts, ids 1 and 2, were committed.
        Assert.Equal(2, lite.SelectData("SELECT * FROM T_ITEM").Tables(0).Rows.Count)
        ' A table without a primary key fails the begin, and the connection is left closed.
        Assert.Null(full.DoBeginTransaction(sdf, "T_NOKEY"))
        ' And, not AndAlso, runs Close even when Open returns False, so the test checks both calls
        ' after the failed begin.
        Assert.True(full.Open(sdf) And full.Close(sdf))
        Assert.False(full.DoBeginTransactionAuto(sdf, "T_NOKEY"))
        Assert.True(full.Open(sdf) And full.Close(sdf))
        Assert.Null(lite.DoBeginTransaction("T_NOKEY"))
        Assert.True(lite.Open() And lite.Close())
        Assert.False(lite.DoBeginTransactionAuto("T_NOKEY"))
        Assert.True(lite.Open() And lite.Close())
        ' A failed update has rolled back already; ending with a rollback then reports False.
        trn = full.DoBeginTransaction(sdf, "T_ITEM")
        Assert.Equal(-1, full.UpdateData("UPDATE NO_SUCH_TABLE SET x = 1", trn))
        Assert.False(full.DoEndTransaction(trn, False))
        ' The Auto path of TcDbClass takes the file type both when it begins and on each update.
        Assert.True(full.DoBeginTransactionAuto(sdf, "T_ITEM"))
        Assert.Equal(-1, full.UpdateDataAuto("UPDATE NO_SUCH_TABLE SET x = 1", sdf))
        Assert.False(full.DoEndTransactionAuto(False, sdf))
        trn = lite.DoBeginTransaction("T_ITEM")
        Assert.Equal(-1, lite.UpdateData("UPDATE NO_SUCH_TABLE SET x = 1", trn))
        Assert.False(lite.DoEndTransaction(trn, False))
        Assert.True(lite.DoBeginTransactionAuto("T_ITEM"))
        Assert.Equal(-1, lite.UpdateDataAuto("UPDATE NO_SUCH_TABLE SET x = 1"))
        Assert.False(lite.DoEndTransactionAuto(False))
    End Sub

    <Fact>
    Public Sub NotNullAlterStatesNotNullOnce()
        Dim tbl As New C_TableManager
        tbl.Name = "T_ITEM"
        tbl.NewAndAddField("name", C_NewField.TYPE.NVCHR, 100, 0, False, True, True)
        ' BuildAlterSQL gives a list of statements, and only the first is checked. Trim drops any
        ' whitespace around it.
        Dim sql As String = CStr(tbl.BuildAlterSQL(C_TableManager.ALTER_COMAND.ADD_NOTNULL, TcDbClass.FILETYPE.SDF)(0))
        Assert.Equal("ALTER TABLE T_ITEM ALTER COLUMN name NVARCHAR(100) NOT NULL", sql.Trim())
    End Sub

    <Fact>
    Public Sub ComboBoxWithNoSelectionGivesTheTypedText()
        Dim cmb As New ExComboBox()
        Dim f As New Form()
        f.Controls.Add(cmb)
        Dim h As IntPtr = f.Handle
        ' With nothing selected, SelectedText is empty.
        Assert.Equal("", cmb.SelectedText)
        ' Typing goes into the inner combo.
        cmb.Controls.Find("uconComboBox", True)(0).Text = "typed"
        ' The outer control's Text follows the inner combo, which Find locates by name, searching
        ' child controls recursively.
        Assert.Equal("typed", cmb.Text)
        f.Dispose()
    End Sub

End Class
