' Fills a key-choice dialog from the T_PASSLIST table and reports the user's choice through
' DialogResult. The constructor's isEnc flag picks one of two queries: encryption reads every
' T_PASSLIST row, and decryption joins T_PASSLIST to T_GRPKEY. Either way, each row becomes a
' display/value pair in ecmbGroupKey. A missing or empty result makes the constructor throw, so no
' instance exists without at least one choice.
Option Explicit On
Public Class D_GroupKeySelect

    Dim _ds As DataSet
    Dim _config As C_config


    ''' <summary>
    ''' isEnc defaults to True, so a plain New D_GroupKeySelect() opens in encryption mode.
    ''' </summary>
    Public Sub New(Optional ByVal isEnc As Boolean = True)
        
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _config = New C_config()

        ' パスリストに登録されたレコードを取得
        Dim db As New GarvaNex.Common.TcDbClassLite(M_common.CONNECTION_STRING, "T_PASSLIST")
        If isEnc = True Then
            cbxIsUsePersonalKey.Visible = False
            '種別：暗号化
            '   ０．グループが一つもない場合は、暗号化不可とする。

            _ds = db.SelectData("SELECT * FROM T_PASSLIST")
            ' Nothing and zero rows lead to the same exception, so an empty T_PASSLIST blocks
            ' encryption.
            If (Not _ds Is Nothing) AndAlso (_ds.Tables(0).Rows.Count > 0) Then
                Dim listItems As New ArrayList
                'データを再集約して表示リストにセット
                For Each row As DataRow In _ds.Tables(0).Rows
                    Dim objData As New GarvaNex.Common.TcUserControl.ExComboBox.ListData
                    ' Columns come by position from SELECT *, so the list depends on the table's
                    ' column order: index 1 is shown and index 2 is kept as a string value.
                    objData.ItemDisplay = row(1)
                    objData.ItemValue = CStr(row(2))
                    listItems.Add(objData)
                Next
                ecmbGroupKey.ItemList = listItems
            Else
                '取得できない
                Throw New Exception("DBエラー")
            End If

        Else
            '種別：復号化
            '   ０．どのグループに登録されているかを明示する。
            '   １．個人鍵でもＯＫ
            cbxIsUsePersonalKey.Visible = True
            ' The inner join keeps only entries that have a T_GRPKEY row, and an entry with two
            ' key rows appears twice.
            _ds = db.SelectData("SELECT pl_comment, gk_key_private FROM T_PASSLIST INNER JOIN T_GRPKEY ON gk_pl_id=pl_id")
            If (Not _ds Is Nothing) AndAlso (_ds.Tables(0).Rows.Count > 0) Then
                Dim listItems As New ArrayList
                'データを再集約して表示リストにセット
                For Each row As DataRow In _ds.Tables(0).Rows
                    Dim objData As New GarvaNex.Common.TcUserControl.ExComboBox.ListData
                    ' Positions follow the explicit column list: pl_comment is shown and
                    ' gk_key_private is the value.
                    objData.ItemDisplay = row(0)
                    objData.ItemValue = CStr(row(1))
                    listItems.Add(objData)
                Next
                ecmbGroupKey.ItemList = listItems
            Else
                '取得できない
                Throw New Exception("DBエラー")
            End If

        End If

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close lets the caller tell OK from Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub D_GroupKeySelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
