' Decrypts a list of RSA ciphertext blocks on one, two or four BackgroundWorkers while a dialog
' shows progress, then leaves the plaintext blocks in source order in CUTLIST. The caller sets
' EncodeProvider, SRCLIST and ObjectName before the form loads. Load picks the worker count from
' C_config and starts the workers, and each worker decrypts one contiguous slice of SRCLIST into
' its own list. Worker 1's progress handler adds the last percentages stored from the other
' workers into one total. When a worker completes and finds no other worker busy, JoinList appends
' lists 2 to 4 after the first, and any failure sets CUTLIST to Nothing with DialogResult Abort.
Imports System.ComponentModel
Imports System.Security.Cryptography

Public Class D_BackgroundDecoding

    ''' <summary>
    ''' Shared by every worker; only KeySize and Decrypt are used here.
    ''' </summary>
    Private _rsa As RSACryptoServiceProvider
    ''' <summary>
    ''' Ciphertext blocks; each must be exactly KeySize / 8 bytes long, or decoding aborts.
    ''' </summary>
    Private _srcList As List(Of Byte())
    ''' <summary>
    ''' Holds worker 1's output, and after JoinList the whole result. A failure in any worker sets
    ''' it to Nothing, so JoinList does nothing and the caller gets no result.
    ''' </summary>
    Private _cutList As ArrayList
    Private _name As String

    ''' <summary>
    ''' Output lists of workers 2 to 4; each stays Nothing unless its worker is started, and
    ''' JoinList skips a list that is Nothing.
    ''' </summary>
    Private _cutList2 As ArrayList
    Private _cutList3 As ArrayList
    Private _cutList4 As ArrayList

    ''' <summary>
    ''' Latest percentages reported by workers 2 to 4, stored by their ProgressChanged handlers so
    ''' worker 1's handler can add them to its own.
    ''' </summary>
    Private _counter2 As Integer
    Private _counter3 As Integer
    Private _counter4 As Integer


    Private _IsMulti As Boolean
    ''' <summary>
    ''' Number of slices SRCLIST is split into (1, 2 or 4); every worker derives its index range and
    ''' its final progress value from it.
    ''' </summary>
    Private _UseThreadNum As Integer

    Private _config As C_config


    Public Property EncodeProvider() As RSACryptoServiceProvider
        Get
            Return _rsa
        End Get
        Set(ByVal value As RSACryptoServiceProvider)
            _rsa = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form loads, because Load sums the lengths of its blocks.
    ''' </summary>
    Public Property SRCLIST() As List(Of Byte())
        Get
            Return _srcList
        End Get
        Set(ByVal value As List(Of Byte()))
            _srcList = value
        End Set
    End Property

    ''' <summary>
    ''' Read after the dialog closes; Load replaces the field with a new ArrayList, so a list
    ''' assigned before the form is shown is discarded.
    ''' </summary>
    Public Property CUTLIST() As ArrayList
        Get
            Return _cutList
        End Get
        Set(ByVal value As ArrayList)
            _cutList = value
        End Set
    End Property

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

    ''' <summary>
    ''' DialogResult is set to Cancel first so the completion handlers keep it instead of setting
    ''' OK. CancelAsync only raises CancellationPending, which each worker checks before every
    ''' block.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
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
    ''' <summary>
    ''' Resets all per-run state, then decides how many workers to start.
    ''' </summary>
    Private Sub D_BackgroundDecoding_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _config = New C_config
        _IsMulti = False
        _UseThreadNum = 1
        Me.pgbProc.Minimum = 0
        Me.pgbProc.Maximum = 100
        Me.pgbProc.Value = 0
        _cutList = New ArrayList
        _cutList2 = Nothing
        _cutList3 = Nothing
        _cutList4 = Nothing

        _counter2 = 0
        _counter3 = 0
        _counter4 = 0

        Me.lblFileName.Text = _name

        ' Total ciphertext size decides whether splitting is used at all.
        Dim threadNum As Integer = GetThreadCnt()
        Dim byteTotal As Long = 0
        For Each b As Byte() In SRCLIST
            byteTotal = byteTotal + b.Length
        Next

        ' Inputs smaller than FILESIZETHRESHOLD kilobytes always use one worker, whatever the
        ' thread mode; with a threshold of 100, a 50,000-byte input (under 102,400) runs on
        ' bgwThread alone with _UseThreadNum left at 1.
        If byteTotal < _config.FILESIZETHRESHOLD * 1024 Then
            bgwThread.WorkerReportsProgress = True
            bgwThread.WorkerSupportsCancellation = True
            bgwThread.RunWorkerAsync()
            Exit Sub
        End If

        ' A count of 2 or 3 gives two workers, and 4 gives four. The 0 that GetThreadCnt returns
        ' for an unknown mode also falls into Case Else, so it gives four workers.
        Select Case threadNum
            Case 1
                bgwThread.WorkerReportsProgress = True
                bgwThread.WorkerSupportsCancellation = True
                bgwThread.RunWorkerAsync()
            Case 2, 3
                _IsMulti = True
                _UseThreadNum = 2
                bgwThread.WorkerReportsProgress = True
                bgwThread.WorkerSupportsCancellation = True
                bgwThread.RunWorkerAsync()
                ' Each worker's output list is created before that worker is started, and lists
                ' for unstarted workers stay Nothing.
                _cutList2 = New ArrayList
                bgwThread2.WorkerReportsProgress = True
                bgwThread2.WorkerSupportsCancellation = True
                bgwThread2.RunWorkerAsync()
            Case Else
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

    End Sub


    ''' <summary>
    ''' Worker 1 covers indices 0 to CInt(Count / N) - 1. Each boundary CInt(Count * k / N) is the
    ''' finish + 1 of one worker and the start of the next, so the slices adjoin with no gap or
    ''' overlap. With Count = 10 and N = 4, CInt rounds 2.5 to 2 and 7.5 to 8, which gives slices
    ''' 0-1, 2-4, 5-7 and 8-9.
    ''' </summary>
    Private Sub bgwThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread.DoWork
        Try
            Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

            Dim finish As Integer
            If _UseThreadNum = 1 Then
                finish = _srcList.Count - 1
            Else
                finish = CInt(_srcList.Count / _UseThreadNum) - 1
            End If
            Dim rsa As RSACryptoServiceProvider = _rsa
            ' KeySize is in bits, so a 2048-bit key gives 256, the byte length of every valid
            ' block.
            Dim keysize As Integer = rsa.KeySize / 8
            worker.ReportProgress(0)
            Dim counter As Integer = 1
            Dim preProgress As Integer = 0
            Dim Progress As Integer = 0
            For i As Integer = 0 To finish
                ' Cancel_Button or a failed worker asks the others to stop.
                If worker.CancellationPending Then Exit Sub
                ' A block of the wrong length discards the whole result: it sets Abort, clears
                ' _cutList and asks the other workers to cancel.
                If Not _srcList(i).Length = keysize Then
                    Me.DialogResult = DialogResult.Abort
                    _cutList = Nothing
                    If (bgwThread2.IsBusy) Then
                        bgwThread2.CancelAsync()
                    End If
                    If (bgwThread3.IsBusy) Then
                        bgwThread3.CancelAsync()
                    End If
                    If (bgwThread4.IsBusy) Then
                        bgwThread4.CancelAsync()
                    End If


                    Exit Sub
                End If
                ' The True argument selects OAEP padding, so the blocks must have been encrypted
                ' with OAEP under the matching key.
                _cutList.Add(rsa.Decrypt(_srcList(i), True))
                ' Progress is measured against the whole list, not against this slice, so each
                ' worker climbs only to about 100 / N. With Count = 10 and N = 2, worker 1 reports
                ' 50 after its fifth block.
                Progress = CInt(counter / _srcList.Count * 100)
                If Not preProgress = Progress Then
                    worker.ReportProgress(Progress)
                    preProgress = Progress
                End If
                counter = counter + 1
            Next
            ' The final report replaces the last in-loop value with an even share, such as 25 when
            ' N is 4, so the shares of all workers add up to 100.
            worker.ReportProgress(CInt(100 / _UseThreadNum))
        Catch exp As Exception
            _cutList = Nothing
            If (bgwThread2.IsBusy) Then
                bgwThread2.CancelAsync()
            End If
            If (bgwThread3.IsBusy) Then
                bgwThread3.CancelAsync()
            End If
            If (bgwThread4.IsBusy) Then
                bgwThread4.CancelAsync()
            End If
            Me.DialogResult = DialogResult.Abort
        End Try
    End Sub

    Private Sub bgwThread2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread2.DoWork
        Try
            System.Threading.Thread.Sleep(100)
            Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

            Dim start As Integer
            Dim finish As Integer

            ' Worker 2 starts where worker 1 stops. With two workers it runs to the last index, so
            ' rounding leaves no block uncovered.
            start = CInt(_srcList.Count / _UseThreadNum)
            If _UseThreadNum = 2 Then
                finish = _srcList.Count - 1
            Else
                finish = CInt(_srcList.Count * 2 / _UseThreadNum) - 1
            End If


            Dim rsa As RSACryptoServiceProvider = _rsa
            Dim keysize As Integer = rsa.KeySize / 8
            worker.ReportProgress(0)
            Dim counter As Integer = 1
            Dim preProgress As Integer = 0
            Dim Progress As Integer = 0


            For i As Integer = start To finish
                If worker.CancellationPending Then Exit Sub
                If Not _srcList(i).Length = keysize Then
                    Me.DialogResult = DialogResult.Abort
                    _cutList = Nothing
                    If (bgwThread.IsBusy) Then
                        bgwThread.CancelAsync()
                    End If
                    If (bgwThread3.IsBusy) Then
                        bgwThread3.CancelAsync()
                    End If
                    If (bgwThread4.IsBusy) Then
                        bgwThread4.CancelAsync()
                    End If

                    Exit Sub
                End If
                _cutList2.Add(rsa.Decrypt(_srcList(i), True))
                Progress = CInt(counter / _srcList.Count * 100)
                If Not preProgress = Progress Then
                    worker.ReportProgress(Progress)
                    preProgress = Progress
                End If
                counter = counter + 1
            Next
            worker.ReportProgress(CInt(100 / _UseThreadNum))
        Catch exp As Exception
            _cutList = Nothing
            If (bgwThread.IsBusy) Then
                bgwThread.CancelAsync()
            End If
            If (bgwThread3.IsBusy) Then
                bgwThread3.CancelAsync()
            End If
            If (bgwThread4.IsBusy) Then
                bgwThread4.CancelAsync()
            End If
            Me.DialogResult = DialogResult.Abort
        End Try
    End Sub

    Private Sub bgwThread3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread3.DoWork
        Try
            System.Threading.Thread.Sleep(100)
            Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

            Dim start As Integer
            Dim finish As Integer

            ' Worker 3 is only started when N is 4, so it covers the third quarter: with Count =
            ' 10 that is indices 5 to 7.
            start = CInt(_srcList.Count * 2 / _UseThreadNum)
            finish = CInt(_srcList.Count * 3 / _UseThreadNum) - 1
            Dim rsa As RSACryptoServiceProvider = _rsa
            Dim keysize As Integer = rsa.KeySize / 8
            worker.ReportProgress(0)
            Dim counter As Integer = 1
            Dim preProgress As Integer = 0
            Dim Progress As Integer = 0

            For i As Integer = start To finish
                If worker.CancellationPending Then Exit Sub
                If Not _srcList(i).Length = keysize Then
                    Me.DialogResult = DialogResult.Abort
                    _cutList = Nothing
                    If (bgwThread2.IsBusy) Then
                        bgwThread2.CancelAsync()
                    End If
                    If (bgwThread.IsBusy) Then
                        bgwThread.CancelAsync()
                    End If
                    If (bgwThread4.IsBusy) Then
                        bgwThread4.CancelAsync()
                    End If


                    Exit Sub
                End If
                _cutList3.Add(rsa.Decrypt(_srcList(i), True))
                Progress = CInt(counter / _srcList.Count * 100)
                If Not preProgress = Progress Then
                    worker.ReportProgress(Progress)
                    preProgress = Progress
                End If
                counter = counter + 1
            Next
            worker.ReportProgress(CInt(100 / _UseThreadNum))
        Catch exp As Exception
            _cutList = Nothing
            If (bgwThread2.IsBusy) Then
                bgwThread2.CancelAsync()
            End If
            If (bgwThread.IsBusy) Then
                bgwThread.CancelAsync()
            End If
            If (bgwThread4.IsBusy) Then
                bgwThread4.CancelAsync()
            End If
            Me.DialogResult = DialogResult.Abort
        End Try
    End Sub

    Private Sub bgwThread4_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread4.DoWork
        Try
            System.Threading.Thread.Sleep(100)
            Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

            Dim start As Integer
            Dim finish As Integer

            ' When N is 4, worker 4 runs to the end of the list, taking whatever rounding left
            ' over.
            start = CInt(_srcList.Count * 3 / _UseThreadNum)
            If _UseThreadNum = 4 Then
                finish = _srcList.Count - 1
            Else
                finish = CInt(_srcList.Count * 4 / _UseThreadNum) - 1
            End If

            Dim rsa As RSACryptoServiceProvider = _rsa
            Dim keysize As Integer = rsa.KeySize / 8
            worker.ReportProgress(0)
            Dim counter As Integer = 1
            Dim preProgress As Integer = 0
            Dim Progress As Integer = 0
            For i As Integer = start To finish
                If worker.CancellationPending Then Exit Sub
                If Not _srcList(i).Length = keysize Then
                    Me.DialogResult = DialogResult.Abort
                    _cutList = Nothing
                    If (bgwThread2.IsBusy) Then
                        bgwThread2.CancelAsync()
                    End If
                    If (bgwThread3.IsBusy) Then
                        bgwThread3.CancelAsync()
                    End If
                    If (bgwThread.IsBusy) Then
                        bgwThread.CancelAsync()
                    End If

                    Exit Sub
                End If
                _cutList4.Add(rsa.Decrypt(_srcList(i), True))
                Progress = CInt(counter / _srcList.Count * 100)
                If Not preProgress = Progress Then
                    worker.ReportProgress(Progress)
                    preProgress = Progress
                End If
                counter = counter + 1
            Next
            worker.ReportProgress(CInt(100 / _UseThreadNum))
        Catch exp As Exception
            _cutList = Nothing
            If (bgwThread2.IsBusy) Then
                bgwThread2.CancelAsync()
            End If
            If (bgwThread3.IsBusy) Then
                bgwThread3.CancelAsync()
            End If
            If (bgwThread.IsBusy) Then
                bgwThread.CancelAsync()
            End If
            Me.DialogResult = DialogResult.Abort
        End Try
    End Sub

    '#################
    '　Progress Change
    '#################
    Private Sub bgwThread_ProgressChanged(ByVal sender As Object, _
       ByVal e As ProgressChangedEventArgs) Handles bgwThread.ProgressChanged
        ' Only worker 1's handler updates the UI, so the display changes only when worker 1
        ' reports. With two workers, Count = 10, worker 2 at a stored 30 and worker 1 reporting
        ' 40, the display shows 70%.
        Dim progress As Integer
        progress = _counter2 + _counter3 + _counter4 + e.ProgressPercentage

        Me.lblMessage.Text = "復号処理中(" & progress.ToString & "%)"
        ' The label shows the raw sum, but the bar is capped at its Maximum of 100.
        Me.pgbProc.Value = Math.Min(progress, 100)

    End Sub

    Private Sub bgwThread2_ProgressChanged(ByVal sender As Object, _
       ByVal e As ProgressChangedEventArgs) Handles bgwThread2.ProgressChanged
        ' Stores the value only, for bgwThread_ProgressChanged to add into the total.
        _counter2 = e.ProgressPercentage
    End Sub

    Private Sub bgwThread3_ProgressChanged(ByVal sender As Object, _
       ByVal e As ProgressChangedEventArgs) Handles bgwThread3.ProgressChanged
        _counter3 = e.ProgressPercentage
    End Sub

    Private Sub bgwThread4_ProgressChanged(ByVal sender As Object, _
       ByVal e As ProgressChangedEventArgs) Handles bgwThread4.ProgressChanged
        _counter4 = e.ProgressPercentage
    End Sub


    ''' <summary>
    ''' Completion handlers run on the UI thread. Whichever worker finishes while no other worker is
    ''' busy joins the lists and decides the result.
    ''' </summary>
    Private Sub bgwThread_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread.RunWorkerCompleted
        If (bgwThread2.IsBusy = False) And (bgwThread3.IsBusy = False) And (bgwThread4.IsBusy = False) Then
            JoinList()
            ' A failed worker has already set Abort, and Cancel_Button sets Cancel; those results stay.
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub bgwThread2_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread2.RunWorkerCompleted
        If (bgwThread.IsBusy = False) And (bgwThread3.IsBusy = False) And (bgwThread4.IsBusy = False) Then
            JoinList()
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub bgwThread3_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread3.RunWorkerCompleted
        If (bgwThread.IsBusy = False) And (bgwThread2.IsBusy = False) And (bgwThread4.IsBusy = False) Then
            JoinList()
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub bgwThread4_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread4.RunWorkerCompleted
        If (bgwThread.IsBusy = False) And (bgwThread2.IsBusy = False) And (bgwThread3.IsBusy = False) Then
            JoinList()
            If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Appends in worker order 2, 3, 4, which matches the slice order, so CUTLIST ends in the same
    ''' order as SRCLIST. A Nothing _cutList marks a failed run, and the method leaves it as it is.
    ''' </summary>
    Private Sub JoinList()
        If _cutList Is Nothing Then
            Exit Sub
        End If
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
    ''' Maps the configured thread mode to a worker count. AUTO uses the processor count capped at
    ''' 4, and an unrecognised mode returns 0, which Load treats like four.
    ''' </summary>
    Private Function GetThreadCnt() As Integer
        Select Case _config.THREADMODE
            Case C_config.THREAD_MODE.AUTO
                If Environment.ProcessorCount > 4 Then
                    Return 4
                Else
                    Return Environment.ProcessorCount
                End If
            Case C_config.THREAD_MODE.ONE_FIX
                Return 1
            Case C_config.THREAD_MODE.TWO_FIX
                Return 2
            Case C_config.THREAD_MODE.FOUR_FIX
                Return 4
            Case Else
                Return 0
        End Select
    End Function

End Class
