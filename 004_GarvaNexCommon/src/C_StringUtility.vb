' Provides shared helpers for byte arrays and strings. They trim zero bytes, split strings into
' fixed-length pieces, join and chunk byte arrays, split bytes on a separator pattern, and check a
' password against minimum counts per character class. The methods keep no state and don't call
' each other. CutByteByPatern hands its work to the D_StringUtility_CutByteByPatern dialog: it
' sets the dialog's input properties, shows it modally and reads its result list afterwards.
' NullCutBytes, SeparateByCharSize and JoinByte rethrow failures, while the other three turn them
' into Nothing or False.
Imports System
Imports System.Collections.Generic
Imports System.Linq

Public Class C_StringUtility

    ''' <summary>
    ''' パターンとの合致判定開始位置
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CHECK_START_POSITION
        ''' <summary>
        ''' Selects the front mode of NullCutBytes, which keeps only the bytes before the first
        ''' zero.
        ''' </summary>
        LOW
        ''' <summary>
        ''' Selects the default mode of NullCutBytes, which drops only the run of zero bytes at the
        ''' end.
        ''' </summary>
        HIGH
    End Enum
    ''' <summary>
    ''' 文字種
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CHARSET
        ''' <summary>
        ''' In CheckPasswordAppropriate, ALPAONLY keeps only the letter minimum and sets the other
        ''' two minimums to zero.
        ''' </summary>
        ALPAONLY
        NUMONLY
        ALPAANDNUM
        ''' <summary>
        ''' ALL keeps all three minimums as they were passed.
        ''' </summary>
        ALL
    End Enum
    ''' <summary>
    ''' パスワードアプロプライエイト判定フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CPA_REASON
        ''' <summary>
        ''' Returned through the ByRef reason of CheckPasswordAppropriate: LENGTH_ERR when the
        ''' password is shorter than the minimum length, CONDITION_ERR when a class count falls
        ''' short.
        ''' </summary>
        NOPROBLEM
        LENGTH_ERR
        CONDITION_ERR
    End Enum
    ''' <summary>
    ''' バイナリNULLカット
    ''' </summary>
    ''' <param name="inByte">対象バイト列</param>
    ''' <param name="ind">開始位置指定フラグ</param>
    ''' <returns>後端NULLカットしたバイト列</returns>
    ''' <remarks></remarks>
    Public Shared Function NullCutBytes(ByVal inByte() As Byte, Optional ByVal ind As CHECK_START_POSITION = CHECK_START_POSITION.HIGH) As Byte()
        Try
            ' HIGH walks back to the last non-zero byte and keeps everything up to it, so zeros
            ' inside the data stay: {1,0,2,0,0} gives {1,0,2}.
            If ind = CHECK_START_POSITION.HIGH Then
                For ind1 As Integer = inByte.Length - 1 To 0 Step -1
                    '後方からnullを捜す
                    If Not inByte(ind1) = 0 Then
                        '一番後方からnull以外を捜す
                        If ind1 + 1 < inByte.Length Then
                            Dim ret(ind1) As Byte
                            For ind2 As Integer = 0 To ind1
                                ret(ind2) = inByte(ind2)
                            Next
                            Return ret
                        Else
                            Return inByte
                        End If
                    End If
                Next
                ' Every byte is zero (or there is none), so nothing is left.
                Return New Byte() {}
            Else
                ' LOW stops at the first zero and drops it and everything after it, even non-zero
                ' bytes, so {1,2,0,3} gives {1,2}.
                For ind1 As Integer = 0 To inByte.Length - 1
                    '前方からnullを捜す
                    If inByte(ind1) = 0 Then
                        '一番前方からnullを捜す
                        If ind1 = 0 Then
                            ' A zero in the first position yields Nothing rather than an empty
                            ' array, so callers of this mode must check for Nothing.
                            Return Nothing
                        End If
                        Dim ret(ind1 - 1) As Byte
                        For ind2 As Integer = 0 To ind1 - 1
                            ret(ind2) = inByte(ind2)
                        Next
                        Return ret
                    End If
                Next

            End If
            ' Reached in LOW mode when no cut applies: an array with no zero, or an empty array.
            ' The input is returned as is.
            Return inByte
        Catch exp As Exception
            ' Exceptions, such as the NullReferenceException from a Nothing array, are passed on
            ' to the caller.
            Throw exp
        End Try
    End Function
    ''' <summary>
    ''' 文字列指定バイト数分割 ※先頭から…
    ''' </summary>
    ''' <param name="InStr">分割文字列</param>
    ''' <param name="size">分割byte数</param>
    ''' <returns>分割後の文字列リスト</returns>
    ''' <remarks></remarks>
    Public Shared Function SeparateByCharSize(ByVal InStr As String, ByVal size As Integer) As ArrayList
        Try

            Dim RetList As New ArrayList
            Dim ParNum As Integer
            ' Lengths are counted in string characters, not encoded bytes; a size at or above the
            ' length returns the whole string as the only item, and an empty string always gives
            ' one empty item.
            If size >= InStr.Length Then
                ParNum = 1
            Else
                ' CInt rounds the quotient, so ParNum can exceed the pieces needed but never falls
                ' short, and the Exit For below stops after the last piece. For example,
                ' length 10 and size 4 give CInt(2.5)=2 and ParNum 3, with pieces of 4, 4 and 2. A
                ' size of 0 makes the quotient infinite and CInt throws.
                ParNum = CInt(InStr.Length / size) + 1
            End If
            If ParNum > 1 Then
                For ind As Integer = 0 To ParNum - 1
                    ' A piece that reaches or passes the end takes the rest of the string and ends
                    ' the loop, so an exact multiple adds no empty item: length 8 with size 4
                    ' gives two pieces of 4.
                    If (ind * size + size) >= InStr.Length Then
                        RetList.Add(InStr.Substring(ind * size, InStr.Length - ind * size))
                        Exit For
                    Else
                        RetList.Add(InStr.Substring(ind * size, size))
                    End If
                Next
            Else
                RetList.Add(InStr)
            End If
            Return RetList
        Catch exp As Exception
            Throw exp
        End Try
    End Function
    ''' <summary>
    ''' バイト列結合
    ''' </summary>
    ''' <param name="inList">バイト列リスト</param>
    ''' <returns>バイト列</returns>
    ''' <remarks></remarks>
    Public Shared Function JoinByte(ByVal inList As ArrayList) As Byte()
        Try
            ' This first pass totals the lengths so the result is allocated once; a Nothing or
            ' non-byte-array element throws here.
            Dim Length As Long = 0
            For ind As Integer = 0 To inList.Count - 1
                Length += DirectCast(inList(ind), Byte()).Count
            Next
            ' An empty list leaves Length at 0, so ret(-1) is an empty array.
            Dim ret(Length - 1) As Byte
            Dim ind1 As Integer = 0
            Dim ByteBuf() As Byte
            ' Arrays are copied in list order, with ind1 tracking the write offset, so {1,2}
            ' followed by {3} gives {1,2,3}.
            For Each ByteBuf In inList
                Array.Copy(ByteBuf, 0, ret, ind1, ByteBuf.Length)
                ind1 += ByteBuf.Length
            Next
            Return ret
        Catch exp As Exception
            Throw exp
        End Try
    End Function
    ''' <summary>
    ''' サイズでのバイト列分割(余り対応)
    ''' </summary>
    ''' <param name="srcByte">分割対象bytes</param>
    ''' <param name="cutSize">分割サイズ</param>
    ''' <returns>分割後のバイト列リスト</returns>
    ''' <remarks></remarks>
    Public Shared Function CutByteAsSize(ByVal srcByte() As Byte, ByVal cutSize As Integer) As Generic.List(Of Byte())
        Try
            Dim List As New Generic.List(Of Byte())
            Dim ind As Integer = 0
            Dim remainLength As Integer = srcByte.Length
            ' Every piece is cutSize long except the last, which takes the remainder: 10 bytes
            ' with cutSize 4 give 4, 4 and 2 as remainLength runs 10, 6, 2, -2. An empty source
            ' gives an empty list.
            While remainLength > 0
                Dim baseLength As Integer = Math.Min(cutSize, remainLength)
                Dim Buf(0 To baseLength - 1) As Byte
                Array.Copy(srcByte, ind * cutSize, Buf, 0, Buf.Length)
                List.Add(Buf)
                ind += 1
                remainLength -= cutSize
            End While
            Return List
        Catch
            ' Any exception, such as one from a Nothing source, returns Nothing instead of
            ' propagating.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' パターンでのバイト列分割
    ''' </summary>
    ''' <param name="srcByte">対象バイト列</param>
    ''' <param name="ptn">分割パターン</param>
    ''' <returns>分割後のバイト列リスト</returns>
    ''' <remarks></remarks>
    Public Shared Function CutByteByPatern(ByVal srcByte() As Byte _
                                , ByVal ptn() As Byte _
                                , Optional ByVal name As String = "" _
                                , Optional ByVal fixLength As Integer = 0) As Generic.List(Of Byte())
        ' The dialog is created before the Try so that the Catch can dispose it.
        Dim ddl As New D_StringUtility_CutByteByPatern
        Try
            Dim ret As New Generic.List(Of Byte())
            ' Only a source longer than the pattern goes to the dialog; a shorter or equal one
            ' comes back unsearched as a one-item list holding the same array.
            If srcByte.Length > ptn.Length Then
                With ddl
                    .SRCBYTE = srcByte
                    .CUTPATERN = ptn
                    .ObjectName = name
                    .FIXDATALEN = fixLength
                    ' The dialog stays minimized and off the taskbar; ShowDialog blocks until its
                    ' worker finishes or the dialog is closed, and only then is CUTLISTB read.
                    .WindowState = FormWindowState.Minimized
                    .ShowInTaskbar = False
                    .ShowDialog()
                    ' Cancel and Abort (a worker error) both give Nothing, so a caller cannot tell
                    ' a failure from a cancel.
                    If .DialogResult <> Windows.Forms.DialogResult.OK Then
                        .Dispose()
                        Return Nothing
                    End If
                    ret = .CUTLISTB
                End With
            Else
                ret.Add(srcByte)
            End If
            ddl.Dispose()
            Return ret
        Catch
            If Not ddl Is Nothing Then
                ddl.Dispose()
            End If
            ' Any exception, including one from a Nothing source or pattern, disposes the dialog
            ' and returns Nothing.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' パスワードアプロプライエイト判定処理
    ''' </summary>
    ''' <param name="pass">パスワード文字列</param>
    ''' <param name="length">最小長さ</param>
    ''' <param name="patern">アルファ、ニューメリック、アルファニューメリック文字種指定オプション</param>
    ''' <param name="reason">判定アプリプライエイト判定フラグ</param>
    ''' <param name="minCountA">アルファベット：最小数判定なしの場合０にすること。デフォルトは１
    '''                                  但しpaternにてAlpaOnly指定の場合は不問</param>
    ''' <param name="minCountN">数字：最小数判定なしの場合０にすること。デフォルトは１
    '''                                  但しpaternにてNumOnly指定の場合は不問</param>
    ''' <param name="minCountC">特殊文字：最小数判定なしの場合０にすること。デフォルトは１
    '''                                  但しpaternにてalpaAndNumOnly指定の場合は不問</param>
    ''' <returns>判定結果(True:OK/False:NG）</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckPasswordAppropriate(ByVal pass As String _
                                                    , ByVal length As Integer _
                                                    , ByVal patern As CHARSET _
                                                    , Optional ByRef reason As CPA_REASON = CPA_REASON.NOPROBLEM _
                                                    , Optional ByVal minCountA As Integer = 1 _
                                                    , Optional ByVal minCountN As Integer = 1 _
                                                    , Optional ByVal minCountC As Integer = 1) As Boolean
        Try
            Dim countA As Integer = 0
            Dim countN As Integer = 0
            Dim countC As Integer = 0
            ' reason is reset first so that a passing call reports NOPROBLEM; a Nothing password
            ' throws at the length check and returns False with reason still NOPROBLEM.
            reason = CPA_REASON.NOPROBLEM
            If pass.Length < length Then
                reason = CPA_REASON.LENGTH_ERR
                Return False
            End If
            ' Each character counts once: A-Z and a-z count as letters, ASCII 0-9 and full-width
            ' ０-９ as digits, and anything else as special.
            For ind As Integer = 0 To pass.Length - 1
                Select Case pass.Substring(ind, 1)
                    Case "A" To "Z"
                        countA += 1
                    Case "a" To "z"
                        countA += 1
                    Case "0" To "9"
                        countN += 1
                    Case "０" To "９"
                        countN += 1
                    Case Else
                        countC += 1
                End Select
            Next
            ' The pattern only zeroes the minimums of classes it doesn't require and never rejects
            ' characters of other classes, so "abc!" passes ALPAONLY.
            Select Case patern
                Case CHARSET.ALPAONLY
                    minCountC = 0
                    minCountN = 0
                Case CHARSET.NUMONLY
                    minCountA = 0
                    minCountC = 0
                Case CHARSET.ALPAANDNUM
                    minCountC = 0
            End Select
            ' With the defaults, "abc12" passes ALPAANDNUM (3 letters, 2 digits, special minimum
            ' zeroed) but fails ALL, because 0 specials is below 1, and reason becomes
            ' CONDITION_ERR.
            If (countA >= minCountA And _
                countN >= minCountN And _
                countC >= minCountC) Then
                Return True
            Else
                reason = CPA_REASON.CONDITION_ERR
                Return False
            End If
        Catch
            Return False
        End Try
    End Function
End Class
