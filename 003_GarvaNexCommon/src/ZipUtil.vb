' Creates, extracts, lists and counts zip archives in two ways. One loads an archiver DLL at run
' time from an ArciveInfo (DLL path plus export-name prefix). It refuses to start while the
' "<prefix>GetRunning" export reports nonzero, then passes a command line ("a", "x" or "l") to the
' main export. The other way shows the D_ZipProgress/D_UnZipProgress dialogs or reads the archive
' with java.util.zip streams. DLL extraction and listing try the default password, then each
' listed password, then ask the user, whose entry comes back through the ByRef newPass. Failures
' mostly surface as False, Nothing or -1; the DLL ReadZipList throws instead.
Imports System.Runtime.InteropServices
Imports System.IO
Imports java.io
Imports java.util.zip

Public Class C_ZipUtil
    ''' <summary>
    ''' Builds a command such as a -pX "C:\out\x.zip" "C:\data\" "a\b.txt" and returns True only
    ''' when the archiver returns 0. Each early exit returns False: DLL not loaded, missing export,
    ''' archiver busy, a file outside cutName, a path that exists neither as file nor folder, a
    ''' nonzero result, or any exception.
    ''' </summary>
    Public Shared Function Zip(ByVal files As String(), ByVal outputFileName As String, ByVal IsRemainPath As Boolean, ByVal cutName As String, ByVal arcInfo As C_ZipUtil.ArciveInfo) As Boolean


        Try
            Dim ACTIVE_ARCHIVER As String = arcInfo.path
            Dim ARCHIVER_PROCEDURE_NAME As String = arcInfo.apiName
            Dim ZIP_FILENAME As String = outputFileName


            ' LoadLibrary gives IntPtr.Zero when the DLL cannot be found or loaded.
            Dim LibHandle As IntPtr = LoadLibrary(ACTIVE_ARCHIVER)
            If LibHandle = IntPtr.Zero Then Return False
            Dim defOpt As String = ""
            ' The trailing space lets defOpt be pasted straight in front of the next argument;
            ' with no default password the option is simply left out.
            If arcInfo.defPassword IsNot Nothing AndAlso arcInfo.defPassword <> "" Then
                defOpt = "-p" & arcInfo.defPassword & " "
            End If

            ' The folder is the full path minus its file name, e.g. "out\x.zip" run from C:\cur
            ' gives "C:\cur\out\". It is created up front so the archiver has somewhere to write.
            If Not Directory.Exists(Path.GetFullPath(outputFileName).Replace(Path.GetFileName(outputFileName), "")) Then
                Directory.CreateDirectory(Path.GetFullPath(outputFileName).Replace(Path.GetFileName(outputFileName), ""))
            End If


            ' The export name is the API prefix plus "GetRunning"; a nonzero result means the
            ' archiver is busy, so no command is sent.
            Dim GetRunningAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME & "GetRunning")
            If GetRunningAdr = IntPtr.Zero Then Return False
            Dim GetRunning As ExecuteGetRunning = DirectCast(Marshal.GetDelegateForFunctionPointer(GetRunningAdr, GetType(ExecuteGetRunning)), ExecuteGetRunning)
            If GetRunning() <> 0 Then Return False

            Dim strFiles As String = ""

            For Each fs As String In files
                Dim RPth As String = fs
                ' Paths are trimmed only when IsRemainPath is set and cutName is non-empty. For
                ' example, cutName "C:\data\" and "C:\data\a\b.txt" give "a\b.txt". One file that
                ' does not start with cutName aborts the whole archive.
                If IsRemainPath = True AndAlso Not String.IsNullOrEmpty(cutName) Then


                    If fs.StartsWith(cutName) Then
                        RPth = fs.Substring(cutName.Length)
                    Else
                        Return False
                    End If

                End If

                ' Existence is tested on the full path fs, while the possibly shortened RPth is
                ' what goes into the command.
                If System.IO.File.Exists(fs) Then
                    strFiles &= """" & RPth & """ "
                ElseIf Directory.Exists(fs) Then
                    ' A folder is added as its path (relative once cut) plus a wildcard, and
                    ' Path.Combine("", "*") gives just "*".
                    strFiles &= """" & Path.Combine(RPth, "*") & """ "
                Else
                    Return False
                End If
            Next
            ' Removes the space left after the last quoted name.
            strFiles = strFiles.Trim
            If Not String.IsNullOrEmpty(cutName) Then
                ' Whenever cutName is given, it is quoted and placed ahead of the file list, even
                ' when IsRemainPath is False.
                strFiles = """" & cutName & """ " & strFiles
            End If

            ' Quoting keeps an archive path containing spaces as a single argument.
            ZIP_FILENAME = """" & ZIP_FILENAME & """"

            ' Receives the archiver's text output; its capacity is passed as the buffer size on
            ' the next call.
            Dim ret As New Text.StringBuilder(1024)

            Dim ProcAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME)
            If ProcAdr = IntPtr.Zero Then Return False
            Dim dotnetfunc As ExecuteDelegate = DirectCast(Marshal.GetDelegateForFunctionPointer(ProcAdr, GetType(ExecuteDelegate)), ExecuteDelegate)
            ' No window handle is given. The format expands to a, the optional -p option, the
            ' quoted archive name, then the file list.
            Dim hr As Integer = dotnetfunc.Invoke(IntPtr.Zero, String.Format("a " & defOpt & "{0} {1}", ZIP_FILENAME, strFiles), ret, CUInt(ret.Capacity))

            If hr <> 0 Then Return False
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Extracts all entries, or only targetFile, into an existing folder. Only names ending in
    ''' ".zip" are accepted. On success newPass holds whatever password the user typed, if a prompt
    ''' was needed; it is cleared when the prompt is left blank or is too long.
    ''' </summary>
    Public Shared Function UnZip(ByVal file As String, ByVal outputPath As String, ByVal arcInfo As C_ZipUtil.ArciveInfo, Optional ByVal targetFile As String = "", Optional ByRef newPass As String = "") As Boolean
        Try
            If Path.GetExtension(file) <> ".zip" Then
                Return False
            End If


            If Not Directory.Exists(outputPath) Then
                Return False
            End If

            ' ターゲットのアーカイバをロード

            Dim ACTIVE_ARCHIVER As String = arcInfo.path
            Dim ARCHIVER_PROCEDURE_NAME As String = arcInfo.apiName

            Dim LibHandle As IntPtr = LoadLibrary(ACTIVE_ARCHIVER)
            If LibHandle = IntPtr.Zero Then Return False
            Dim defOpt As String = ""
            If arcInfo.defPassword IsNot Nothing AndAlso arcInfo.defPassword <> "" Then
                defOpt = "-p" & arcInfo.defPassword & " "
            End If

            Dim GetRunningAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME & "GetRunning")
            If GetRunningAdr = IntPtr.Zero Then Return False
            Dim GetRunning As ExecuteGetRunning = DirectCast(Marshal.GetDelegateForFunctionPointer(GetRunningAdr, GetType(ExecuteGetRunning)), ExecuteGetRunning)
            If GetRunning() <> 0 Then Return False

            Dim res As Integer = 0
            Try
                Dim ProcAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME)
                If ProcAdr = IntPtr.Zero Then Return False
                Dim dotnetfunc As ExecuteDelegate = DirectCast(Marshal.GetDelegateForFunctionPointer(ProcAdr, GetType(ExecuteDelegate)), ExecuteDelegate)
                Try
                    ' The command has the form x "a.zip" -pX -o"C:\out" "name" -y. "*" replaces
                    ' the name when no target is given, and -y is appended to the command.
                    If targetFile <> "" Then
                        res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("x " & """{0}"" " & defOpt & "-o""{1}"" " & """{2}"" -y", file, outputPath, targetFile), Nothing, CUInt(0))
                    Else
                        res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("x " & """{0}"" " & defOpt & "-o""{1}"" * -y", file, outputPath), Nothing, CUInt(0))
                    End If
                    If res <> 0 Then
                        ' Retries only after the first attempt fails. If password is Nothing,
                        ' reading Length throws, the outer catch sets res to -1, and the user is
                        ' prompted.
                        For cntP As Integer = 0 To arcInfo.password.Length - 1
                            Try
                                ' The default password was already tried, so it is skipped. An
                                ' empty entry means retrying with no -p option at all.
                                If arcInfo.password(cntP) = arcInfo.defPassword Then
                                    Continue For
                                End If
                                If arcInfo.password(cntP) <> "" Then
                                    defOpt = "-p" & arcInfo.password(cntP) & " "
                                Else
                                    defOpt = ""
                                End If
                                If targetFile <> "" Then
                                    res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("x " & """{0}"" " & defOpt & "-o""{1}"" " & """{2}"" -y", file, outputPath, targetFile), Nothing, CUInt(0))
                                Else
                                    res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("x " & """{0}"" " & defOpt & "-o""{1}"" * -y", file, outputPath), Nothing, CUInt(0))
                                End If
                                ' The first password that gives 0 ends the search.
                                If res = 0 Then
                                    Exit For
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    End If

                Catch ex As Exception
                    ' An exception from the archiver call counts as a failure, so the prompt below
                    ' is still offered.
                    res = -1
                End Try
                If res <> 0 Then
                    ' The user is asked for a password of at most 64 characters. VB's InputBox
                    ' returns an empty string on Cancel, so Cancel and a blank OK both abort.
                    newPass = InputBox("パスワードを入力してください。(64文字以下)" & vbCrLf & "中止する場合は、空白のまま[OK]、または" _
                    & vbCrLf & "[キャンセル]をクリックしてください。", "パスワード要求")
                    ' The trimmed entry must be non-empty and at most 64 characters. It gets
                    ' exactly one attempt, without the default option.
                    If newPass.Trim() <> "" And newPass.Trim.Length <= 64 Then
                        If targetFile <> "" Then
                            res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("x " & """{0}"" -p" & newPass.Trim() & " -o""{1}"" " & """{2}"" -y", file, outputPath, targetFile), Nothing, CUInt(0))

                        Else
                            res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("x " & """{0}"" -p" & newPass.Trim() & " -o""{1}"" * -y", file, outputPath), Nothing, CUInt(0))
                        End If
                    Else
                        newPass = ""
                        Return False
                    End If
                End If
            Catch ex As Exception
                Return False
            Finally
                ' Runs on every exit from the inner Try, including the early Return False when the
                ' main export is missing or the prompt is abandoned.
                FreeLibrary(LibHandle)
            End Try


            If res <> 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lists the archive through the DLL and returns C_FileAtributeInZipFile records. It returns
    ''' Nothing if the prompt is abandoned or listing still fails. Errors are raised as exceptions,
    ''' each rewrapped by the outer catch with a Japanese "library failure (2)" prefix.
    ''' </summary>
    Public Shared Function ReadZipList(ByVal zFile As String, _
                                    ByVal arcinfo As C_ZipUtil.ArciveInfo, ByRef newPass As String) As ArrayList

        Dim dirbuf As New ArrayList
        Dim LibHandle As IntPtr = IntPtr.Zero
        Try

            If System.IO.Path.GetExtension(zFile) <> ".zip" Then
                Throw New Exception("無効な拡張子")
            End If

            Dim ACTIVE_ARCHIVER As String = arcinfo.path
            Dim ARCHIVER_PROCEDURE_NAME As String = arcinfo.apiName


            LibHandle = LoadLibrary(ACTIVE_ARCHIVER)
            If LibHandle = IntPtr.Zero Then Throw New Exception("ライブラリロードエラー")

            Dim defOpt As String = ""
            If arcinfo.defPassword IsNot Nothing AndAlso arcinfo.defPassword <> "" Then
                defOpt = "-p" & arcinfo.defPassword & " "
            End If

            Dim GetRunningAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME & "GetRunning")
            If GetRunningAdr = IntPtr.Zero Then Throw New Exception("API取得エラー")
            Dim GetRunning As ExecuteGetRunning = _
                DirectCast(Marshal.GetDelegateForFunctionPointer(GetRunningAdr, GetType(ExecuteGetRunning)), ExecuteGetRunning)
            If GetRunning() <> 0 Then Throw New Exception("無効な拡張子")

            Dim GetFileCountAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME & "GetFileCount")
            If GetFileCountAdr = IntPtr.Zero Then Throw New Exception("API取得エラー(2)")
            Dim GetFileCount As ExecuteFileCount = _
                DirectCast(Marshal.GetDelegateForFunctionPointer(GetFileCountAdr, GetType(ExecuteFileCount)), ExecuteFileCount)

            Dim res As Integer = 0
            ' The file count only sizes the output buffer: 10 files give 10*150+500 = 2000
            ' characters. A count of 0 or less (empty archive or error) falls back to 8191.
            res = GetFileCount.Invoke(zFile)
            Dim value As Integer = 0
            If res > 0 Then
                value = res * 150 + 500
            Else
                value = 8191
            End If
            Dim ret As New Text.StringBuilder(value)

            Dim ProcAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME)
            If ProcAdr = IntPtr.Zero Then Throw New Exception("API取得エラー(3)")
            Dim dotnetfunc As ExecuteDelegate = _
                DirectCast(Marshal.GetDelegateForFunctionPointer(ProcAdr, GetType(ExecuteDelegate)), ExecuteDelegate)
            Try

                ' The command is l "a.zip" followed by the optional -p option. The same ret buffer
                ' is passed to every retry below.
                res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("l " & """{0}"" " & defOpt & "", zFile), ret, CUInt(ret.Capacity))
                ' Unlike UnZip, a missing password list here just skips the retries.
                If res <> 0 AndAlso arcinfo.password IsNot Nothing Then
                    For cntP As Integer = 0 To arcinfo.password.Length - 1
                        Try
                            If arcinfo.password(cntP) = arcinfo.defPassword Then
                                Continue For
                            End If
                            If arcinfo.password(cntP) <> "" Then
                                defOpt = "-p" & arcinfo.password(cntP) & " "
                            Else
                                defOpt = ""
                            End If
                            res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("l " & """{0}"" " & defOpt & "", zFile), ret, CUInt(ret.Capacity))
                            If res = 0 Then
                                Exit For
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If
            Catch ex As Exception
                ' Any exception from the calls above is replaced by a generic library-failure
                ' exception, dropping the original message.
                Throw New Exception("ライブラリ障害")
            End Try

            If res <> 0 Then
                newPass = InputBox("パスワードを入力してください。(64文字以下)" & vbCrLf & "中止する場合は、空白のまま[OK]、または[キャンセル]を" _
                                    & vbCrLf & "クリックしてください。", "パスワード要求")
                If newPass.Trim() <> "" And newPass.Trim.Length <= 64 Then
                    ' A single listing attempt with the typed password.
                    res = dotnetfunc.Invoke(IntPtr.Zero, String.Format("l " & """{0}"" -p" & newPass.Trim() & " ", zFile), ret, CUInt(ret.Capacity))
                Else
                    newPass = ""
                    Return Nothing
                End If
            End If


            If res = 0 Then
                ' Keeps only lines that start with a parsable date, so headers and separators are
                ' dropped before column parsing.
                Dim listLines As ArrayList = GetFileSpec(ret)
                If listLines Is Nothing Then Return Nothing

                For Each sr As String In listLines
                    Dim inDat As New C_FileAtributeInZipFile
                    ' Columns are fixed: the name is everything from character 53 on, and the date
                    ' is the first 19 characters. A kept line shorter than 53 characters throws,
                    ' which surfaces as the wrapped exception.
                    inDat.FileName = sr.Substring(53, sr.Length - 53).Trim
                    inDat.LastWriteDateTime = DateTime.Parse(sr.Substring(0, 19))
                    ' A size field that is blank or not numeric is recorded as 0.
                    If IsNumeric(sr.Substring(26, 12).Trim) Then
                        inDat.Size = CType(sr.Substring(26, 12).Trim, Long)
                    Else
                        inDat.Size = 0
                    End If
                    dirbuf.Add(inDat)
                Next

                Return dirbuf
            End If

            Return Nothing

        Catch ex As Exception
            ' The original message follows the prefix on a new line, so callers see both.
            Throw New Exception("ライブラリ障害(2)" & vbCrLf & ex.Message)
        Finally
            ' The library stays loaded through the password prompt's attempt and is freed here.
            If LibHandle <> IntPtr.Zero Then FreeLibrary(LibHandle)
        End Try
    End Function

    ''' <summary>
    ''' Splits the archiver text on carriage returns. A line is kept only when its first 19
    ''' characters parse as a DateTime in the current culture; shorter lines throw inside Substring
    ''' and are dropped. It returns an empty list, not Nothing, when nothing matches.
    ''' </summary>
    Private Shared Function GetFileSpec(ByVal buf As Text.StringBuilder) As ArrayList

        Dim inBuf As String = buf.ToString()
        Dim inLst() As String = inBuf.Split(New Char() {Chr(13)})

        '取り込み
        Dim buff As New ArrayList
        For cnt As Integer = 0 To inLst.Length - 1
            Try
                Dim lDAte As DateTime = DateTime.Parse(inLst(cnt).Substring(0, 19))

                buff.Add(inLst(cnt))
            Catch ex As Exception

            End Try
        Next
        Return buff

    End Function

    ''' <summary>
    ''' Hands the inputs to D_ZipProgress through its fields, then shows it modally. Success means
    ''' the dialog closed with OK; any exception gives False.
    ''' </summary>
    Public Shared Function Zip(ByVal files As String(), ByVal outpuFileName As String, ByVal IsRemainPath As Boolean, ByVal cutName As String) As Boolean

        Try
            If Not Directory.Exists(Path.GetFullPath(outpuFileName).Replace(Path.GetFileName(outpuFileName), "")) Then
                Directory.CreateDirectory(Path.GetFullPath(outpuFileName).Replace(Path.GetFileName(outpuFileName), ""))
            End If
            Dim fs As New D_ZipProgress
            ' The progress bar starts at 0 and advances one unit per step.
            fs.prgProcess.Step = 1
            fs.prgProcess.Value = 0
            fs.FILES = files
            fs.OUTPUT_FILENAME = outpuFileName
            fs.CUTNAME = cutName
            fs.ISRemainPAth = IsRemainPath
            fs.StartPosition = FormStartPosition.CenterScreen
            ' TopMost keeps the modal dialog above other windows while it runs.
            fs.TopMost = True
            fs.ShowDialog()
            If fs.DialogResult <> DialogResult.OK Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Applies the same ".zip" and existing-folder checks as the DLL overload, then hands the work
    ''' to D_UnZipProgress and returns True only on OK.
    ''' </summary>
    Public Shared Function UnZip(ByVal file As String, ByVal outputPath As String, Optional ByVal targetFile As String = "") As Boolean
        Try
            If Path.GetExtension(file) <> ".zip" Then
                Return False
            End If


            If Not Directory.Exists(outputPath) Then
                Return False
            End If
            Dim fs As New D_UnZipProgress
            fs.prgProcess.Step = 1
            fs.prgProcess.Value = 0
            fs.FILES = file
            fs.OUTPUT_PATH = outputPath
            fs.TARGETFILE = targetFile
            fs.StartPosition = FormStartPosition.CenterScreen
            fs.TopMost = True
            fs.ShowDialog()
            If fs.DialogResult <> DialogResult.OK Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Walks the entries with java.util.zip and skips directory entries. The streams are opened
    ''' outside the Try, so a missing or unreadable file throws to the caller; errors while reading
    ''' return Nothing.
    ''' </summary>
    Public Shared Function ReadZipList(ByVal zFile As String) As ArrayList
        Dim fi As New FileInputStream(zFile)
        Dim zis As New ZipInputStream(fi)
        Dim dirbuf As New ArrayList

        Try
            While True
                Dim entry As ZipEntry = zis.getNextEntry()
                ' A record is created before the end-of-stream check and simply discarded when
                ' entry is Nothing.
                Dim inDat As New C_FileAtributeInZipFile
                If entry Is Nothing Then
                    Exit While
                End If
                If entry.isDirectory = False Then

                    inDat.FileName = entry.getName()

                    ' ZipEntry.getTime is milliseconds since the Unix epoch, matching
                    ' fromEpochTime.
                    inDat.LastWriteDateTime = fromEpochTime(entry.getTime())
                    ' ZipEntry.getSize returns -1 when the size is not known from the stream, and
                    ' that value is stored as is.
                    inDat.Size = entry.getSize()

                    dirbuf.Add(inDat)
                End If
            End While
            ' Closing and clearing the streams here stops Finally from closing them twice; on an
            ' exception Finally does the closing.
            zis.close()
            fi.close()
            zis = Nothing
            fi = Nothing

            Return dirbuf
        Catch ex As Exception
            Return Nothing
        Finally
            If zis IsNot Nothing Then
                zis.close()
                zis = Nothing
            End If
            If fi IsNot Nothing Then
                fi.close()
                fi = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the DLL's own count from "&lt;prefix&gt;GetFileCount". It returns 0 when the DLL or
    ''' export cannot be loaded, and -1 on an exception. No GetRunning check is made.
    ''' </summary>
    Public Shared Function CountFileInZipList(ByVal zFile As String, ByVal arcinfo As C_ZipUtil.ArciveInfo) As Integer
        Try

            Dim ACTIVE_ARCHIVER As String = arcinfo.path
            Dim ARCHIVER_PROCEDURE_NAME As String = arcinfo.apiName


            Dim LibHandle As IntPtr = LoadLibrary(ACTIVE_ARCHIVER)
            If LibHandle = IntPtr.Zero Then Return 0

            Dim defOpt As String = ""
            ' An empty password array makes password(0) throw, which the catch turns into -1.
            If arcinfo.password IsNot Nothing AndAlso arcinfo.password(0) <> "" Then
                defOpt = "-p" & arcinfo.password(0) & " "
            End If


            Dim GetFileCountAdr As IntPtr = GetProcAddress(LibHandle, ARCHIVER_PROCEDURE_NAME & "GetFileCount")
            If GetFileCountAdr = IntPtr.Zero Then Return 0
            Dim GetFileCount As ExecuteFileCount = DirectCast(Marshal.GetDelegateForFunctionPointer(GetFileCountAdr, GetType(ExecuteFileCount)), ExecuteFileCount)

            Return GetFileCount.Invoke(zFile)

        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Counts non-directory entries with java.util.zip and returns -1 if reading fails partway. As
    ''' in ReadZipList, a file that cannot be opened throws to the caller.
    ''' </summary>
    Public Shared Function CountFileInZipList(ByVal zFile As String) As Integer
        Dim fi As New FileInputStream(zFile)
        Dim zis As New ZipInputStream(fi)
        Dim res As Integer = 0
        Try
            While True
                Dim entry As ZipEntry = zis.getNextEntry()
                If entry Is Nothing Then
                    Exit While
                End If
                If entry.isDirectory = False Then
                    res += 1
                End If
            End While
            zis.close()
            fi.close()
            zis = Nothing
            fi = Nothing


            Return res
        Catch ex As Exception
            Return -1
        Finally
            If zis IsNot Nothing Then
                zis.close()
                zis = Nothing
            End If
            If fi IsNot Nothing Then
                fi.close()
                fi = Nothing
            End If
        End Try


    End Function

    ' New Epoch Time
    Public Shared Function toEpochTime(ByVal dt As DateTime) As Long
        ' DateTime ticks at 1970-01-01 00:00 UTC. Ticks are 100 ns, so dividing by 10000 gives
        ' milliseconds: one second after the epoch is 10,000,000 ticks, or 1000.
        Dim TICKS_AT_EPOCH As Long = 621355968000000000L
        Dim utcTicks As Long = dt.ToUniversalTime().Ticks

        ' VB's "/" produces a Double, so the conversion back to Long rounds rather than truncates
        ' any sub-millisecond remainder.
        Return ((utcTicks - TICKS_AT_EPOCH) / 10000)

    End Function

    ' From New Epoch
    Public Shared Function fromEpochTime(ByVal epo As Long) As DateTime
        ' Reverses toEpochTime: 1000 ms becomes 1970-01-01 00:00:01.
        Dim TICKS_AT_EPOCH As Long = 621355968000000000L

        ' The built DateTime has Unspecified kind, which ToLocalTime treats as UTC before shifting
        ' to local time.
        Return New DateTime((epo * 10000) + TICKS_AT_EPOCH).ToLocalTime()
    End Function

    ''' <summary>
    ''' Holds the settings for the DLL-based methods. path is the DLL to load and apiName the export
    ''' prefix. defPassword is tried first, then each password entry in order.
    ''' </summary>
    Public Class ArciveInfo
        Public path As String
        Public apiName As String

        Public defPassword As String
        Public password() As String
    End Class

#Region "WIN32-API定義"

    ''' <summary>
    ''' Auto lets the runtime choose the Unicode LoadLibrary on Unicode platforms. GetProcAddress
    ''' takes ANSI export names, so the plain Declare default suits it.
    ''' </summary>
    Private Declare Auto Function LoadLibrary Lib "kernel32" ( _
        ByVal lpFileName As String) As IntPtr

    Private Declare Function FreeLibrary Lib "kernel32" ( _
        ByVal hModule As IntPtr) As Boolean

    Private Declare Function GetProcAddress Lib "kernel32" ( _
        ByVal hModule As IntPtr, _
        ByVal lpProcName As String) As IntPtr

    ''' <summary>
    ''' Main archiver entry point: window handle, command line, output buffer and its size. Ansi
    ''' marshaling converts the command to the system code page. The extraction calls pass Nothing
    ''' with size 0 when no output is wanted.
    ''' </summary>
    <UnmanagedFunctionPointer(CallingConvention.Winapi, CharSet:=CharSet.Ansi)> _
    Private Delegate Function ExecuteDelegate( _
        ByVal _hwnd As IntPtr, _
        <MarshalAs(UnmanagedType.LPStr)> ByVal _szCmdLine As String, _
        <MarshalAs(UnmanagedType.LPStr)> ByVal _szOutput As System.Text.StringBuilder, _
        ByVal _dwSize As UInt32) As Integer
    ''' <summary>
    ''' Takes the archive path and returns its entry count; callers treat a value of 0 or less as
    ''' unknown.
    ''' </summary>
    <UnmanagedFunctionPointer(CallingConvention.Winapi, CharSet:=CharSet.Ansi)> _
    Private Delegate Function ExecuteFileCount( _
   <MarshalAs(UnmanagedType.LPStr)> ByVal _szArcFile As String) As Integer
    ''' <summary>
    ''' Reports whether the archiver is busy; 0 means idle.
    ''' </summary>
    <UnmanagedFunctionPointer(CallingConvention.Winapi, CharSet:=CharSet.Ansi)> _
    Private Delegate Function ExecuteGetRunning() As Integer


#End Region

End Class

''' <summary>
''' One entry of an archive listing. The listing methods here fill only FileName, Size and
''' LastWriteDateTime; CompressSize, CRC and CreateDateTime keep their defaults.
''' </summary>
Public Class C_FileAtributeInZipFile
    Public FileName As String
    Public Size As Long
    Public CompressSize As Long
    Public CRC As Long
    Public CreateDateTime As New DateTime
    Public LastWriteDateTime As DateTime
End Class
