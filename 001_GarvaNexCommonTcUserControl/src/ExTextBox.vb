' A user control that wraps an inner text box (uconTextBox). In numeric mode it limits typed keys
' and reformats the text when focus moves, and with byte checking on it rejects keys that would
' push the Shift-JIS byte count past ByteSize. The inner box's KeyPress, LostFocus and GotFocus
' are re-raised as ExKeyPress, ExLostFocus and ExGotFocus, and the key and lost-focus handlers
' below subscribe to those re-raised events, so the filtering runs through that relay. TextValue
' holds the raw text from the last Text set or focus loss, while Text always reads the inner box.
Option Explicit On
Option Strict On

Imports System
Imports System.Text

Public Class ExTextBox

#Region "イベント宣言"
    'ここから下に定義したイベントをUserControlに書く
    Public Event ExKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Event ExLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ExGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "プロパティ宣言"
    '編集テキストバッファ
    Private _TextValue As String

    '文字バイトチェック
    Private _IsByteCheck As Boolean
    '数値のみ入力チェック
    Private _IsNumOnly As Boolean
    '文字バイト数設定
    Private _ByteSize As Long

    '数値フォーマット設定
    Private _TextFormat As String
#End Region

    'イベントの中継(ムダ処理ですがTcTextBoxとの統一性を考慮)
    Private Sub uconTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles uconTextBox.KeyPress
        ' The same KeyPressEventArgs is passed on, so when ExTextBox_KeyPress sets e.Handled, the
        ' key is also suppressed in the inner box.
        RaiseEvent ExKeyPress(sender, e)
    End Sub
    'イベントの中継(ムダ処理ですがTcTextBoxとの統一性を考慮)
    Private Sub uconTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles uconTextBox.LostFocus
        RaiseEvent ExLostFocus(sender, e)
    End Sub
    'イベントの中継(ムダ処理ですがTcTextBoxとの統一性を考慮)
    Private Sub uconTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles uconTextBox.GotFocus
        RaiseEvent ExGotFocus(sender, e)
    End Sub


#Region "プロパティ設定"
    ''' <summary>
    ''' The setter writes the base control, the inner box and the buffer together, so TextValue
    ''' matches at once. The getter reads the inner box, so it shows unsaved typing that TextValue
    ''' only picks up on focus loss.
    ''' </summary>
    <System.ComponentModel.Description("テキスト入力エリアです")> _
    Overloads Overrides Property Text() As String
        Get
            Return Me.uconTextBox.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            Me.uconTextBox.Text = value
            Me._TextValue = value
        End Set
    End Property
    <System.ComponentModel.Description("テキスト値エリアです")> _
    ReadOnly Property TextValue() As String
        Get
            Return Me._TextValue
        End Get
    End Property
    <System.ComponentModel.Description("バイトチェック有無を指定します")> _
    <System.ComponentModel.Category("Behavior")> _
    Public Property IsByteCheck() As Boolean
        Get
            Return Me._IsByteCheck
        End Get
        Set(ByVal value As Boolean)
            Me._IsByteCheck = value
        End Set
    End Property
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.Description("数値(マイナス含)のみかを指定します。" & vbCrLf & _
                                       "TextFormat設定時の丸めは、四捨五入です。")> _
    Public Property IsNumOnly() As Boolean
        Get
            Return Me._IsNumOnly
        End Get
        Set(ByVal value As Boolean)
            Me._IsNumOnly = value
            '数値入力ならテキスト表示を右寄せに
            If value = True Then
                Me.uconTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            Else
                Me.uconTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            End If

        End Set
    End Property
    <System.ComponentModel.Description("バイトサイズを指定します")> _
    <System.ComponentModel.Category("Behavior")> _
    Public Property [ByteSize]() As Long
        Get
            Return Me._ByteSize
        End Get
        Set(ByVal value As Long)
            Me._ByteSize = value
        End Set
    End Property

    <System.ComponentModel.Description("Textの数値フォーマットを指定します。" & vbCrLf & _
                                       "IsNumOnlyがTrueのとき有効です。" & vbCrLf & _
                                        "小数も指定できます。")> _
    <System.ComponentModel.Category("Format")> _
    Public Property TextFormat() As String
        Get
            Return Me._TextFormat
        End Get
        Set(ByVal value As String)
            Me._TextFormat = value
        End Set
    End Property
#End Region

    Public Sub New()
        '必ず通すインスタンスの初期化
        InitializeComponent()
        '入力パターンチェック
        If Me.IsNumOnly = True Then
            Me.uconTextBox.Text = "0"
        End If

    End Sub

#Region "プライベートメソッド"
    'テキストボックスへ入力するキーイベントの制限
    Private Sub ExTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.ExKeyPress
        If Me.IsNumOnly = True Then
            ' Digits, Backspace, "-" and "." pass, and every other key is dropped. Neither the
            ' position nor the repetition of "-" and "." is checked here, and text that ends up
            ' non-numeric is left as typed by the focus handlers.
            If Not IsNumeric(e.KeyChar) And Not e.KeyChar.Equals(Microsoft.VisualBasic.ChrW(System.Windows.Forms.Keys.Back)) And Not e.KeyChar.ToString.Equals("-") And Not e.KeyChar.ToString.Equals(".") Then
                e.Handled = True
            End If
            
        End If
        Dim enc As System.Text.Encoding
        If Me.IsByteCheck = True Then 'バイトチェックが指定されたら
            enc = System.Text.Encoding.GetEncoding("Shift-Jis") 'シフトJISとしてイメージ
            ' The byte check runs even after the numeric check has set Handled. It counts the
            ' whole trimmed text plus the new key. For example, with ByteSize 4 and text "ab" (2
            ' bytes), one full-width character (2 bytes) brings the total to 4 and is accepted,
            ' but a following "c" makes 5 and is rejected. Backspace is always let through.
            If enc.GetByteCount(Me.uconTextBox.Text.Trim) + enc.GetByteCount(e.KeyChar.ToString) > Me._ByteSize And Not e.KeyChar.Equals(Microsoft.VisualBasic.ChrW(System.Windows.Forms.Keys.Back)) Then 'キー入力でバイト数を超える場合は入力を無効にする
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextValue keeps the raw typed text, not the formatted display. For example, with TextFormat
    ''' "#,##0.00" and input "1234.5", the box shows "1,234.50" while TextValue stays "1234.5".
    ''' Empty input shows "0.00" and leaves TextValue empty.
    ''' </summary>
    Private Sub ExTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ExLostFocus
        'フォーカスを失ったときの処理
        '編集バッファに転記
        Me._TextValue = Me.uconTextBox.Text
        '数値編集の場合(数値にならない入力はそのまま)
        If Me.IsNumOnly = True AndAlso IsNumeric(Null2Zero(Me.TextValue)) Then
            '数値の表示を整える
            Me.uconTextBox.Text = CDec(Null2Zero(Me.TextValue)).ToString(Me.TextFormat)
        End If
    End Sub

    ''' <summary>
    ''' Converting back through Decimal removes grouping and leading zeros but keeps the decimal
    ''' scale. For example, under comma grouping "1,234.50" becomes "1234.50", and "007" becomes
    ''' "7".
    ''' </summary>
    Private Sub ExTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles uconTextBox.GotFocus
        If Me.IsNumOnly = True AndAlso IsNumeric(Null2Zero(Me.uconTextBox.Text)) Then
            '数値からのゼロ埋めを削除します
            Me.uconTextBox.Text = CDec(Null2Zero(Me.uconTextBox.Text)).ToString
        End If
    End Sub
#End Region

#Region "プライベートファンクション"
    ''' <summary>
    ''' Turns input that the numeric conversions can't use into a numeric string. Nothing or ""
    ''' becomes "0", a lone "-" becomes "-0" and a lone "." becomes "0.", so these all end up
    ''' displayed as zero. Anything else is returned unchanged.
    ''' </summary>
    Private Function Null2Zero(ByVal inStr As String) As String
        If inStr Is Nothing Then
            Return "0"
        Else
            If inStr <> "" Then
                If inStr.Length = 1 And inStr = "-" Then
                    Return "-0"
                ElseIf inStr.Length = 1 And inStr = "." Then
                    Return "0."
                Else
                    Return inStr
                End If
            Else
                Return "0"
            End If
        End If
    End Function
#End Region

End Class
