''' <summary>拡張ComboBox</summary>
Public Class ExComboBox

    ''' <summary>
    ''' Holds the ListData items that are bound as the inner ComboBox's DataSource. ItemList returns
    ''' this same object.
    ''' </summary>
    Private _list As ArrayList = New ArrayList
    ''' <summary>
    ''' True only while AddList or SetupComboBox is rebinding the inner ComboBox. The Finally block
    ''' in SetupComboBox resets it even when that method throws.
    ''' </summary>
    Private _IsDataSetting As Boolean = False

#Region "props"
    ''' <summary>選択項目を取得/設定</summary>
    <System.ComponentModel.Description("選択項目を取得/設定")> _
    Public Property SelectedItem() As Object
        Get
            Return uconComboBox.SelectedItem
        End Get
        Set(ByVal value As Object)
            uconComboBox.SelectedItem = value
        End Set
    End Property
    ''' <summary>選択値を取得/設定</summary>
    <System.ComponentModel.Description("選択値を取得/設定")> _
    Public Property SelectedValue() As Object
        Get
            Return uconComboBox.SelectedValue
        End Get
        Set(ByVal value As Object)
            uconComboBox.SelectedValue = value
        End Set
    End Property
    ''' <summary>選択Indexを取得/設定</summary>
    <System.ComponentModel.Description("選択Indexを取得/設定")> _
    Public Property SelectedIndex() As Integer
        Get
            Return uconComboBox.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            uconComboBox.SelectedIndex = value
        End Set
    End Property
    ''' <summary>選択テキストを取得/設定</summary>
    <System.ComponentModel.Description("選択テキストを取得/設定")> _
    Public ReadOnly Property SelectedText() As String
        Get
            ' ListData items give their display text, strings come back as they are, and any other
            ' item goes through ToString; no selected item gives "".
            If TypeOf (uconComboBox.SelectedItem) Is ListData Then
                Return CType(uconComboBox.SelectedItem, ListData).ToString
            Else
                If TypeOf (uconComboBox.SelectedItem) Is String Then
                    Return uconComboBox.SelectedItem
                Else
                    Return Convert.ToString(uconComboBox.SelectedItem)
                End If
            End If
        End Get
    End Property
    ''' <summary>テキスト入力エリア</summary>
    <System.ComponentModel.Description("テキスト入力エリアです")> _
    Public Overrides Property Text() As String
        Get
            Return uconComboBox.Text
        End Get
        Set(ByVal value As String)
            ' Both the control's own Text and the inner ComboBox are set so they agree, but the
            ' getter reads only the inner ComboBox.
            MyBase.Text = value
            uconComboBox.Text = value
        End Set
    End Property
    ''' <summary>ListDataクラスオブジェクトのArrayListを設定・取得します</summary>
    <System.ComponentModel.Description("ListDataクラスオブジェクトのArrayListを設定・取得します")> _
      Public Property ItemList() As ArrayList
        Get
            Return _list
        End Get
        Set(ByVal value As ArrayList)
            ' Nothing unbinds the ComboBox but leaves _list as it was, so the getter still returns
            ' the previous list.
            If value Is Nothing Then
                uconComboBox.DataSource = Nothing
                Return
            End If
            ' An empty list is ignored: neither _list nor the DataSource changes.
            If value.Count > 0 Then
                ' Only the first element is checked. Nothing there raises the "No ListData"
                ' exception, and an element of another type fails inside CType with
                ' InvalidCastException.
                If CType(value(0), ListData) Is Nothing Then
                    Throw New Exception("No ListData Class in ArrayList")
                Else
                    AddList(value)
                End If
            End If
        End Set
    End Property
#End Region

    ''' <summary>選択変更時</summary>
    Public Event ExSelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>テキスト変更時</summary>
    Public Event ExTextChanged(ByVal sender As Object, ByVal e As EventArgs)
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    ''' <summary>
    ''' The inner ComboBox is passed on as sender, so handlers receive it and not the ExComboBox.
    ''' </summary>
    Private Sub uconComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles uconComboBox.SelectionChangeCommitted
        RaiseEvent ExSelectionChangeCommitted(sender, e)
    End Sub
    Private Sub uconComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uconComboBox.TextChanged
        RaiseEvent ExTextChanged(sender, e)
    End Sub
    ''' <summary>ListBoxに連想配列を設定する。</summary>
    Private Sub AddList(ByVal list As ArrayList)
        _IsDataSetting = True
        ' The caller's ArrayList object itself becomes _list. Later changes the caller makes to it
        ' affect ItemList too.
        Me._list = list
        Me.uconComboBox.DataSource = Me._list
        ' DisplayMember and ValueMember are set after DataSource and take the names of ListData's
        ' properties, so binding shows ItemDisplay and returns ItemValue as SelectedValue.
        Me.uconComboBox.DisplayMember = ExComboBox.ListData.ItemDisplayName
        Me.uconComboBox.ValueMember = ExComboBox.ListData.ItemValueName
        _IsDataSetting = False
    End Sub

    ''' <summary>ListBoxを初期設定する。</summary>
    Public Sub SetupComboBox(ByVal dbc As TcDbClass, ByVal tblName As String,
                             ByVal displayName As String, ByVal valueName As String,
                             Optional ByVal where As String = "", Optional ByVal isTopSpace As Boolean = False)
        Dim ds As DataSet
        Dim litem As ListData
        Try
            _IsDataSetting = True
            ' The existing list is cleared in place. If the query returns nothing, the exception
            ' below leaves _list empty.
            _list.Clear()
            ' The where argument is appended verbatim and must carry its own WHERE keyword. For
            ' example, the values "name", "code", "tbl" and "WHERE a=1" give "SELECT name,code
            ' FROM tbl WHERE a=1". Column 0 is then the display and column 1 the value.
            ds = dbc.SelectData("SELECT " & displayName & "," & valueName & " FROM " & tblName & " " & where, TcDbClass.FILETYPE.SDF)

            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                litem = New ListData
                ' The blank first entry has "" as both text and value, so the user can choose no
                ' value.
                If isTopSpace Then
                    litem.ItemDisplay = ""
                    litem.ItemValue = ""
                    _list.Add(litem)
                End If
                For Each r As DataRow In ds.Tables(0).Rows
                    litem = New ListData
                    ' A NULL display becomes "", while the value column is copied as it is, DBNull
                    ' included.
                    litem.ItemDisplay = If(IsDBNull(r(0)), "", r(0))
                    litem.ItemValue = r(1)
                    _list.Add(litem)
                Next

                Me.uconComboBox.DataSource = Nothing '値更新には一度NothingにしてからでないとValueMember変更時にエラーに成る。
                Me.uconComboBox.DataSource = _list

                Me.uconComboBox.DisplayMember = ExComboBox.ListData.ItemDisplayName
                Me.uconComboBox.ValueMember = ExComboBox.ListData.ItemValueName
            Else
                Throw New Exception("No Data in DataBase")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success and on failure, so the flag never stays True after this method.
            _IsDataSetting = False
        End Try
    End Sub

    ''' <summary>ComboBox用内部クラス</summary>
    Public Class ListData
        Private _display As String
        Private _itemValue As Object
        ''' <summary>表示テキストエリア</summary>
        <System.ComponentModel.Description("表示テキストエリアです")> _
   Public Property ItemDisplay() As String
            Get
                Return _display
            End Get
            Set(ByVal val As String)
                _display = val
            End Set
        End Property
        ''' <summary>値エリア</summary>
        <System.ComponentModel.Description("選択値エリアです")> _
 Public Property ItemValue() As Object
            Get
                Return _itemValue
            End Get
            Set(ByVal val As Object)
                _itemValue = val
            End Set
        End Property
        ''' <summary>表示テキストオーバロード設定</summary>
        <System.ComponentModel.Description("表示テキストをオーバロード表示します")> _
        Public Overrides Function ToString() As String
            ' ItemDisplay left as Nothing makes this throw NullReferenceException.
            Return ItemDisplay.ToString
        End Function
        ''' <summary>
        ''' These strings must match the property names ItemDisplay and ItemValue exactly. Renaming
        ''' either property without changing these breaks DisplayMember and ValueMember binding.
        ''' </summary>
        Public Shared Function ItemDisplayName() As String
            Return "ItemDisplay"
        End Function

        Public Shared Function ItemValueName() As String
            Return "ItemValue"
        End Function

    End Class

End Class
