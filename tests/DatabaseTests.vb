''' <summary>TcDbClassLite, TcDbClass and ExComboBox over a SQLite file served by the SqlServerCe stand-in.</summary>
Public Class DatabaseTests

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
        Assert.Equal("0", lite.GetNewId("T_ITEM", "id"))

        Dim r As DataRow = ds.Tables(0).NewRow()
        r(0) = 0 : r(1) = "first" : r(2) = True
        ds.Tables(0).Rows.Add(r)
        r = ds.Tables(0).NewRow()
        r(0) = 1 : r(1) = "second" : r(2) = False
        ds.Tables(0).Rows.Add(r)
        Assert.Equal(2, lite.DataAdapterCe.Update(ds))
        Assert.Equal("2", lite.GetNewId("T_ITEM", "id"))

        Assert.Equal(1, lite.UpdateData("UPDATE T_ITEM SET name = 'changed' WHERE id = 1"))
        Dim back As DataSet = New TcDbClassLite(con).SelectData("SELECT name FROM T_ITEM WHERE used = 'True'")
        Assert.Equal("first", back.Tables(0).Rows(0)(0))
        back = New TcDbClassLite(con).SelectData("SELECT name, used FROM T_ITEM WHERE id = 1")
        Assert.Equal("changed", back.Tables(0).Rows(0)(0))
        Assert.Equal(False, back.Tables(0).Rows(0)(1))

        ' A failing statement is rolled back and reported as -1; a bad query gives Nothing.
        Assert.Equal(-1, lite.UpdateData("UPDATE NO_SUCH_TABLE SET x = 1"))
        Assert.Null(lite.SelectData("SELECT * FROM NO_SUCH_TABLE"))
    End Sub

    <Fact>
    Public Sub LiteTransactionRollsBack()
        Dim db As String = NewDb()
        Dim lite As New TcDbClassLite("Data Source=" & db, "T_ITEM")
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
        Dim h As IntPtr = f.Handle
        cmb.SetupComboBox(New TcDbClass("Data Source=" & db, TcDbClass.FILETYPE.SDF), "T_ITEM", "name", "id", "ORDER BY id", True)
        Assert.Equal(3, cmb.ItemList.Count)
        cmb.SelectedIndex = 2
        Assert.Equal("eight", cmb.SelectedText)
        Assert.Equal(8, CInt(cmb.SelectedValue))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ComboBoxWithNoSelectionGivesTheTypedText()
        Dim cmb As New ExComboBox()
        Dim f As New Form()
        f.Controls.Add(cmb)
        Dim h As IntPtr = f.Handle
        Assert.Equal("", cmb.SelectedText)
        ' Typing goes into the inner combo.
        cmb.Controls.Find("uconComboBox", True)(0).Text = "typed"
        Assert.Equal("typed", cmb.Text)
        f.Dispose()
    End Sub

End Class
