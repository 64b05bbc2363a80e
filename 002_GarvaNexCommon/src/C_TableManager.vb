' Builds SQL text that creates or alters a table from a list of column descriptions.
' C_TableManager holds a table name and an ArrayList of C_NewField items, filled through
' NewAndAddField or by setting FieldList. BuildCreateSQL joins the whole list into one CREATE
' TABLE statement, and BuildAlterSQL makes one ALTER TABLE statement per field for a chosen
' command. Both get each column's type text from C_NewField.GetQueryTypeString, which uses
' TypeToString to pick a keyword that can differ by database file type. Name should be set before
' building, because it is concatenated straight into every statement.
Imports System.Text

''' <summary>
''' テーブルの作成と更新を支援する
''' </summary>
''' <remarks></remarks>
Public Class C_TableManager
    Private _name As String
    ''' <summary>
    ''' Each element is cast to C_NewField by the build methods, so any other object placed here
    ''' through FieldList makes them fail and return their error value.
    ''' </summary>
    Private _fields As ArrayList

    ''' <summary>
    ''' Chooses the single clause that BuildAlterSQL writes for every field in the list.
    ''' </summary>
    Public Enum ALTER_COMAND
        ADD         '追加' 
        [DROP]      'カラム削除'
        ADD_PKEY    '主キーの追加' 
        ADD_UNIQ    '一意キーの追加' 
        ADD_CHK     'チェック制約の追加' 
        ADD_NOTNULL 'NULL不許可' 
    End Enum

    Public Property Name As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Public Property FieldList As ArrayList
        Get
            Return Me._fields
        End Get
        Set(ByVal value As ArrayList)
            Me._fields = value
        End Set
    End Property

    Public Sub New()
        Me._fields = New ArrayList
    End Sub

    ''' <summary>
    ''' Returns a field without adding it to the list, so the caller must add it to FieldList.
    ''' Unlike NewAndAddField, it accepts an empty name.
    ''' </summary>
    Public Function NewField(Optional ByVal name As String = "", Optional ByVal type As C_NewField.TYPE = C_NewField.TYPE.INT, Optional ByVal len As Integer = 1, Optional ByVal dlen As Integer = 0, Optional ByVal ispkey As Boolean = False, Optional ByVal isuniq As Boolean = False, Optional ByVal isnotnull As Boolean = False) As C_NewField
        Try
            Return New C_NewField(name, type, len, dlen, ispkey, isuniq, isnotnull)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub NewAndAddField(ByVal name As String, ByVal type As C_NewField.TYPE, Optional ByVal len As Integer = 1, Optional ByVal dlen As Integer = 0, Optional ByVal ispkey As Boolean = False, Optional ByVal isuniq As Boolean = False, Optional ByVal isnotnull As Boolean = False)
        Try
            ' An empty name is raised as an error to the caller instead of adding a column with no
            ' name.
            If name = "" Then
                Throw New Exception("パラメータエラー")
            End If
            Dim nf As New C_NewField(name, type, len, dlen, ispkey, isuniq, isnotnull)
            Me._fields.Add(nf)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' CRETE文を構築する
    ''' </summary>
    ''' <returns>CRETE文</returns>
    ''' <remarks></remarks>
    Public Function BuildCreateSQL(Optional ByVal dbtype As TcDbClass.FILETYPE = TcDbClass.FILETYPE.MDF) As String
        Try
            Dim sql As New StringBuilder
            Dim flds As New StringBuilder
            Dim PKEYS As New StringBuilder

            sql.AppendLine("CREATE TABLE " & Me.Name & "(")
            For Each fld As C_NewField In Me._fields
                ' From the second field on, each column line starts with a comma. For example,
                ' fields A INT (primary) and B VCHR length 10 on MDF give "CREATE TABLE T(", "A
                ' INT", ", B VARCHAR(10)", ", PRIMARY KEY (A)", ")".
                If flds.Length = 0 Then
                    flds.AppendLine(fld.Name & " " & C_NewField.GetQueryTypeString(fld, dbtype))
                Else
                    flds.AppendLine(", " & fld.Name & " " & C_NewField.GetQueryTypeString(fld, dbtype))
                End If
                ' Primary key fields are collected into one table-level clause rather than marked
                ' per column, so several flagged fields form a composite key.
                If fld.IsPrimary Then
                    If PKEYS.Length = 0 Then
                        PKEYS.Append(fld.Name)
                    Else
                        PKEYS.Append(", " & fld.Name)
                    End If
                End If
            Next
            sql.AppendLine(flds.ToString)
            ' With no flagged fields, the PRIMARY KEY clause is left out entirely.
            If PKEYS.Length > 0 Then
                sql.AppendLine(", PRIMARY KEY (" & PKEYS.ToString & ")")
            End If
            sql.AppendLine(")")
            Return sql.ToString
        Catch ex As Exception
            ' Any exception yields an empty string, so callers must check for "" rather than
            ' catch.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' ALTER文を構築する
    ''' </summary>
    ''' <param name="cmd">ALTER_COMAND</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function BuildAlterSQL(ByVal cmd As C_TableManager.ALTER_COMAND, Optional ByVal dbtype As TcDbClass.FILETYPE = TcDbClass.FILETYPE.MDF) As ArrayList
        Try
            Dim ret As New ArrayList
            ' Produces one statement per field, in FieldList order. An empty field list gives an
            ' empty ArrayList, not Nothing.
            For Each fld As C_NewField In Me._fields
                Dim sql As New StringBuilder
                ' Append adds no line break here, so the clause below stays on the same line. Each
                ' clause ends with AppendLine, so every returned string ends with a line break.
                sql.Append("ALTER TABLE " & Me.Name)
                Select Case cmd
                    Case ALTER_COMAND.ADD
                        ' The ADD clause reuses the full column text, including UNIQUE and NOT
                        ' NULL when those flags are set.
                        sql.AppendLine(" ADD " & fld.Name & " " & C_NewField.GetQueryTypeString(fld, dbtype))
                    Case ALTER_COMAND.DROP
                        sql.AppendLine(" DROP COLUMN " & fld.Name)
                    Case ALTER_COMAND.ADD_PKEY
                        sql.AppendLine(" ADD PRIMARY KEY(" & fld.Name & ")")
                    Case ALTER_COMAND.ADD_UNIQ
                        sql.AppendLine(" ADD UNIQUE(" & fld.Name & ")")
                    Case ALTER_COMAND.ADD_CHK
                        sql.AppendLine(" ADD CHECK(" & fld.Name & ")")
                    Case ALTER_COMAND.ADD_NOTNULL
                        ' The full type is restated because ALTER COLUMN replaces the column
                        ' definition. It is built from a copy without the UNIQUE and NOT NULL flags,
                        ' as ALTER COLUMN takes no constraint and NOT NULL is added once here.
                        sql.AppendLine(" ALTER COLUMN " & fld.Name & " " & C_NewField.GetQueryTypeString(New C_NewField(fld.Name, fld.StructType, fld.Length, fld.DotLength), dbtype) & " NOT NULL")
                End Select
                ret.Add(sql.ToString)
            Next
            Return ret
        Catch ex As Exception
            ' On any exception the caller gets Nothing instead of a partial list.
            Return Nothing
        End Try
    End Function
End Class

''' <summary>
''' Describes one column: its name, type, size and flags, read by C_TableManager when it builds SQL.
''' </summary>
Public Class C_NewField

    Public Enum TYPE

        INT     '整数型(-2^31 ～ 2^31 - 1)
        SINT    '整数型(-2^15 ～ 2^15 - 1)
        BINT    '整数型(-2^63 ～ 2^63 - 1)
        TINT    '整数型(0 ～ 255)

        DEC     '浮動小数点数(-2^38 ～ + 2^38 - 1)
        NUM     '浮動小数点数(-2^38 ～ + 2^38 - 1)  
        MONEY   '通貨

        BIT     '1/0

        REAL    '浮動小数点数
        FLOAT   '2進数

        CHR     '固定長文字列(2Gまで設定可だが8000以内推奨) 
        VCHR    '可変長文字列(2Gまで設定可だが8000以内推奨) maxで最大サイズ
        NCHR    'Unicodeデータ，固定長文字列(2Gまで設定可だが4000以内推奨)
        NVCHR   'Unicodeデータ，可変長文字列(2Gまで設定可だが4000以内推奨)

        DATEONLY    '日付データ
        DATETIME    '日付データ

        BIN     'バイナリデータ(2Gまで設定可だが8000以内推奨)
        VBIN    '可変長バイナリデータ(2Gまで設定可だが8000以内推奨)
    End Enum

    Public Name As String
    Public StructType As C_NewField.TYPE
    ''' <summary>
    ''' A Length above 1 adds a size suffix. A Length of 9999 or more becomes MAX when DotLength is
    ''' 0.
    ''' </summary>
    Public Length As Integer
    ''' <summary>
    ''' A DotLength of 1 or more is written as a second size argument. For example, DEC with Length
    ''' 10 and DotLength 2 gives DECIMAL(10, 2).
    ''' </summary>
    Public DotLength As Integer
    Public IsPrimary As Boolean
    Public IsUnique As Boolean
    Public IsNotNull As Boolean

    ''' <summary>
    ''' Assigning Name to itself leaves it Nothing. The other defaults match the optional defaults
    ''' of the parameterized constructor.
    ''' </summary>
    Public Sub New()
        Me.Name = Name
        Me.StructType = C_NewField.TYPE.INT
        Me.Length = 1
        Me.DotLength = 0
        Me.IsPrimary = False
        Me.IsUnique = False
        Me.IsNotNull = False
    End Sub

    Public Sub New(ByVal nameIn As String, ByVal type As C_NewField.TYPE, Optional ByVal len As Integer = 1, Optional ByVal dlen As Integer = 0, Optional ByVal ispkey As Boolean = False, Optional ByVal isuniq As Boolean = False, Optional ByVal isnotnull As Boolean = False)
        Try
            Me.Name = nameIn
            Me.StructType = type
            Me.Length = len
            Me.DotLength = dlen
            Me.IsPrimary = ispkey
            Me.IsUnique = isuniq
            Me.IsNotNull = isnotnull
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps each TYPE to a SQL keyword. Only CHR, VCHR and DATEONLY depend on dbtype: SDF gives
    ''' NCHAR, NVARCHAR and DATETIME, while MDF and the two OLEDB types give CHAR, VARCHAR and DATE.
    ''' </summary>
    Public Shared Function TypeToString(ByVal type As C_NewField.TYPE, Optional ByVal dbtype As TcDbClass.FILETYPE = TcDbClass.FILETYPE.MDF) As String
        Select Case type
            Case C_NewField.TYPE.INT
                Return "INT"
            Case C_NewField.TYPE.BINT
                Return "BIGINT"
            Case C_NewField.TYPE.TINT
                Return "TINYINT"
            Case C_NewField.TYPE.CHR
                ' For a FILETYPE not listed, this inner Select matches nothing, and control falls
                ' through to the empty-string return.
                Select Case dbtype
                    Case TcDbClass.FILETYPE.SDF
                        Return "NCHAR"
                    Case TcDbClass.FILETYPE.MDF, TcDbClass.FILETYPE.OLEDB_XLS, TcDbClass.FILETYPE.OLEDB_CSV
                        Return "CHAR"
                End Select
            Case C_NewField.TYPE.NCHR
                Return "NCHAR"
            Case C_NewField.TYPE.VCHR
                Select Case dbtype
                    Case TcDbClass.FILETYPE.SDF
                        Return "NVARCHAR"
                    Case TcDbClass.FILETYPE.MDF, TcDbClass.FILETYPE.OLEDB_XLS, TcDbClass.FILETYPE.OLEDB_CSV
                        Return "VARCHAR"
                End Select
            Case C_NewField.TYPE.NVCHR
                Return "NVARCHAR"
            Case C_NewField.TYPE.DEC
                Return "DECIMAL"
            Case C_NewField.TYPE.NUM
                Return "NUMERIC"
            Case C_NewField.TYPE.REAL
                Return "REAL"
            Case C_NewField.TYPE.FLOAT
                Return "FLOAT"
            Case C_NewField.TYPE.DATEONLY
                Select Case dbtype
                    Case TcDbClass.FILETYPE.SDF
                        Return "DATETIME"
                    Case TcDbClass.FILETYPE.MDF, TcDbClass.FILETYPE.OLEDB_XLS, TcDbClass.FILETYPE.OLEDB_CSV
                        Return "DATE"
                End Select
            Case C_NewField.TYPE.DATETIME
                Return "DATETIME"
            Case C_NewField.TYPE.BIN
                Return "BINARY"
            Case C_NewField.TYPE.VBIN
                Return "VARBINARY"
            Case C_NewField.TYPE.SINT
                Return "SMALLINT"
            Case C_NewField.TYPE.BIT
                Return "BIT"
            Case C_NewField.TYPE.MONEY
                Return "MONEY"
        End Select
        ' A TYPE or dbtype combination with no match returns "", which leaves the column with no
        ' type keyword.
        Return ""
    End Function

    Public Shared Function GetQueryTypeString(ByVal fld As C_NewField, Optional ByVal dbtype As TcDbClass.FILETYPE = TcDbClass.FILETYPE.MDF) As String
        Dim sql As New StringBuilder
        sql.Append(TypeToString(fld.StructType, dbtype))
        ' A Length of 1 or less adds no suffix, so INT stays plain. VCHR with Length 50 gives
        ' VARCHAR(50), and with Length 10000 and DotLength 0 it gives VARCHAR(MAX).
        If fld.Length > 1 Then
            If fld.Length >= 9999 Then
                If fld.DotLength >= 1 Then
                    sql.Append("(" & fld.Length & ", " & fld.DotLength & ")")
                Else
                    sql.Append("(MAX)")
                End If
            Else
                If fld.DotLength >= 1 Then
                    sql.Append("(" & fld.Length & ", " & fld.DotLength & ")")
                Else
                    sql.Append("(" & fld.Length & ")")
                End If
            End If
        End If
        ' UNIQUE and NOT NULL come after the size, making the result a complete column definition
        ' for CREATE or ADD.
        If fld.IsUnique Then
            sql.Append(" UNIQUE")
        End If
        If fld.IsNotNull Then
            sql.Append(" NOT NULL")
        End If
        Return sql.ToString
    End Function

End Class
