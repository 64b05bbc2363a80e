''' <summary>
''' クリップボード監視
''' </summary>
''' <remarks>
''' Windows' clipboard viewer chain (SetClipboardViewer and WM_DRAWCLIPBOARD) can't be had under
''' Mono, so the clipboard is polled instead: a Windows Forms timer, which ticks on the UI thread,
''' reads it while the owner form's window exists and compares it with what was last seen.
''' A change raises ClipboardHandler with the clipboard's file drop list, or else its text; an
''' emptied clipboard raises nothing. What is on the clipboard when watching starts counts as seen.
''' The program's own writes are not reported: those made through Clipboard (below) and those that
''' the ClipboardHandler handlers make are taken as seen at once.
''' </remarks>
Public Class MyClipboardViewer

    ''' <summary>クリップボード変更イベント</summary>
    Public Event ClipboardHandler As cbEventHandler

    ''' <summary>監視間隔(ミリ秒)</summary>
    Private Const WATCH_INTERVAL As Integer = 500

    ''' <summary>
    ''' What was last seen on the clipboard, as TryRead's sig gives it. Shared, because Clipboard
    ''' records the program's own writes here for every viewer.
    ''' </summary>
    Private Shared _lastSeen As String = ""

    Private WithEvents _timer As System.Windows.Forms.Timer

    ''' <summary>True while the handlers run, so that a tick inside them (a modal dialog keeps the
    ''' timer ticking) does nothing.</summary>
    Private _isRaising As Boolean = False

    ''' <summary>コンストラクタ</summary>
    ''' <param name="owner">監視するフォーム：そのウィンドウがある間だけ監視する</param>
    Public Sub New(ByVal owner As Form)
        _timer = New System.Windows.Forms.Timer()
        _timer.Interval = WATCH_INTERVAL

        AddHandler owner.HandleCreated, AddressOf owner_HandleCreated
        AddHandler owner.HandleDestroyed, AddressOf owner_HandleDestroyed
        If owner.IsHandleCreated Then
            Call StartWatch()
        End If
    End Sub

    Private Sub owner_HandleCreated(ByVal sender As Object, ByVal e As EventArgs)
        Call StartWatch()
    End Sub

    Private Sub owner_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs)
        _timer.Stop()
    End Sub

    ''' <summary>監視開始：今のクリップボードの内容は変更として扱わない</summary>
    Private Sub StartWatch()
        Call TakeAsSeen()
        _timer.Start()
    End Sub

    Private Sub _timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        If _isRaising Then Return

        Dim ev As ClipboardEventArgs = Nothing
        Dim sig As String = Nothing
        If Not TryRead(ev, sig) Then Return
        If sig = _lastSeen Then Return
        _lastSeen = sig

        If ev Is Nothing Then Return

        _isRaising = True
        Try
            RaiseEvent ClipboardHandler(Me, ev)
        Finally
            ' What the handlers put on the clipboard is the program's own.
            Call TakeAsSeen()
            _isRaising = False
        End Try
    End Sub

    ''' <summary>
    ''' Takes what is on the clipboard now as seen, so that the next tick does not report it.
    ''' Clipboard calls this after each write of the program.
    ''' </summary>
    Friend Shared Sub TakeAsSeen()
        Dim ev As ClipboardEventArgs = Nothing
        Dim sig As String = Nothing
        If TryRead(ev, sig) Then
            _lastSeen = sig
        End If
    End Sub

    ''' <summary>
    ''' Reads the clipboard: ev gets its file drop list, or else its text, or Nothing when it holds
    ''' neither; sig gets a string that differs when the content differs. False when the clipboard
    ''' could not be read (another program holds it): nothing is known then.
    ''' </summary>
    Friend Shared Function TryRead(ByRef ev As ClipboardEventArgs, ByRef sig As String) As Boolean
        Try
            ' One read of the whole clipboard: under Mono each Clipboard call asks the owner for
            ' every format again. Nothing means an empty clipboard.
            Dim data As IDataObject = System.Windows.Forms.Clipboard.GetDataObject()
            ev = Nothing
            sig = ""
            If data Is Nothing Then Return True

            If data.GetDataPresent(DataFormats.FileDrop) Then
                ' Windows gives the list as String(); Mono, for the program's own write, as the
                ' StringCollection that was written.
                Dim files As New Specialized.StringCollection()
                Dim raw As Object = data.GetData(DataFormats.FileDrop)
                If TypeOf raw Is String() Then
                    files.AddRange(DirectCast(raw, String()))
                ElseIf TypeOf raw Is Specialized.StringCollection Then
                    For Each filePath As String In DirectCast(raw, Specialized.StringCollection)
                        files.Add(filePath)
                    Next
                End If
                If files.Count > 0 Then
                    Dim paths(files.Count - 1) As String
                    files.CopyTo(paths, 0)
                    ev = New ClipboardEventArgs(files)
                    sig = "F:" & String.Join(vbLf, paths)
                    Return True
                End If
            End If
            If data.GetDataPresent(DataFormats.UnicodeText) Then
                Dim text As String = TryCast(data.GetData(DataFormats.UnicodeText), String)
                If text IsNot Nothing AndAlso text.Length > 0 Then
                    ev = New ClipboardEventArgs(text)
                    sig = "T:" & text
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

''' <summary>
''' クリップボード書込(プログラム自身の書込を監視対象外にする)
''' </summary>
''' <remarks>
''' The program's code writes the clipboard as Clipboard.SetText and Clipboard.Clear. Inside the
''' program's namespace that name finds this class before System.Windows.Forms.Clipboard, so each
''' write goes to the real clipboard and is then taken as seen by MyClipboardViewer, which does not
''' report it as a change. Reads pass straight through.
''' </remarks>
Public NotInheritable Class Clipboard

    Private Sub New()
    End Sub

    ''' <summary>テキストを書き込む</summary>
    Public Shared Sub SetText(ByVal text As String)
        System.Windows.Forms.Clipboard.SetText(text)
        MyClipboardViewer.TakeAsSeen()
    End Sub

    ''' <summary>ファイルドロップリストを書き込む</summary>
    Public Shared Sub SetFileDropList(ByVal filePaths As Specialized.StringCollection)
        System.Windows.Forms.Clipboard.SetFileDropList(filePaths)
        MyClipboardViewer.TakeAsSeen()
    End Sub

    ''' <summary>クリップボードを空にする</summary>
    Public Shared Sub Clear()
        System.Windows.Forms.Clipboard.Clear()
        MyClipboardViewer.TakeAsSeen()
    End Sub

    ''' <summary>テキストがあるか</summary>
    Public Shared Function ContainsText() As Boolean
        Return System.Windows.Forms.Clipboard.ContainsText()
    End Function

    ''' <summary>テキストを読み込む</summary>
    Public Shared Function GetText() As String
        Return System.Windows.Forms.Clipboard.GetText()
    End Function

End Class
