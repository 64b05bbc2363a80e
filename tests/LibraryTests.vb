''' <summary>Jobs of the library GarvaNex.Common and the rules they rest on.</summary>
Public Class LibraryTests

    <Fact>
    Public Sub ZipListAndUnzipGiveBackFilesAndFolders()
        Dim d As String = NewTempDir()
        Dim src As String = Path.Combine(d, "src")
        Directory.CreateDirectory(Path.Combine(src, "sub"))
        File.WriteAllText(Path.Combine(src, "a.txt"), "alpha")
        ' The upper bound 200000 gives 200,001 bytes, and i Mod 251 fills them with a repeating
        ' 0..250 ramp, so a swapped or shortened entry cannot compare equal.
        Dim big(200000) As Byte
        For i As Integer = 0 To big.Length - 1 : big(i) = CByte(i Mod 251) : Next
        File.WriteAllBytes(Path.Combine(src, "sub", "b.bin"), big)
        Dim zipPath As String = Path.Combine(d, "out.zip")

        Dim files As String() = {Path.Combine(src, "a.txt"), Path.Combine(src, "sub", "b.bin")}
        ' The last argument is src followed by a separator, a prefix that both listed paths share.
        Assert.True(C_ZipUtil.Zip(files, zipPath, True, src & Path.DirectorySeparatorChar))

        Dim list As ArrayList = C_ZipUtil.ReadZipList(zipPath)
        ' ReadZipList gives exactly one item per zipped file; the sub folder in b.bin's path adds
        ' no item of its own.
        Assert.Equal(2, list.Count)
        Dim sizes As New List(Of Long)
        For Each a As C_FileAtributeInZipFile In list : sizes.Add(a.Size) : Next
        ' 5 is the byte length of "alpha" and big.Length is 200,001, so each item's Size is the
        ' file's uncompressed length.
        Assert.Contains(5L, sizes)
        Assert.Contains(CLng(big.Length), sizes)

        Dim outDir As String = Path.Combine(d, "out")
        Directory.CreateDirectory(outDir)
        Assert.True(C_ZipUtil.UnZip(zipPath, outDir))
        ' AllDirectories is searched, so the count holds wherever under outDir UnZip places b.bin.
        Dim unpacked As String() = Directory.GetFiles(outDir, "*", SearchOption.AllDirectories)
        Assert.Equal(2, unpacked.Length)
        ' Only the unpacked b.bin can match big byte for byte.
        Assert.Contains(unpacked, Function(f) File.ReadAllBytes(f).SequenceEqual(big))
        Assert.Contains(unpacked, Function(f) Path.GetFileName(f) = "a.txt" AndAlso File.ReadAllText(f) = "alpha")
    End Sub

    <Fact>
    Public Sub UnzipOfDamagedEntryFailsAndLeavesTheFileClosed()
        Dim d As String = NewTempDir()
        Dim src As String = Path.Combine(d, "c.bin")
        File.WriteAllBytes(src, Enumerable.Range(0, 100000).Select(Function(i) CByte(i Mod 7)).ToArray())
        Dim zipPath As String = Path.Combine(d, "damaged.zip")
        Assert.True(C_ZipUtil.Zip({src}, zipPath, False, ""))
        ' A wrong CRC in the entry's header: reading its data fails at the end of the entry.
        Dim bytes As Byte() = File.ReadAllBytes(zipPath)
        ' Offset 14 of the first local file header starts its CRC-32 field, after 4 signature, 2
        ' version, 2 flags, 2 method, 2 time and 2 date bytes; flipping its first byte makes the
        ' stored CRC disagree with the data.
        bytes(14) = CByte(bytes(14) Xor &HFF)
        File.WriteAllBytes(zipPath, bytes)

        Dim outDir As String = Path.Combine(d, "out")
        Directory.CreateDirectory(outDir)
        ' UnZip reports the damage by returning False; an exception here would fail the test
        ' instead.
        Assert.False(C_ZipUtil.UnZip(zipPath, outDir))
        ' Opening c.bin with FileShare.None throws if UnZip still holds a handle on the partly
        ' written file, so this line is the check that it was closed.
        File.Open(Path.Combine(outDir, "c.bin"), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    ''' <summary>Runs a zip job while a timer hands its progress dialog (of type T) to onTick.</summary>
    Private Shared Function Watched(Of T As Form)(ByVal job As Func(Of Boolean), ByVal onTick As Action(Of Form)) As Boolean
        ' A Windows Forms timer ticks on this thread through its message loop, so onTick runs only
        ' while job pumps messages, as a modal progress dialog of type T does.
        Dim tm As New Timer() With {.Interval = 20}
        AddHandler tm.Tick, Sub()
                                ' Before the dialog opens or after it closes no T is found, and
                                ' the tick does nothing.
                                Dim f As Form = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                If f IsNot Nothing Then onTick(f)
                            End Sub
        tm.Start()
        Try
            Return job()
        Finally
            ' Disposing in Finally stops the ticks even when job throws, so no later test receives
            ' them.
            tm.Dispose()
        End Try
    End Function

    ''' <summary>Presses Cancel a moment into the job, and gives the worker time to stop.</summary>
    Private Shared Sub PressCancel(ByVal f As Form)
        ' Runs inside a tick: the 200 ms wait lets the job get under way before Cancel is pressed.
        Threading.Thread.Sleep(200)
        ' CancelButton is the form's designated cancel button; a dialog without one would throw
        ' here.
        f.CancelButton.PerformClick()
        ' While this wait blocks the message loop no further tick can run, so Cancel is not
        ' pressed again during it.
        Threading.Thread.Sleep(500)
    End Sub

    <Fact>
    Public Sub ZipOfManyFilesMovesTheBarAndTheirUnzipStopsOnCancel()
        Dim d As String = NewTempDir()
        Dim files As New List(Of String)
        ' 1,000 files of 4,000 bytes give the zip enough steps for a tick to catch the bar part
        ' way.
        For i As Integer = 1 To 1000
            files.Add(Path.Combine(d, "f" & i & ".txt"))
            File.WriteAllText(files(i - 1), New String("x"c, 4000))
        Next
        Dim zipPath As String = Path.Combine(d, "many.zip")
        Dim seen As New List(Of Integer)
        Assert.True(Watched(Of D_ZipProgress)(Function() C_ZipUtil.Zip(files.ToArray(), zipPath, False, ""),
                                              Sub(f) seen.Add(Ctl(Of ProgressBar)(f, "prgProcess").Value)))
        ' A value strictly between 0 and 100 shows the bar moved during the job, not only at its
        ' start or end.
        Assert.Contains(seen, Function(v) v > 0 AndAlso v < 100)

        Dim outDir As String = Path.Combine(d, "out")
        Directory.CreateDirectory(outDir)
        ' Cancelling the unzip part way makes UnZip return False.
        Assert.False(Watched(Of D_UnZipProgress)(Function() C_ZipUtil.UnZip(zipPath, outDir), AddressOf PressCancel))
    End Sub

    <Fact>
    Public Sub CancelledZipFailsAndLeavesTheFileClosed()
        Dim d As String = NewTempDir()
        ' The upper bound 32 * 1024 * 1024 - 1 gives exactly 33,554,432 bytes, and seed 1 makes
        ' the random content the same on every run.
        Dim big(32 * 1024 * 1024 - 1) As Byte
        Dim rnd As New Random(1)
        rnd.NextBytes(big)
        Dim files As String() = {Path.Combine(d, "big.bin"), Path.Combine(d, "small.txt")}
        File.WriteAllBytes(files(0), big)
        File.WriteAllText(files(1), "small")
        ' Cancel comes 200 ms into the zip, and Zip must then return False.
        Assert.False(Watched(Of D_ZipProgress)(Function() C_ZipUtil.Zip(files, Path.Combine(d, "big.zip"), False, ""), AddressOf PressCancel))
        ' Opening big.bin with FileShare.None fails if the cancelled Zip left its handle on it
        ' open.
        File.Open(files(0), FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    <Fact>
    Public Sub EncDecStringAndBinaryRoundTripInEachMode()
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes("バイナリ data 0123456789")
        For Each m As C_EncDec.EDMODE In {C_EncDec.EDMODE.AES, C_EncDec.EDMODE.DES, C_EncDec.EDMODE.TRPLDES, C_EncDec.EDMODE.DPAPI}
            Dim enc As String = C_EncDec.EncryptString("秘密のテキスト", "key-1 of twenty bytes", m)
            ' The ciphertext must differ from the plain text, so a mode that handed back its input
            ' would fail even though it round-trips.
            Assert.NotEqual("秘密のテキスト", enc)
            Assert.Equal("秘密のテキスト", C_EncDec.DecryptString(enc, "key-1 of twenty bytes", m))
            Dim encB As Byte() = C_EncDec.EncryptBinary(data, "key-1 of twenty bytes", m)
            ' Assert.Equal compares the two byte arrays element by element.
            Assert.Equal(data, C_EncDec.DecryptBinary(encB, "key-1 of twenty bytes", m))
        Next
    End Sub

    <Fact>
    Public Sub EncDecWithWrongKeyDoesNotGiveThePlainText()
        Dim enc As String = C_EncDec.EncryptString("plain text here", "right", C_EncDec.EDMODE.AES)
        ' got stays Nothing if DecryptString throws, and Nothing also differs from the plain text,
        ' so either a throw or wrong output passes.
        Dim got As String = Nothing
        Try
            got = C_EncDec.DecryptString(enc, "wrong", C_EncDec.EDMODE.AES)
        Catch ex As Exception
        End Try
        Assert.NotEqual("plain text here", got)
    End Sub

    <Fact>
    Public Sub RsaKeyPairRoundTrip()
        ' ToXmlString(False) exports only the public parameters and ToXmlString(True) adds the
        ' private ones, so the two calls use the halves of one 1024-bit pair.
        Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider(1024)
        Dim enc As String = C_EncDec.EncryptWithPublicKey(rsa.ToXmlString(False), "pass")
        Assert.Equal("pass", C_EncDec.DecryptWithPrivateKey(rsa.ToXmlString(True), enc))
    End Sub

    <Fact>
    Public Sub EncrypterHashes()
        Dim e As New C_Encrypter()
        ' Digests are expected as lowercase hex: 32 digits for MD5, 40 for SHA-1.
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", e.EncString("abc", C_Encrypter.EncModeType.MD5))
        Assert.Equal("a9993e364706816aba3e25717850c26c9cd0d89d", e.EncString("abc", C_Encrypter.EncModeType.SHA1))
        ' With keys k1 and k2 the HMAC must differ, so the key argument takes part in the result.
        Assert.NotEqual(e.EncString("abc", C_Encrypter.EncModeType.HMACSHA256, "k1"), e.EncString("abc", C_Encrypter.EncModeType.HMACSHA256, "k2"))
        ' The interface's default key is the class's.
        Dim i As IF_EncString = e
        ' Called without a key, the class and the interface must give the same HMAC.
        Assert.Equal(e.EncString("abc", C_Encrypter.EncModeType.HMACSHA1), i.EncString("abc", C_Encrypter.EncModeType.HMACSHA1))
        ' Japanese text hashes by its own characters, not by one replacement byte each.
        Assert.NotEqual(e.EncString("あい", C_Encrypter.EncModeType.SHA1), e.EncString("かき", C_Encrypter.EncModeType.SHA1))
    End Sub

    <Fact>
    Public Sub EpochConversionRoundTripsInMilliseconds()
        ' The 250 ms are included so the round trip must keep milliseconds, not only whole
        ' seconds.
        Dim t As New DateTime(2020, 5, 17, 10, 30, 15, 250, DateTimeKind.Local)
        Dim epo As Long = C_ZipUtil.toEpochTime(t)
        ' The expected value is milliseconds since the Unix epoch counted in UTC, so t is
        ' converted to UTC first.
        Assert.Equal(CLng((t.ToUniversalTime() - New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds), epo)
        ' DateTime equality compares ticks only, so this checks the local instant and not the
        ' Kind.
        Assert.Equal(t, C_ZipUtil.fromEpochTime(epo))
        ' 1000 ms is one second past the epoch, given back in local time.
        Assert.Equal(New DateTime(1970, 1, 1, 0, 0, 1, DateTimeKind.Utc).ToLocalTime(), C_ZipUtil.fromEpochTime(1000))
    End Sub

    <Fact>
    Public Sub StringUtilityCutsAndJoinsBytes()
        Dim src As Byte() = Enumerable.Range(0, 10).Select(Function(i) CByte(i)).ToArray()
        ' 10 bytes in pieces of 4 give lengths 4, 4 and 2: the last piece takes the remainder.
        Dim parts As List(Of Byte()) = C_StringUtility.CutByteAsSize(src, 4)
        Assert.Equal({4, 4, 2}, parts.Select(Function(p) p.Length).ToArray())
        ' JoinByte concatenates the pieces of an ArrayList back in their order.
        Assert.Equal(src, C_StringUtility.JoinByte(New ArrayList(parts)))
        ' Empty input yields no pieces rather than one empty piece.
        Assert.Empty(C_StringUtility.CutByteAsSize(New Byte() {}, 4))
        Assert.Empty(C_StringUtility.JoinByte(New ArrayList()))
        ' Sizes count characters, not bytes: ten Japanese characters split by 4 give 4, 4 and 2.
        Dim pieces As ArrayList = C_StringUtility.SeparateByCharSize("あいうえおかきくけこ", 4)
        Assert.Equal({"あいうえ", "おかきく", "けこ"}, pieces.Cast(Of String)().ToArray())
        ' With 5 the ten characters split evenly, and no empty third piece follows.
        pieces = C_StringUtility.SeparateByCharSize("あいうえおかきくけこ", 5)
        Assert.Equal({"あいうえお", "かきくけこ"}, pieces.Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub CutByteByPaternSplitsOnTheSeparator()
        ' Fewer bytes than the separator's length follow its last match.
        Dim parts As List(Of Byte()) = C_StringUtility.CutByteByPatern(New Byte() {1, 2, 9, 8, 3}, New Byte() {9, 8})
        ' Two pieces only: the separator bytes 9, 8 are dropped and the single byte 3 after them
        ' is kept.
        Assert.Equal({New Byte() {1, 2}, New Byte() {3}}, parts.ToArray())
        ' A worker that fails does not report success.
        Using d As New D_StringUtility_CutByteByPatern With {.SRCBYTE = New Byte() {1, 2, 3}}
            ' ShowDialog blocks until the dialog closes; with only SRCBYTE set, its result must be
            ' anything but OK.
            Assert.NotEqual(DialogResult.OK, d.ShowDialog())
        End Using
    End Sub

    <Fact>
    Public Sub DatesConvertAndCompareByDay()
        Dim cd As New C_Date()
        ' An eight-digit date converts to one second past midnight of that day, while fourteen
        ' digits carry their own time.
        Assert.Equal(New DateTime(2020, 5, 17, 0, 0, 1), C_Date.ConvertString2Date("20200517"))
        Assert.Equal(New DateTime(1990, 1, 2, 10, 30, 15), C_Date.ConvertString2Date("19900102103015"))
        ' The era name comes with a two-digit year: 2020 is year 2 of Reiwa.
        Assert.Equal("令和02", cd.GetGengoAndYear("20200517"))
        Assert.Equal("平成", cd.GetGengo(New DateTime(1990, 1, 2)))
        ' A four-digit year on its own gives 0.
        Assert.Equal(0, cd.GetGengoYear("2020"))
        Dim day1 As Object() = {New DateTime(2020, 1, 1, 10, 0, 0)}
        Dim day2 As Object() = {New DateTime(2020, 1, 2, 10, 0, 0)}
        ' With the default condition, two one-element arrays holding dates on different days do
        ' not match.
        Assert.False(C_Algorithm.IsAndObject(day2, day1))
        ' With NOT_EQUAL the same pair satisfies the condition.
        Assert.True(C_Algorithm.IsAndObject(day2, day1, {C_Algorithm.CONDITIONAL_EX.NOT_EQUAL}))
    End Sub

    <Fact>
    Public Sub SortObjectAutoKeysDifferAcrossInstances()
        Dim keys As New List(Of Integer)
        For i As Integer = 1 To 20
            keys.Add(New C_SortObjectAuto() With {.Obj = i}.Key)
        Next
        ' A distinct count of 20 means no two of the twenty new instances share a Key.
        Assert.Equal(20, keys.Distinct().Count())
    End Sub

    <Fact>
    Public Sub ByteLengthCountsShiftJisAndUtf8()
        ' あ takes 2 bytes in Shift_JIS and 3 in UTF-8.
        Assert.Equal(2, C_ByteLength.GetByteLength("あ", C_ByteLength.CHAR_CODE.SJIS))
        Assert.Equal(3, C_ByteLength.GetByteLength("あ", C_ByteLength.CHAR_CODE.UTF8))
        ' For JIS the method gives -1 instead of a length.
        Assert.Equal(-1, C_ByteLength.GetByteLength("あ", C_ByteLength.CHAR_CODE.JIS))
        ' The default count gives 2 + 2 + 1 = 5 bytes for あいa, so the check passes at a limit of 5
        ' and fails at 4.
        Assert.True(C_ByteLength.CheckByteLength("あいa", 5))
        Assert.False(C_ByteLength.CheckByteLength("あいa", 4))
    End Sub

    <Fact>
    Public Sub TextBoxGivesTheTypedTextAndKeepsAnUnfinishedNumber()
        Dim box As New ExTextBox()
        ' Find searches nested controls by name; indexing with (0) throws if uconTextBox is
        ' absent.
        Dim inner As Control = box.Controls.Find("uconTextBox", True)(0)
        inner.Text = "typed"
        ' The outer box's Text reflects what was typed into the inner box.
        Assert.Equal("typed", box.Text)

        box.IsNumOnly = True
        ' Each is an unfinished or malformed number that must survive a lost and regained focus
        ' unchanged, in both TextValue and the inner Text.
        For Each typed As String In {"1-2", "--", "1.2."}
            inner.Text = typed
            Raise(inner, "OnLostFocus", System.EventArgs.Empty)
            Raise(inner, "OnGotFocus", System.EventArgs.Empty)
            Assert.Equal(typed, box.TextValue)
            Assert.Equal(typed, inner.Text)
        Next
        ' A complete number is normalised on lost focus: 007 becomes 7.
        inner.Text = "007"
        Raise(inner, "OnLostFocus", System.EventArgs.Empty)
        Assert.Equal("7", inner.Text)
    End Sub

End Class
