' Encrypts a list of byte blocks with RSA inside a Windows Forms dialog. The work is split across
' one, two or four BackgroundWorker instances, chosen from the total data size and the configured
' thread mode. Each DoWork handler encrypts a contiguous index range of SRCLIST into its own list,
' and the first worker writes straight into _cutList. Every encrypted block is followed by a
' separator byte array. Workers 2 to 4 only store their progress in counters, which the first
' worker's progress handler adds into the label and bar. Whichever completion handler finds the
' other workers idle appends their lists to _cutList in worker order and sets the dialog result.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Threading

''' <summary>
''' Callers set EncodeProvider, SRCLIST and ObjectName before the form loads, because Load reads
''' SRCLIST and the name and every worker reads the provider. After the dialog closes with OK,
''' CUTLIST holds the joined result.
''' </summary>
Public Class D_BackgroundEncoding

    '暗号鍵プロバイダ
    Private _rsa As RSACryptoServiceProvider
    '元データ
    Private _srcList As List(Of Byte())
    '暗号化データ
    Private _cutList As ArrayList
    'オブジェクト名
    Private _name As String
    '平行処理結果格納先
    Private _cutList2, _cutList3, _cutList4 As ArrayList
    'バックグラウンドのカウンター
    Private _counter2, _counter3, _counter4 As Integer

    'マルチスレッド制御
    Private _IsMulti As Boolean
    ''' <summary>
    ''' Number of chunks SRCLIST is split into: 1, 2 or 4, set by Load before the workers that
    ''' depend on it start. Every worker divides by it to find its index range and its final
    ''' progress share, so it must not change while workers run.
    ''' </summary>
    Private _UseThreadNum As Integer

    '環境設定データ
    Private _config As C_config

    ''' <summary>
    ''' 暗号鍵プロバイダ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EncodeProvider() As RSACryptoServiceProvider
        Get
            Return _rsa
        End Get
        Set(ByVal value As RSACryptoServiceProvider)
            _rsa = value
        End Set
    End Property
    ''' <summary>
    ''' 元データ(暗号前)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SRCLIST() As List(Of Byte())
        Get
            ' Load sums the lengths of these blocks and the workers encrypt each block separately,
            ' so the list must be set, with no Nothing entries, before the form is shown.
            Return _srcList
        End Get
        Set(ByVal value As List(Of Byte()))
            _srcList = value
        End Set
    End Property
    ''' <summary>
    ''' 暗号化データ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CUTLIST() As ArrayList
        Get
            ' After a complete run it holds the encrypted blocks in source order, each followed by
            ' the UTF-8 bytes of the separator text except the last block. A failed worker sets it
            ' to Nothing, and Load replaces it with a new list each time the form loads.
            Return _cutList
        End Get
        Set(ByVal value As ArrayList)
            _cutList = value
        End Set
    End Property
    ''' <summary>
    ''' オブジェクト名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ObjectName() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' CancelAsync only sets CancellationPending; each worker sees it at the top of its next
        ' loop pass and exits, so a block already being encrypted still finishes.
        If bgwThread.IsBusy = True Then
            bgwThread.CancelAsync()
            bgwThread.Dispose()
        End If

        If bgwThread2.IsBusy = True Then
            bgwThread2.CancelAsync()
            bgwThread2.Dispose()
        End If

        If bgwThread3.IsBusy = True Then
            bgwThread3.CancelAsync()
            bgwThread3.Dispose()
        End If

        If bgwThread4.IsBusy = True Then
            bgwThread4.CancelAsync()
            bgwThread4.Dispose()
        End If

        Me.Close()
    End Sub

    Private Sub D_BackgroundEncoding_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A new C_config is created on each load; the size threshold check and GetThreadCnt
            ' below both read it.
            _config = New C_config
            'マルチスレッド制御
            _IsMulti = False
            ' Defaults for the single-worker path. The multi-worker branches below overwrite both
            ' before starting any worker, so worker 1 already sees the right divisor.
            _UseThreadNum = 1

            '暗号処理中
            pgbProc.Minimum = 0
            pgbProc.Maximum = 100
            pgbProc.Value = 0

            ' Only the first worker's list is created here. The others stay Nothing unless their
            ' worker is started, and JoinList skips lists that are Nothing.
            _cutList = New ArrayList
            _cutList2 = Nothing
            _cutList3 = Nothing
            _cutList4 = Nothing
            ' These hold the last progress value reported by workers 2 to 4 and are added to
            ' worker 1's value in the display, so they must restart at zero on each load.
            _counter2 = 0
            _counter3 = 0
            _counter4 = 0

            lblFileName.Text = _name
            Dim cnt As Integer = GetThreadCnt()
            Dim len As Long = 0

            ' The total byte count across all blocks is used only to choose between one worker and
            ' several.
            For Each d As Byte() In SRCLIST
                len += d.Length
            Next

            'Fileが設定値より小さい場合は指定スレッド【一旦１】
            If len >= _config.FILESIZETHRESHOLD * 1024 Then
                ' Example: with FILESIZETHRESHOLD 512 the limit is 524288 bytes. Data at or above
                ' that size uses the count from GetThreadCnt, and smaller data always uses one
                ' worker. A count of 3 is reduced to two workers, and any other value that is not
                ' 1, 2 or 3 falls to Case Else and starts four.
                Select Case cnt
                    Case 1
                        bgwThread.WorkerReportsProgress = True
                        bgwThread.WorkerSupportsCancellation = True
                        bgwThread.RunWorkerAsync()
                    Case 2, 3
                        '状態フラグ更新(マルチスレッド)
                        _IsMulti = True
                        ' Each worker's list is created just before that worker starts, so a
                        ' worker never writes to a list that is still Nothing.
                        _UseThreadNum = 2
                        bgwThread.WorkerReportsProgress = True
                        bgwThread.WorkerSupportsCancellation = True
                        bgwThread.RunWorkerAsync()
                        _cutList2 = New ArrayList
                        bgwThread2.WorkerReportsProgress = True
                        bgwThread2.WorkerSupportsCancellation = True
                        bgwThread2.RunWorkerAsync()
                    Case Else
                        '状態フラグ更新(マルチスレッド)
                        _IsMulti = True
                        _UseThreadNum = 4
                        bgwThread.WorkerReportsProgress = True
                        bgwThread.WorkerSupportsCancellation = True
                        bgwThread.RunWorkerAsync()
                        _cutList2 = New ArrayList
                        bgwThread2.WorkerReportsProgress = True
                        bgwThread2.WorkerSupportsCancellation = True
                        bgwThread2.RunWorkerAsync()
                        _cutList3 = New ArrayList
                        bgwThread3.WorkerReportsProgress = True
                        bgwThread3.WorkerSupportsCancellation = True
                        bgwThread3.RunWorkerAsync()
                        _cutList4 = New ArrayList
                        bgwThread4.WorkerReportsProgress = True
                        bgwThread4.WorkerSupportsCancellation = True
                        bgwThread4.RunWorkerAsync()
                End Select
            Else
                bgwThread.WorkerReportsProgress = True
                bgwThread.WorkerSupportsCancellation = True
                bgwThread.RunWorkerAsync()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#Region " バックグラウンドプロセス "

    ''' <summary>
    ''' バックグラウンド処理(1/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread.DoWork
        Try
            Dim bgwTask As BackgroundWorker = DirectCast(sender, BackgroundWorker)
            Dim endNum As Integer
            ' A single worker covers the whole list. Otherwise worker 1 takes indexes 0 to
            ' CInt(Count / n) - 1. CInt rounds halves to even, and the next worker's start uses
            ' the same rounding, so the ranges meet with no gap or overlap. For example, Count 10
            ' with four workers gives 0-1, 2-4, 5-7 and 8-9.
            If _UseThreadNum = 1 Then
                endNum = _srcList.Count - 1
            Else
                endNum = CInt(_srcList.Count / _UseThreadNum) - 1
            End If
            Dim rsa As RSACryptoServiceProvider = _rsa
            Dim returnByte1 As Byte()
            bgwTask.ReportProgress(0)
            Dim afterByteCnt As Integer = 1
            Dim afterPercent As Integer = 0
            Dim lastParam As Integer = 0

            For i As Integer = 0 To endNum
                ' Cancel_Button or a failed worker asks the others to stop.
                If bgwTask.CancellationPending Then Exit Sub
                ' With fOAEP True, Encrypt uses OAEP padding. Each block must fit the key's OAEP
                ' size limit; otherwise a CryptographicException sends control to the catch below.
                ' All workers use the one provider held in _rsa.
                returnByte1 = rsa.Encrypt(_srcList.Item(i), True)
                _cutList.Add(returnByte1)
                _cutList.Add(System.Text.Encoding.UTF8.GetBytes("_THIS_IS_SEPARATE_"))
                ' Progress is measured against the whole list, not this worker's range, so each
                ' worker only climbs to about its own share. Example: with Count 10 and two
                ' workers, worker 1 covers items 0-4 and reports 10, 20, 30, 40 and 50. The result
                ' is rounded to Integer on assignment, and a report is sent only when the value
                ' changes.
                afterPercent = afterByteCnt / _srcList.Count * 100
                If lastParam <> afterPercent Then
                    bgwTask.ReportProgress(afterPercent)
                    lastParam = afterPercent
                End If
                afterByteCnt += 1
            Next

            ' Worker 1 drops its trailing separator only when it is the sole worker. With more
            ' workers that separator stays, dividing its last block from the next worker's first
            ' block after JoinList.
            If _UseThreadNum = 1 Then
                '最後の区切りを削除
                _cutList.RemoveAt(_cutList.Count - 1)
            End If
            'バックグラウンドで暗号化終了で100%
            bgwTask.ReportProgress(100 / _UseThreadNum)
        Catch ex As Exception
            ' Abort marks the run as failed, and the completion handlers keep that value. Setting
            ' _cutList to Nothing makes JoinList do nothing, and any other busy worker is asked to
            ' stop.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            _cutList = Nothing
            'バックグラウンドで異常が発生した場合、全て中止
            If bgwThread2.IsBusy = True Then
                bgwThread2.CancelAsync()
            End If
            If bgwThread3.IsBusy = True Then
                bgwThread3.CancelAsync()
            End If
            If bgwThread4.IsBusy = True Then
                bgwThread4.CancelAsync()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' バックグラウンド処理(2/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread2.DoWork
        Try
            'CPU使用率100%を抑制するため100ms待機する
            Thread.Sleep(100)
            Dim bgwTask As BackgroundWorker = DirectCast(sender, BackgroundWorker)

            ' The start index uses the same halves-to-even rounding as worker 1's end. Example:
            ' Count 7 with two workers gives 7 / 2 = 3.5, which rounds to 4, so worker 1 covers
            ' 0-3 and this worker starts at 4.
            Dim startNum As Integer = _srcList.Count / _UseThreadNum
            ''2スレッドの場合は切り上げ(半端処理を含めるため)
            Dim endNum As Integer
            If _UseThreadNum = 2 Then
                ' With two workers this is the last chunk, so Math.Max stretches its end to Count
                ' - 1; for Count 7 both terms give 6. With four workers it ends at CInt(2 * Count
                ' / 4) - 1, which is 4 for Count 10.
                endNum = Math.Max(CInt((_srcList.Count * 2) / _UseThreadNum) - 1, _srcList.Count - 1)
            Else
                endNum = CInt((_srcList.Count * 2) / _UseThreadNum) - 1
            End If
            Dim rsa As RSACryptoServiceProvider = _rsa

            Dim returnByte1 As Byte()
            bgwTask.ReportProgress(0)
            Dim afterByteCnt As Integer = 1
            Dim afterPercent As Integer = 0
            Dim lastParam As Integer = 0

            For i As Integer = startNum To endNum
                If bgwTask.CancellationPending Then Exit Sub
                returnByte1 = rsa.Encrypt(_srcList.Item(i), True)
                _cutList2.Add(returnByte1)
                _cutList2.Add(System.Text.Encoding.UTF8.GetBytes("_THIS_IS_SEPARATE_"))
                afterPercent = afterByteCnt / _srcList.Count * 100

                If lastParam <> afterPercent Then
                    bgwTask.ReportProgress(afterPercent)
                    lastParam = afterPercent
                End If

                afterByteCnt += 1
            Next
            ' The trailing separator is removed only when this list is the last one joined, which
            ' is the two-worker case.
            If _UseThreadNum <= 2 Then
                '最後の区切りを削除
                _cutList2.RemoveAt(_cutList2.Count - 1)
            End If
            'バックグラウンドで暗号化終了で100%
            bgwTask.ReportProgress(100 / _UseThreadNum)
        Catch ex As Exception
            ' This is the same failure path as worker 1's, here cancelling workers 1, 3 and 4.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            _cutList = Nothing
            'バックグラウンドで異常が発生した場合、全て中止
            If bgwThread.IsBusy = True Then
                bgwThread.CancelAsync()
            End If
            If bgwThread3.IsBusy = True Then
                bgwThread3.CancelAsync()
            End If
            If bgwThread4.IsBusy = True Then
                bgwThread4.CancelAsync()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' バックグラウンド処理(3/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread3.DoWork
        Try
            'CPU使用率100%を抑制するため130ms待機する
            Thread.Sleep(130)
            Dim bgwTask As BackgroundWorker = DirectCast(sender, BackgroundWorker)

            ' This third chunk runs only with four workers and covers the rounded value of 2 *
            ' Count / 4 up to CInt(3 * Count / 4) - 1, for example 5 to 7 for Count 10. Its
            ' trailing separator is kept because worker 4's list follows it in JoinList.
            Dim startNum As Integer = ((_srcList.Count * 2) / _UseThreadNum)
            Dim endNum As Integer = CInt((_srcList.Count * 3) / _UseThreadNum) - 1
            Dim rsa As RSACryptoServiceProvider = _rsa

            Dim returnByte1 As Byte()
            bgwTask.ReportProgress(0)
            Dim afterByteCnt As Integer = 1
            Dim afterPercent As Integer = 0
            Dim lastParam As Integer = 0

            For i As Integer = startNum To endNum
                If bgwTask.CancellationPending Then Exit Sub
                returnByte1 = rsa.Encrypt(_srcList.Item(i), True)
                _cutList3.Add(returnByte1)
                _cutList3.Add(System.Text.Encoding.UTF8.GetBytes("_THIS_IS_SEPARATE_"))
                afterPercent = afterByteCnt / _srcList.Count * 100

                If lastParam <> afterPercent Then
                    bgwTask.ReportProgress(afterPercent)
                    lastParam = afterPercent
                End If

                afterByteCnt += 1
            Next

            'バックグラウンドで暗号化終了で100%
            bgwTask.ReportProgress(100 / _UseThreadNum)
        Catch ex As Exception
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            _cutList = Nothing
            'バックグラウンドで異常が発生した場合、全て中止
            If bgwThread2.IsBusy = True Then
                bgwThread2.CancelAsync()
            End If
            If bgwThread.IsBusy = True Then
                bgwThread.CancelAsync()
            End If
            If bgwThread4.IsBusy = True Then
                bgwThread4.CancelAsync()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' バックグラウンド処理(4/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread4_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread4.DoWork
        Try
            'CPU使用率100%を抑制するため160ms待機する
            Thread.Sleep(160)
            Dim bgwTask As BackgroundWorker = DirectCast(sender, BackgroundWorker)

            ' The start rounds 3 * Count / 4 the same way as worker 3's end, so 7.5 becomes 8 for
            ' Count 10. Math.Max makes this last chunk reach Count - 1, which is 9 in that
            ' example.
            Dim startNum As Integer = ((_srcList.Count * 3) / _UseThreadNum)
            Dim endNum As Integer
            If _UseThreadNum <= 4 Then
                endNum = Math.Max(CInt((_srcList.Count * 4) / _UseThreadNum) - 1, _srcList.Count - 1)
            Else
                endNum = CInt((_srcList.Count * 4) / _UseThreadNum) - 1
            End If
            Dim rsa As RSACryptoServiceProvider = _rsa

            Dim returnByte1 As Byte()
            bgwTask.ReportProgress(0)
            Dim afterByteCnt As Integer = 1
            Dim afterPercent As Integer = 0
            Dim lastParam As Integer = 0

            For i As Integer = startNum To endNum
                If bgwTask.CancellationPending Then Exit Sub
                returnByte1 = rsa.Encrypt(_srcList.Item(i), True)
                _cutList4.Add(returnByte1)
                _cutList4.Add(System.Text.Encoding.UTF8.GetBytes("_THIS_IS_SEPARATE_"))
                afterPercent = afterByteCnt / _srcList.Count * 100

                If lastParam <> afterPercent Then
                    bgwTask.ReportProgress(afterPercent)
                    lastParam = afterPercent
                End If

                afterByteCnt += 1
            Next

            '可変スレッド数処理の場合は、最後のセプレートを削除する
            If _UseThreadNum <= 4 Then
                _cutList4.RemoveAt(_cutList4.Count - 1)
            End If
            'バックグラウンドで暗号化終了で100%
            bgwTask.ReportProgress(100 / _UseThreadNum)
        Catch ex As Exception
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            _cutList = Nothing
            'バックグラウンドで異常が発生した場合、全て中止
            If bgwThread2.IsBusy = True Then
                bgwThread2.CancelAsync()
            End If
            If bgwThread3.IsBusy = True Then
                bgwThread3.CancelAsync()
            End If
            If bgwThread.IsBusy = True Then
                bgwThread.CancelAsync()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 進捗率(1/4)更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread.ProgressChanged
        '進捗表示
        Dim percent As Integer = _counter2 + _counter3 + _counter4 + e.ProgressPercentage
        ' ProgressChanged is raised on the form's thread, so only worker 1's reports refresh the
        ' label and bar, adding the stored shares of workers 2 to 4 to its own value. Math.Min
        ' keeps the bar within its Maximum of 100 whatever the summed shares come to.
        lblMessage.Text = "暗号化処理中(" & percent.ToString & "%)"
        pgbProc.Value = Math.Min(percent, 100)
    End Sub

    ''' <summary>
    ''' 進捗率(2/4)更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread2_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread2.ProgressChanged
        '進捗表示
        _counter2 = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' 進捗率(3/4)更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread3_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread3.ProgressChanged
        '進捗表示
        _counter3 = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' 進捗率(4/4)更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread4_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread4.ProgressChanged
        '進捗表示
        _counter4 = e.ProgressPercentage
    End Sub


    ''' <summary>
    ''' バックグラウンド終了(1/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread.RunWorkerCompleted
        '全てのプロセスが終了していない状況で
        If bgwThread2.IsBusy = False And bgwThread3.IsBusy = False And bgwThread4.IsBusy = False Then
            '終了処理
            JoinList()
            ' Only the handler that finds the other three workers idle joins the lists. Workers
            ' that never started count as idle, so a single-worker run joins here. When the form
            ' is shown with ShowDialog, setting DialogResult closes it. A failed worker has already
            ' set Abort, and Cancel_Button sets Cancel; those results stay.
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' バックグラウンド終了(2/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread2.RunWorkerCompleted
        '全てのプロセスが終了していない状況で
        If bgwThread.IsBusy = False And bgwThread3.IsBusy = False And bgwThread4.IsBusy = False Then
            '終了処理
            JoinList()
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' バックグラウンド終了(3/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread3.RunWorkerCompleted
        '全てのプロセスが終了していない状況で
        If bgwThread.IsBusy = False And bgwThread2.IsBusy = False And bgwThread4.IsBusy = False Then
            '終了処理
            JoinList()
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' バックグラウンド終了(4/4)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwThread4_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread4.RunWorkerCompleted
        '全てのプロセスが終了していない状況で
        If bgwThread.IsBusy = False And bgwThread2.IsBusy = False And bgwThread3.IsBusy = False Then
            '終了処理
            JoinList()
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' List統合処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JoinList()
        '2つ目～以降のスレッドのデータを_cutList1に統合
        ' A failed worker has set _cutList to Nothing, and then there is nothing to join.
        If _cutList Is Nothing Then
            Exit Sub
        End If
        ' Lists are appended in worker order 2, 3, 4, which follows index order in SRCLIST, so the
        ' joined _cutList keeps the source order of the blocks.
        If _cutList2 IsNot Nothing Then
            For Each b As Byte() In _cutList2
                _cutList.Add(b)
            Next
        End If
        If _cutList3 IsNot Nothing Then
            For Each b As Byte() In _cutList3
                _cutList.Add(b)
            Next
        End If
        If _cutList4 IsNot Nothing Then
            For Each b As Byte() In _cutList4
                _cutList.Add(b)
            Next
        End If
    End Sub

    ''' <summary>
    ''' 使用するスレッド数を返却する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetThreadCnt() As Integer

        Select Case _config.THREADMODE
            ' AUTO follows the processor count capped at 4. Eight processors give 4, and three
            ' give 3, which Load then runs as two workers.
            Case C_config.THREAD_MODE.AUTO
                'CPUが4個以上あっても最大4スレッド
                If Environment.ProcessorCount > 4 Then
                    Return 4
                Else
                    Return Environment.ProcessorCount
                End If
            Case C_config.THREAD_MODE.ONE_FIX
                'CPU数にかかわらずスレッドを1に固定する
                Return 1
            Case C_config.THREAD_MODE.TWO_FIX
                Return 2
            Case C_config.THREAD_MODE.FOUR_FIX
                Return 4
            Case Else
                ' Any other mode gives 0, and Load's Case Else then starts four workers for data
                ' at or above the threshold.
                Return 0
        End Select
    End Function
#End Region
End Class
