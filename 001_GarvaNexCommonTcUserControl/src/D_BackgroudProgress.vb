''' <summary>
''' A dialog that starts its BackgroundWorker as soon as the form loads, moves the progress bar to
''' each percentage the worker reports, and closes itself with OK when the worker completes. The OK
''' and Cancel buttons close it early with their own DialogResult.
''' </summary>
Public Class D_BackgroudProgress
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The bar runs from 0 to 100, so ProgressPercentage from ReportProgress can be put straight
    ''' into Value.
    ''' </summary>
    Private Sub D_BackgroudProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.pgbProc.Minimum = 0
        Me.pgbProc.Maximum = 100
        Me.pgbProc.Value = 0
        Me.lblObjectName.Text = ""
        Me.lblMessage.Text = ""
        bgwThread.WorkerReportsProgress = True
        bgwThread.WorkerSupportsCancellation = True
        ' Both flags are set before RunWorkerAsync because ReportProgress throws
        ' InvalidOperationException when WorkerReportsProgress is False.
        bgwThread.RunWorkerAsync()
    End Sub

    Private Sub bgwThread_DoWork(ByVal sender As System.Object _
            , ByVal e As System.ComponentModel.DoWorkEventArgs) _
            Handles bgwThread.DoWork
        Try
            ' The work only reports 0%, so DoWork returns at once and RunWorkerCompleted follows.
            bgwThread.ReportProgress(0)
        Catch ex As Exception
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Me.Close()
        End Try
    End Sub

    'バックグラウンドで報告がある毎に呼ばれる
    Private Sub bgwThread_ProgressChanged(ByVal sender As System.Object _
            , ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
            Handles bgwThread.ProgressChanged
        ' This runs on the UI thread. A percentage outside 0..100 would make the Value setter
        ' throw.
        Me.pgbProc.Value = e.ProgressPercentage
    End Sub

    'バックグラウンド処理の完了時に呼ばれる
    Private Sub bgwThread_RunWorkerCompleted(ByVal sender As System.Object _
            , ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
            Handles bgwThread.RunWorkerCompleted
        ' The result is OK without looking at e.Error or e.Cancelled.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
