' Runs a byte-array split on a separator pattern inside a modal progress dialog, with the scan
' done on a BackgroundWorker. The caller sets SRCBYTE, CUTPATERN and ObjectName and then calls
' ShowDialog. Load shows the name, creates the result lists and starts the worker. DoWork appends
' each piece to CUTLISTB and reports percentages, which ProgressChanged shows on the bar and
' label. RunWorkerCompleted maps the outcome to OK, Cancel or Abort and closes the form, and the
' caller reads CUTLISTB only on OK.
Imports System
Imports System.ComponentModel

Public Class D_StringUtility_CutByteByPatern
    Private _srcByte As Byte()
    Private _fixDataLength As Integer
    Private _cutPatern As Byte()
    Private _cutList As ArrayList
    ''' <summary>
    ''' Holds the pieces produced by DoWork in source order; Load replaces it with a new list each
    ''' time.
    ''' </summary>
    Private _cutListByte As Generic.List(Of Byte())
    Private _name As String

    Public Property SRCBYTE() As Byte()
        Get
            Return _srcByte
        End Get
        Set(ByVal value As Byte())
            _srcByte = value
        End Set
    End Property
    Public Property FIXDATALEN() As Integer
        Get
            Return _fixDataLength
        End Get
        Set(ByVal value As Integer)
            _fixDataLength = value
        End Set
    End Property
    Public Property CUTPATERN() As Byte()
        Get
            Return _cutPatern
        End Get
        Set(ByVal value As Byte())
            _cutPatern = value
        End Set
    End Property

    Public Property CUTLIST() As ArrayList
        Get
            Return _cutList
        End Get
        Set(ByVal value As ArrayList)
            _cutList = value
        End Set
    End Property
    Public Property CUTLISTB() As Generic.List(Of Byte())
        Get
            Return _cutListByte
        End Get
        Set(ByVal value As Generic.List(Of Byte()))
            _cutListByte = value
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

    ''' <summary>
    ''' An OK result is what CutByteByPatern treats as success before it reads CUTLISTB.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' This only requests cancellation; DoWork sees CancellationPending at its next byte and
        ' ends with e.Cancel set.
        bgwThread.CancelAsync()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub D_StringUtility_CutByteByPatern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pgbProc.Minimum = 0
        pgbProc.Maximum = 100
        pgbProc.Value = 0
        ' The lists exist before RunWorkerAsync so that DoWork can add to them, and each showing
        ' starts from an empty result.
        _cutList = New ArrayList
        _cutListByte = New Generic.List(Of Byte())

        lblFileName.Text = _name
        ' Both flags must be set before the worker starts, or ReportProgress and CancelAsync throw
        ' InvalidOperationException.
        bgwThread.WorkerReportsProgress = True
        bgwThread.WorkerSupportsCancellation = True

        bgwThread.RunWorkerAsync()
    End Sub

    Private Sub bgwThread_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread.DoWork
        Try
            Dim backgroundWorkerObj As BackgroundWorker = DirectCast(sender, BackgroundWorker)
            Dim ind As Long = 0
            ' currentStart is one more than the number of bytes in the current piece, so 1 means
            ' the piece is empty.
            Dim currentStart As Integer = 1
            backgroundWorkerObj.ReportProgress(0)

            For ind = 0 To SRCBYTE.Length - 1
                If backgroundWorkerObj.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                ' A match is tested only while more than the pattern length remains from ind; with
                ' a non-empty pattern the last index leaves at most that much, so the tail branch
                ' ends every uncancelled scan.
                If SRCBYTE.Length - ind > _cutPatern.Length Then
                    Dim ind1 As Long
                    For ind1 = 0 To _cutPatern.Length - 1
                        If ind + ind1 >= SRCBYTE.Length OrElse _
                        Not SRCBYTE(ind + ind1) = _cutPatern(ind1) Then
                            Exit For
                        End If
                    Next
                    ' A full match closes the piece made of the currentStart - 1 bytes before ind;
                    ' a separator at the start, or two in a row, gives an empty piece, so {9,1,2}
                    ' on {9} first yields {}.
                    If ind1 = _cutPatern.Length Then
                        Dim tmp(currentStart - 2) As Byte
                        Dim srcIndStart As Integer = ind - currentStart + 1
                        For ind2 As Integer = 0 To currentStart - 2
                            tmp(ind2) = SRCBYTE(srcIndStart + ind2)
                        Next
                        _cutListByte.Add(tmp)
                        backgroundWorkerObj.ReportProgress(CInt(ind / SRCBYTE.Length * 100))
                        ' Together with the loop step, this moves ind just past the separator, so
                        ' overlapping matches are never tested.
                        ind += (_cutPatern.Length - 1)
                        currentStart = 1
                    Else
                        currentStart += 1
                    End If
                Else
                    backgroundWorkerObj.ReportProgress(100)
                    ' The tail takes the current piece plus the bytes left from here, at most the
                    ' pattern length, which are not checked for the separator. For example,
                    ' {1,2,9,3,4,5} split on {9} gives {1,2} and {3,4,5}.
                    Dim endInd As Integer = CInt(currentStart + SRCBYTE.Length - ind - 1)
                    Dim endByte(endInd - 1) As Byte
                    For ind2 As Integer = 0 To endByte.Count - 1
                        endByte(ind2) = SRCBYTE(SRCBYTE.Length - endInd + ind2)
                    Next
                    _cutListByte.Add(endByte)
                    Exit For
                End If
            Next
        Catch exp As Exception
            ' The rethrown exception reaches RunWorkerCompleted as e.Error, which also maps it to
            ' Abort.
            DialogResult = Windows.Forms.DialogResult.Abort
            Throw exp
        End Try
    End Sub

    Private Sub bgwThread_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread.ProgressChanged
        ' This handler runs on the form's thread, so it can update the controls; the value ind /
        ' length * 100 stays below 100, within the range that Load sets.
        pgbProc.Value = e.ProgressPercentage
        lblMessage.Text = "処理中(" + e.ProgressPercentage.ToString + "%)"
    End Sub

    Private Sub bgwThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread.RunWorkerCompleted
        ' An error takes precedence over cancellation, and only a normal finish gives OK, the one
        ' result that CutByteByPatern accepts.
        If e.Error IsNot Nothing Then
            DialogResult = Windows.Forms.DialogResult.Abort
        ElseIf e.Cancelled Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub
End Class
