' Shows a progress dialog that zips a caller-supplied list of files into one archive on a
' BackgroundWorker, using the java.util.zip and java.io stream classes. The caller sets FILES,
' OUTPUT_FILENAME, ISRemainPAth and CUTNAME before the form loads. Load then starts the worker,
' DoWork writes one deflated entry per file, and ProgressChanged updates the bar and a count label
' on the UI thread. _MaxFiles and _prgCount are shared by the worker and the progress handler. The
' outcome is reported through DialogResult: OK on success, Cancel when the user stops it, Abort
' when starting or zipping throws.
Imports java.util.zip


Public Class D_ZipProgress

#Region "入力プロパティ"

    ''' <summary>
    ''' 圧縮するファイル一覧
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    '''     2009/07/13
    ''' </history>
    Private _files As String()
    ''' <summary>
    ''' Full paths of the files to add; each becomes one entry, in array order.
    ''' </summary>
    Public Property FILES() As String()
        Get
            Return _files
        End Get
        Set(ByVal value As String())
            _files = value
        End Set
    End Property

    Private _outpuFileName As String
    Public Property OUTPUT_FILENAME() As String
        Get
            Return _outpuFileName
        End Get
        Set(ByVal value As String)
            _outpuFileName = value
        End Set
    End Property

    Private _IsRemainPath As Boolean
    ''' <summary>
    ''' When True, entry names keep folders, trimmed by CUTNAME or the path root; when False only
    ''' the file name is stored, so equal names from different folders give the same entry name.
    ''' </summary>
    Public Property ISRemainPAth() As Boolean
        Get
            Return _IsRemainPath
        End Get
        Set(ByVal value As Boolean)
            _IsRemainPath = value
        End Set
    End Property

    Private _cutName As String
    ''' <summary>
    ''' Text removed from the full path, every occurrence, when paths are kept; an empty value means
    ''' only the path root is stripped.
    ''' </summary>
    Public Property CUTNAME() As String
        Get
            Return _cutName
        End Get
        Set(ByVal value As String)
            _cutName = value
        End Set
    End Property

    ''' <summary>
    ''' _MaxFiles chooses the progress mode; _prgCount starts at 1 and counts files when there are
    ''' several, or 8 KB chunks when there is one.
    ''' </summary>
    Private _MaxFiles As Integer
    Private _prgCount As Integer

#End Region

    ''' <summary>
    ''' OK Button クリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    '''     2009/07/13        処理追加
    ''' </history>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cansel Button クリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    '''     2009/07/13        処理追加
    ''' </history>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' CancelAsync only raises CancellationPending; the worker checks it before each file and
        ' each chunk and returns without setting OK.
        bgwThread.CancelAsync()
        Me.Close()
    End Sub

    Private Sub D_ZipProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            bgwThread.WorkerReportsProgress = True
            bgwThread.WorkerSupportsCancellation = True
            ' Both flags must be set before RunWorkerAsync, otherwise ReportProgress and
            ' CancelAsync throw.
            bgwThread.RunWorkerAsync()
        Catch ex As Exception
            ' If the worker cannot be started, the dialog ends as Abort.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End Try

    End Sub

#Region "圧縮処理"

    Private Sub bgwThread_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread.DoWork

        ' ZipOutputStream 作成
        Dim fos As java.io.FileOutputStream = Nothing
        Dim zos As java.util.zip.ZipOutputStream = Nothing
        Dim fis As java.io.FileInputStream = Nothing

        Try

            '///////////////////////////////////////////////////////////////////////////////
            ' ファイル出力用のストリームの作成
            '///////////////////////////////////////////////////////////////////////////////
            fos = New java.io.FileOutputStream(_outpuFileName)
            zos = New java.util.zip.ZipOutputStream(fos)

            bgwThread.ReportProgress(0)
            _prgCount = 1

            Dim file As String

            Dim preValue As Integer = 0
            Dim prgValue As Integer = 0

            _MaxFiles = _files.Count


            '///////////////////////////////////////////////////////////////////////////////
            ' データ用の ZipEntry を作成
            '///////////////////////////////////////////////////////////////////////////////
            For Each file In _files

                If bgwThread.CancellationPending Then
                    Exit Sub
                End If

                Dim fi As New IO.FileInfo(file)

                Dim name As String = ""

                '///////////////////////////////////////////////////////////////////////////////
                ' ファイルのパスを加工
                '///////////////////////////////////////////////////////////////////////////////

                'パスも含める処理
                If ISRemainPAth Then
                    'パスを残す場合
                    If CUTNAME <> "" Then
                        'カットする場所がある場合
                        name = file.Replace(CUTNAME, "").Replace("\", "/")
                    Else
                        'カットする場所がない場合
                        name = file.Remove(0, IO.Path.GetPathRoot(file).Length)
                        name = name.Replace("\", "/")
                    End If
                Else
                    'パスをなしにする（フォルダーにせず全て同じZIPファイル内にいれる場合）
                    name = IO.Path.GetFileName(file)
                End If
                '///////////////////////////////////////////////////////////////////////////////

                Dim ze As New ZipEntry(name)
                ' Each entry is deflated and stamped with the source file's last write time and
                ' length.
                ze.setMethod(ZipEntry.DEFLATED) '"圧縮して格納するとき
                ze.setTime(C_ZipUtil.toEpochTime(fi.LastWriteTime))
                ze.setSize(fi.Length)

                '///////////////////////////////////////////////////////////////////////////////
                ' 入力ファイルの読み込み
                '///////////////////////////////////////////////////////////////////////////////
                zos.putNextEntry(ze)

                fis = New java.io.FileInputStream(file)

                Dim buf As SByte()
                ' 8192 signed bytes, because the java.io read and write methods take SByte arrays;
                ' the single-file progress formula assumes this chunk size.
                ReDim buf(1024 * 8 - 1)

                While True

                    If bgwThread.CancellationPending Then
                        Exit Sub
                    End If

                    Dim len As Integer = fis.read(buf, 0, buf.Length) 'OK

                    ' read returns -1 at end of stream, so any non-positive count ends the copy.
                    If len <= 0 Then
                        Exit While
                    End If

                    zos.write(buf, 0, len)

                    If _MaxFiles <= 1 Then
                        ' Example: a 20000-byte file gives 8192/20000*100 = 40.96, stored as 41,
                        ' then 82, then 123, which Math.Min caps at 100.
                        prgValue = _prgCount * 8192 / fi.Length * 100
                        bgwThread.ReportProgress(Math.Min(100, prgValue))
                        _prgCount += 1
                    End If

                End While

                fis.close()


                '///////////////////////////////////////////////////////////////////////////////
                ' 現在のエントリの入力を完了する
                '///////////////////////////////////////////////////////////////////////////////
                zos.closeEntry()

                ' Example with 3 files: 33, 67, then 100. With 300 files the first result rounds
                ' to 0, equals preValue, and is not reported, so repeated percentages are skipped.
                prgValue = (_prgCount / _MaxFiles) * 100
                If preValue <> prgValue And _MaxFiles > 1 Then

                    preValue = Math.Min(100, prgValue)
                    bgwThread.ReportProgress(preValue)
                End If
                _prgCount += 1


            Next file 'loop through all selected files

            '///////////////////////////////////////////////////////////////////////////////
            ' ZIP ファイルを閉じる
            '///////////////////////////////////////////////////////////////////////////////
            zos.close()
            fos.close()
            zos = Nothing
            fos = Nothing
            bgwThread.ReportProgress(100)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Exit Sub
        Finally
            'オブジェクトがnullかどうか判定
            If Not fis Is Nothing Then
                fis.close()
            End If
            If Not zos Is Nothing Then
                zos.close()
            End If
            If Not fos Is Nothing Then
                fos.close()
            End If
        End Try

    End Sub

#End Region

    Private Sub bgwThread_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread.ProgressChanged

        ' This handler runs on the UI thread, so it can set controls that the worker cannot.
        Me.prgProcess.Value = e.ProgressPercentage


        If _MaxFiles > 1 Then

            If e.ProgressPercentage >= 100 Then

                ' At 100 the label shows the total rather than _prgCount, which has already moved
                ' past the last file.
                Me.lblFileCount.Text = "圧縮 " & _MaxFiles & " / " & _MaxFiles

            Else

                Me.lblFileCount.Text = "圧縮 " & _prgCount & " / " & _MaxFiles
            End If
        ElseIf _files.Length > 0 Then
            '2009/07/31
            'ファイル名の表示を追加
            'ファイルが一つでも表示
            Me.lblFileCount.Text = "圧縮 " & IO.Path.GetFileName(_files(0))
        End If
    End Sub

    Private Sub bgwThread_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread.RunWorkerCompleted

        ' A cancelled run keeps its Cancel; any other result is closed as OK, the same way the
        ' hidden OK button does.
        If Me.DialogResult = Windows.Forms.DialogResult.Abort OrElse Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The OK handler sets DialogResult to OK and closes the form.
        OK_Button_Click(sender, e)

    End Sub
End Class
