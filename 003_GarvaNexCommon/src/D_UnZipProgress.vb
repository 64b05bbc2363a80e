''' <summary>
''' Shows a progress dialog while a worker thread extracts the zip archive in FILES into
''' OUTPUT_PATH: every entry, or only the entry whose name equals TARGETFILE. Load starts the
''' BackgroundWorker right away, so the caller must set these properties before showing the form.
''' DoWork reads entries through java.util.zip streams, writes each file, and copies the entry time
''' onto it. It reports percentages that ProgressChanged shows on the bar and label. The outcome is
''' left in DialogResult: OK when done, Cancel when the user stops it, Abort on any exception.
''' </summary>
Public Class D_UnZipProgress


    Private _file As String        '圧縮ファイル名
    Private _outputPath As String  '解凍先
    Private _targetFile As String  '解凍ファイル
    ''' <summary>
    ''' Set by the worker and read by ProgressChanged on the UI thread; more than one means per-file
    ''' progress, otherwise progress is per 8192-byte chunk.
    ''' </summary>
    Private _MaxFiles As Integer '解凍ファイル数
    ''' <summary>
    ''' Starts at 1 and counts chunks written in single-file mode, or finished files in multi-file
    ''' mode.
    ''' </summary>
    Private _prgCount As Integer '解凍ファイルカウント

    ''' <summary>
    ''' 対象ファイル名
    ''' </summary>
    Public Property FILES() As String
        Get
            Return _file
        End Get
        Set(ByVal Value As String)
            _file = Value
        End Set
    End Property


    ''' <summary>
    ''' 解凍先
    ''' </summary>
    Public Property OUTPUT_PATH() As String
        Get
            Return _outputPath
        End Get
        Set(ByVal Value As String)
            _outputPath = Value
        End Set
    End Property

    ''' <summary>
    ''' 解凍ファイル
    ''' </summary>
    Public Property TARGETFILE() As String
        Get
            Return _targetFile
        End Get
        Set(ByVal Value As String)
            _targetFile = Value
        End Set
    End Property


    ''' <summary>
    ''' OKボタンCLICK
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' キャンセルボタンCLICK
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        ' CancelAsync only raises CancellationPending; the worker checks it before each entry and
        ' each buffer read, so it may still be running after the form closes.
        bgwThread.CancelAsync()
        Close()
    End Sub


    ''' <summary>
    ''' ロード
    ''' </summary>
    Private Sub D_UnZipProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            bgwThread.WorkerReportsProgress = True
            bgwThread.WorkerSupportsCancellation = True
            ' Anything thrown while starting the worker, such as it already being busy, leaves the
            ' dialog marked Abort.
            bgwThread.RunWorkerAsync()

        Catch ex As Exception
            DialogResult = Windows.Forms.DialogResult.Abort
        End Try
    End Sub

    ''' <summary>
    ''' 解凍
    ''' </summary>
    Private Sub bgwThread_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThread.DoWork
        ' These are declared outside the Try so that Finally can close whichever streams were
        ' opened before a failure.
        Dim fis As java.io.FileInputStream = Nothing
        Dim zis As java.util.zip.ZipInputStream = Nothing
        Dim fos As java.io.FileOutputStream = Nothing

        Dim searchEnd As Boolean = False
        Try

            fis = New java.io.FileInputStream(_file)
            zis = New java.util.zip.ZipInputStream(fis)
            bgwThread.ReportProgress(0)
            _prgCount = 1
            Dim progressPercent As Integer
            Dim beforePercent As Integer = 0
            progressPercent = 0


            ' For a single-file archive, progress is measured against the archive's size on disk,
            ' so that size is read only in that case.
            _MaxFiles = C_ZipUtil.CountFileInZipList(_file)
            Dim zipFileInfo As System.IO.FileInfo = Nothing
            If (_MaxFiles <= 1) Then
                zipFileInfo = New System.IO.FileInfo(_file)
            End If
            While True

                ' A cancelled run returns here with no further progress reported; the Finally
                ' block still closes the streams and any open output file.
                If (bgwThread.CancellationPending = True) Then
                    Return
                End If
                ' getNextEntry positions the stream at this entry's data, and any unread data of a
                ' skipped entry is passed over.
                Dim zipEnt As java.util.zip.ZipEntry = zis.getNextEntry()
                Dim w_fi As New C_FileAtributeInZipFile
                ' ***** 1件もない場合 *****
                If (zipEnt Is Nothing) Then
                    Exit While
                End If

                If Not zipEnt.isDirectory() Then

                    w_fi.LastWriteDateTime = C_ZipUtil.fromEpochTime(zipEnt.getTime())
                    w_fi.CreateDateTime = C_ZipUtil.fromEpochTime(zipEnt.getTime())
                    ' ***** 対象ファイル中の場合 *****
                    Dim target As String = zipEnt.getName()
                    '圧縮対象ファイルが空白でないとき
                    If TARGETFILE <> "" Then
                        '対象ファイル以外はスキップ
                        If target <> TARGETFILE Then
                            Continue While

                        End If

                        '対象ファイル発見
                        searchEnd = True

                    End If


                    ' ***** 対象ファイルの場合 *****
                    '１ファイル内のディレクトリを含めたパス
                    Dim dir As String = System.IO.Path.Combine(_outputPath, System.IO.Path.GetDirectoryName(zipEnt.getName()))
                    ' With OUTPUT_PATH "C:\out" and entry "a/b.txt", dir is "C:\out\a" and
                    ' fileName is "C:\out\a\b.txt".
                    Dim fileName As String = System.IO.Path.Combine(dir, System.IO.Path.GetFileName(target))
                    '解凍先フォルダの外を指すエントリはスキップ
                    If Not IsInsideFolder(_outputPath, fileName) Then
                        ' An entry such as "../x.txt" resolves outside the output folder, so it is
                        ' skipped before any directory or file is created.
                        Continue While
                    End If
                    System.IO.Directory.CreateDirectory(dir)

                    fos = New java.io.FileOutputStream(fileName)
                    Dim buf(8191) As SByte

                    Dim l As Int32
                    While True
                        If (bgwThread.CancellationPending = True) Then
                            Return
                        End If

                        ' read returns -1 once the current entry's data is exhausted, which ends
                        ' this file.
                        l = zis.read(buf, 0, buf.Length)
                        If (l <= 0) Then
                            Exit While
                        End If

                        fos.write(buf, 0, l)
                        If (_MaxFiles <= 1) Then

                            ' Counts whole 8192-byte chunks against the archive size. For a
                            ' 20,000-byte archive this gives 41, then 82, then 123, which Math.Min
                            ' caps at 100.
                            progressPercent = CInt((_prgCount * 8192) / zipFileInfo.Length * 100)
                            bgwThread.ReportProgress(Math.Min(100, progressPercent))
                            _prgCount = _prgCount + 1

                        End If


                    End While

                    ' The stream is closed before timestamps are set, so no later write can change
                    ' LastWriteTime.
                    fos.close()


                    Dim w_fi2 As New System.IO.FileInfo(fileName)
                    ' The entry has a single time, and it is applied as the creation, write and
                    ' access time through both the local and the UTC setters.
                    w_fi2.CreationTime = w_fi.CreateDateTime
                    w_fi2.LastWriteTime = w_fi.LastWriteDateTime
                    w_fi2.LastAccessTime = w_fi.LastWriteDateTime
                    w_fi2.LastAccessTimeUtc = w_fi.LastWriteDateTime.ToUniversalTime()
                    w_fi2.LastWriteTimeUtc = w_fi.LastWriteDateTime.ToUniversalTime()
                    w_fi2.CreationTimeUtc = w_fi.CreateDateTime.ToUniversalTime()

                    ' Once TARGETFILE has matched, extraction stops after that one file, and the
                    ' report of 100 below ends the bar.
                    If searchEnd Then
                        Exit While
                    End If

                    ' ***** 複数ファイル *****
                    If (_MaxFiles > 1) Then

                        ' With 4 files, the reports are 25, 50, 75 and 100. With 300 files, the
                        ' first file gives 0, which equals beforePercent, so no duplicate report
                        ' is sent.
                        progressPercent = CInt(_prgCount / _MaxFiles * 100)
                        If (beforePercent <> progressPercent) Then
                            beforePercent = Math.Min(100, progressPercent)
                            bgwThread.ReportProgress(beforePercent)
                        End If
                        _prgCount = _prgCount + 1
                    End If
                End If

            End While

            zis.close()
            fis.close()
            zis = Nothing
            fis = Nothing

            bgwThread.ReportProgress(100)


            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            DialogResult = Windows.Forms.DialogResult.Abort

        Finally
            ' fos still refers to the last file written, so it may be closed a second time;
            ' closing a closed Java stream has no effect.
            If (fos IsNot Nothing) Then
                fos.close()
            End If
            If (zis IsNot Nothing) Then
                zis.close()
            End If
            If (fis IsNot Nothing) Then
                fis.close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' パスがフォルダ内にあるか
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal basePath As String, ByVal path As String) As Boolean
        ' An empty base falls back to the current directory. The trailing separator stops "C:\out"
        ' from matching "C:\output\x". The comparison ignores case.
        Dim baseFull As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(basePath), ".", basePath))
        If Not baseFull.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            baseFull &= System.IO.Path.DirectorySeparatorChar
        End If
        Dim full As String = System.IO.Path.GetFullPath(path)
        Return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' 進捗表示
    ''' </summary>
    Private Sub bgwThread_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThread.ProgressChanged
        prgProcess.Value = e.ProgressPercentage

        '全体回数
        If (_MaxFiles > 1) Then
            If e.ProgressPercentage >= 100 Then
                ' At 100 the label shows the total twice, whatever count the worker had reached.
                lblFileCount.Text = "解凍 " & _MaxFiles & " / " & _MaxFiles
            Else
                lblFileCount.Text = "解凍 " & _prgCount & " / " & _MaxFiles
            End If
        Else
            ' In single-file mode the label shows the archive's name instead of a count.
            lblFileCount.Text = "解凍 " + System.IO.Path.GetFileName(_file)
        End If

    End Sub

    ''' <summary>
    ''' 処理終了
    ''' </summary>
    Private Sub bgwThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThread.RunWorkerCompleted
        ' Completion closes the dialog through the hidden OK button's handler; a failed unzip keeps
        ' its Abort, a cancelled one its Cancel.
        If DialogResult = Windows.Forms.DialogResult.Abort OrElse DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' Calling the OK handler directly sets DialogResult to OK and closes the form.
        OK_Button_Click(sender, e)

    End Sub
End Class
