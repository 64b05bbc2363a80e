' The encrypted-archive viewer F_EncZipViewer and its program list D_AplReg, driven through their
' own handlers against a temporary copy of the template database DATA/TEDDB_0005.sdf. The settings
' give the viewer its own temp, output and encrypted-file folders and a fixed password, so the
' common-key decrypt asks nothing; the message boxes the handlers show are answered "No" by a timer.
Namespace Global.TextEncDec

    Public Class ViewerTests
        Implements System.IDisposable

        Private Const DBFILE As String = "TEDDB_0005.sdf"
        Private Const PASS As String = "viewer test password"
        Private ReadOnly _oldDataBasePath As String
        Private ReadOnly _root As String
        Private ReadOnly _temp As String      ' TEMPDIRPATH: the viewer decrypts into it
        Private ReadOnly _out As String       ' DECFILEEXPORTPATH: extraction goes there (FIX)
        Private ReadOnly _enc As String       ' ENCFILEEXPORTPATH: holds x.zip.enc
        Private ReadOnly _src As String       ' the files zipped into x.zip
        Private ReadOnly _encFile As String
        Private ReadOnly _forms As New List(Of Form)
        Private ReadOnly _messages As New List(Of String)
        Private ReadOnly _answerer As New Timer()

        Public Sub New()
            _oldDataBasePath = Global.TextEncDec.My.MySettings.Default.DataBasePath
            ' The folder name is unique per test instance, 32 hex digits with no dashes, so tests
            ' never share a database copy, a temp folder or archives.
            _root = Path.Combine(Path.GetTempPath(), "ted_viewer_" & Guid.NewGuid().ToString("N"))
            _temp = Path.Combine(_root, "temp")
            _out = Path.Combine(_root, "out")
            _enc = Path.Combine(_root, "enc")
            _src = Path.Combine(_root, "src")
            Dim db As String = Path.Combine(_root, "db")
            ' All five folders start empty, so the copy below never meets an existing file and
            ' each listing sees only what the constructor writes.
            For Each d As String In {_temp, _out, _enc, _src, db}
                Directory.CreateDirectory(d)
            Next
            ' The template is copied and never opened in place, so each test starts from the same
            ' unchanged database.
            File.Copy(Path.Combine(Global.Tests.TestUtil.TestBinDir(), "DATA", DBFILE), Path.Combine(db, DBFILE))
            ' DataBasePath is pointed at the copy's folder before any settings are written, and
            ' Dispose puts the old value back.
            Global.TextEncDec.My.MySettings.Default.DataBasePath = db

            ' The config values are only assigned here, then stored together by the single
            ' SetConfigToTable call.
            Dim cfg As New C_config()
            cfg.TEMPDIRPATH = _temp
            cfg.DECFILEEXPORTPATH = _out
            cfg.ENCFILEEXPORTPATH = _enc
            cfg.FILEOUTPUTTYPE = C_config.OUTPUTTYPE.FIX
            ' AES and PASS match the EncryptBinary call below, so the viewer's common-key decrypt
            ' can open the archive without asking.
            cfg.ED_METHOD = C_config.FILEEDMODE.AES
            cfg.ED_FIXEDPASSWORD = PASS
            cfg.SetConfigToTable()

            ' Two text files and an image, zipped, and the zip encrypted with the common key as the
            ' program's file encryption writes it: x.zip.enc in the encrypted-file folder.
            File.WriteAllText(Path.Combine(_src, "a.txt"), "first text file" & vbLf)
            ' The Japanese line is written as UTF-8, so the entry holds multibyte text and
            ' extraction is checked byte for byte.
            File.WriteAllText(Path.Combine(_src, "b.txt"), "二番目のテキスト" & vbLf, System.Text.Encoding.UTF8)
            ' One red pixel in a 40x30 bitmap gives a binary entry beside the two text entries.
            Using bmp As New Bitmap(40, 30)
                bmp.SetPixel(3, 4, Color.Red)
                bmp.Save(Path.Combine(_src, "pic.png"), System.Drawing.Imaging.ImageFormat.Png)
            End Using
            Dim zip As String = Path.Combine(_root, "x.zip")
            Dim files As String() = {Path.Combine(_src, "a.txt"), Path.Combine(_src, "b.txt"), Path.Combine(_src, "pic.png")}
            ' The last argument is the source folder with a trailing separator, and the listing
            ' assertions expect the bare names a.txt, b.txt and pic.png as entries.
            Xunit.Assert.True(C_ZipUtil.Zip(files, zip, True, _src & Path.DirectorySeparatorChar))
            _encFile = Path.Combine(_enc, "x.zip.enc")
            File.WriteAllBytes(_encFile, C_EncDec.EncryptBinary(File.ReadAllBytes(zip), PASS, C_EncDec.EDMODE.AES))
            ' A plain file beside the .enc, so the first test can show that only x.zip.enc is
            ' listed from this folder.
            File.WriteAllText(Path.Combine(_enc, "note.txt"), "not listed")

            ' A Tick handler runs on the UI thread only while messages are pumped, that is inside
            ' Pump or inside a message box's own modal loop, and it checks every 200 ms.
            _answerer.Interval = 200
            AddHandler _answerer.Tick, AddressOf AnswerMessageBoxes
            _answerer.Start()
        End Sub

        ''' <summary>
        ''' Every form the helpers opened is closed and disposed before the timer stops and the
        ''' setting is restored. A failure on one form is swallowed so the others and the folder
        ''' delete still run.
        ''' </summary>
        Public Sub Dispose() Implements System.IDisposable.Dispose
            For Each f As Form In _forms
                Try
                    f.Close()
                    f.Dispose()
                    ' Mono's ContextMenuStrip(IContainer) does not join the form's components, so the
                    ' form's Dispose leaves its context menus to a finalizer that fails once X is gone.
                    For Each p As Reflection.PropertyInfo In f.GetType().GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                        ' The type test is exact, so only properties declared as ContextMenuStrip
                        ' are disposed here.
                        If p.PropertyType Is GetType(ContextMenuStrip) Then CType(p.GetValue(f), ContextMenuStrip).Dispose()
                    Next
                Catch ex As Exception
                End Try
            Next
            _answerer.Stop()
            _answerer.Dispose()
            ' The setting is restored even when the delete below fails.
            Global.TextEncDec.My.MySettings.Default.DataBasePath = _oldDataBasePath
            Try
                ' The whole tree goes, with the database copy and all archives, and a failure is
                ' ignored so Dispose never throws.
                Directory.Delete(_root, True)
            Catch ex As Exception
            End Try
        End Sub

        <Xunit.Fact>
        Public Sub BrowsesToTheFolderAndListsTheZipInsideAnEnc()
            Dim v As F_EncZipViewer = OpenViewer()
            BrowseTo(v, _enc)
            ' Items in a folder listing carry the full path as their text, and note.txt is absent.
            Xunit.Assert.Equal({_encFile}, ListTexts(v, 0))

            DoubleClick(v, _encFile)
            Xunit.Assert.Equal({"a.txt", "b.txt", "pic.png"}, ListTexts(v, 0).OrderBy(Function(s) s).ToArray())
            ' a.txt holds "first text file", 15 characters plus the line feed, 16 bytes in the
            ' default UTF-8 without a BOM.
            Xunit.Assert.Equal("16", ListItem(v, "a.txt").SubItems(1).Text)
            Xunit.Assert.Equal("png", ListItem(v, "pic.png").SubItems(2).Text)
            ' Decrypted into the temp folder, and nowhere beside the .enc.
            Xunit.Assert.True(File.Exists(Path.Combine(_temp, "x.zip")))
            Xunit.Assert.False(File.Exists(Path.Combine(_enc, "x.zip")))
            ' Browsing, decrypting and listing show no message box at all.
            Xunit.Assert.Empty(_messages)
        End Sub

        <Xunit.Fact>
        Public Sub ExtractsTheSelectedEntriesToTheOutputFolder()
            Dim v As F_EncZipViewer = OpenZipEnc()
            SelectOnly(v, "b.txt", "pic.png")
            ' The handler extracts only the selected entries, here two of the three.
            Handler(v, "tsmUnzip_Click", v, EventArgs.Empty)

            For Each name As String In {"b.txt", "pic.png"}
                Xunit.Assert.Equal(File.ReadAllBytes(Path.Combine(_src, name)), File.ReadAllBytes(Path.Combine(_out, name)))
            Next
            Xunit.Assert.False(File.Exists(Path.Combine(_out, "a.txt")))
            ' Exactly one message box appears, and the timer's "No" keeps the output folder from
            ' being opened.
            Xunit.Assert.Equal({"出力先を開きますか？"}, _messages)
        End Sub

        <Xunit.Fact>
        Public Sub RegisteredProgramsInUseMakeTheOpenWithMenuInTheirOrder()
            Dim d As D_AplReg = OpenAplReg()
            AddProgram(d, "first", "/usr/bin/first-viewer")
            AddProgram(d, "second", "/usr/bin/second-viewer")
            ' A dropped file is added at once, named after the file without its extension.
            Dim drop As New DataObject(DataFormats.FileDrop, New String() {"/usr/bin/dropped-tool"})
            ' The drop arrives after two adds, so the dropped program becomes row 2.
            Handler(d, "txtAplFullPath_DragDrop", d, New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Dim grid As DataGridView = Member(Of DataGridView)(d, "dgvList")
            Xunit.Assert.Equal("dropped-tool", grid.Rows(2).Cells("AL_DISPNAME").Value)

            ' ▲ on the second row puts it first; the dropped one is not used.
            grid.CurrentCell = grid.Rows(1).Cells(2)
            Handler(d, "btnUp_Click", d, EventArgs.Empty)
            grid = Member(Of DataGridView)(d, "dgvList")
            ' Clearing AL_ISUSE in the bound table keeps the row registered but leaves it out of
            ' the menu.
            CType(grid.DataSource, DataTable).Select("AL_DISPNAME = 'dropped-tool'")(0)("AL_ISUSE") = False
            Handler(d, "OK_Button_Click", d, EventArgs.Empty)
            Xunit.Assert.Equal(DialogResult.OK, d.DialogResult)

            Dim v As F_EncZipViewer = OpenViewer()
            Dim items As List(Of ToolStripItem) = UserPrograms(v)
            ' Only programs in use appear, in grid order, and each item's Tag holds the program's
            ' path.
            Xunit.Assert.Equal({"second", "first"}, items.Select(Function(i) i.Text).ToArray())
            Xunit.Assert.Equal({"/usr/bin/second-viewer", "/usr/bin/first-viewer"}, items.Select(Function(i) CStr(i.Tag)).ToArray())
        End Sub

        <Xunit.Fact>
        Public Sub AProgramDeletedInTheGridStaysDeletedWhenAnotherRowMoves()
            Dim d As D_AplReg = OpenAplReg()
            For Each name As String In {"first", "second", "third"}
                AddProgram(d, name, "/usr/bin/" & name & "-viewer")
            Next
            Handler(d, "OK_Button_Click", d, EventArgs.Empty)

            ' Reopened: the first row deleted with the Delete key, then ▼ on "second", now on top.
            d = OpenAplReg()
            Dim grid As DataGridView = Member(Of DataGridView)(d, "dgvList")
            grid.CurrentCell = grid.Rows(0).Cells(2)
            grid.Rows(0).Selected = True
            ' ProcessDeleteKey is DataGridView's protected Delete-key handler, reached by
            ' reflection. It deletes the selected row, so row 0, "first", is selected first.
            GetType(DataGridView).GetMethod("ProcessDeleteKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {Keys.Delete})
            ' After the delete, row 0 is "second". ▼ moves it below "third", and "first" must not
            ' come back with the reordered rows.
            grid.CurrentCell = grid.Rows(0).Cells(2)
            Handler(d, "btnDown_Click", d, EventArgs.Empty)
            Handler(d, "OK_Button_Click", d, EventArgs.Empty)
            Xunit.Assert.Equal(DialogResult.OK, d.DialogResult)

            Xunit.Assert.Equal({"third", "second"}, UserPrograms(OpenViewer()).Select(Function(i) i.Text).ToArray())
        End Sub

        <Xunit.Fact>
        Public Sub OpensAnEntryWithARegisteredProgram()
            ' The program writes the paths it was given and the first file's text.
            Dim script As String = Path.Combine(_root, "show.sh")
            Dim said As String = Path.Combine(_root, "said.txt")
            ' The script writes each argument on its own line, then appends the first file's
            ' content. The rename happens last, so said.txt appears only once it is complete and
            ' the poll never reads half a file.
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > """ & said & ".part""" & vbLf &
                              "cat ""$1"" >> """ & said & ".part""" & vbLf & "mv """ & said & ".part"" """ & said & """" & vbLf)
            ' chmod makes the script runnable by Process.Start.
            Process.Start("chmod", "+x """ & script & """").WaitForExit()
            Dim d As D_AplReg = OpenAplReg()
            AddProgram(d, "show", script)
            Handler(d, "OK_Button_Click", d, EventArgs.Empty)

            Dim v As F_EncZipViewer = OpenZipEnc()
            SelectOnly(v, "a.txt")
            OpenWithTheRegisteredProgram(v)

            ' The program runs apart from the test, so the test pumps messages for up to 15
            ' seconds until the file appears.
            Dim limit As Date = Date.Now.AddSeconds(15)
            Do While Not File.Exists(said) AndAlso Date.Now < limit
                Pump()
            Loop
            ' One argument is expected: the entry's copy in the temp folder, not a path inside the
            ' archive, followed by that copy's text.
            Xunit.Assert.Equal({Path.Combine(_temp, "a.txt"), "first text file"}, File.ReadAllLines(said))
        End Sub

        <Xunit.Fact>
        Public Sub TheBrowserIsStartedOnceForEachSelectedEntry()
            ' A browser registered as iexplore.exe; each start writes its arguments to a file of its own.
            Dim said As String = Path.Combine(_root, "said")
            Directory.CreateDirectory(said)
            Dim browser As String = Path.Combine(_root, "iexplore.exe")
            ' $$ is the shell's process id, so each start writes its own file, joining its
            ' arguments with "|".
            File.WriteAllText(browser, "#!/bin/sh" & vbLf & "printf '%s|' ""$@"" > """ & said & "/$$.part""" & vbLf &
                              "mv """ & said & "/$$.part"" """ & said & "/$$.txt""" & vbLf)
            Process.Start("chmod", "+x """ & browser & """").WaitForExit()
            Dim d As D_AplReg = OpenAplReg()
            AddProgram(d, "browser", browser)
            Handler(d, "OK_Button_Click", d, EventArgs.Empty)

            Dim web As String = Path.Combine(_root, "web")
            Directory.CreateDirectory(web)
            File.WriteAllText(Path.Combine(_src, "a.html"), "<p>a</p>")
            ' This archive is not encrypted, so double-clicking it lists its entries without a
            ' decrypt.
            Xunit.Assert.True(C_ZipUtil.Zip({Path.Combine(_src, "a.html"), Path.Combine(_src, "a.txt")}, Path.Combine(web, "web.zip"), True, _src & Path.DirectorySeparatorChar))
            Dim v As F_EncZipViewer = OpenViewer()
            BrowseTo(v, web)
            DoubleClick(v, Path.Combine(web, "web.zip"))
            SelectOnly(v, "a.html", "a.txt")
            OpenWithTheRegisteredProgram(v)

            Dim limit As Date = Date.Now.AddSeconds(15)
            ' The wait ends once two starts have finished, one per selected entry, or after 15
            ' seconds.
            Do While Directory.GetFiles(said, "*.txt").Length < 2 AndAlso Date.Now < limit
                Pump()
            Loop
            Xunit.Assert.Equal({Path.Combine(_temp, "a.html") & "|", "file://" & Path.Combine(_temp, "a.txt") & "|"},
                               Directory.GetFiles(said, "*.txt").Select(Function(f) File.ReadAllText(f)).OrderBy(Function(t) t, StringComparer.Ordinal).ToArray())
        End Sub

        <Xunit.Fact>
        Public Sub AZipOfTheSameNameFromAnotherFolderListsItsOwnEntries()
            For Each name As String In {"one", "two"}
                Directory.CreateDirectory(Path.Combine(_root, name))
                Dim zip As String = Path.Combine(_root, name, "same.zip")
                ' Folder "one" zips only a.txt and folder "two" only b.txt, so a listing reused by
                ' name would show the wrong entry.
                Xunit.Assert.True(C_ZipUtil.Zip({Path.Combine(_src, If(name = "one", "a.txt", "b.txt"))}, zip, True, _src & Path.DirectorySeparatorChar))
                File.WriteAllBytes(zip & ".enc", C_EncDec.EncryptBinary(File.ReadAllBytes(zip), PASS, C_EncDec.EDMODE.AES))
            Next
            Dim v As F_EncZipViewer = OpenViewer()
            BrowseTo(v, Path.Combine(_root, "one"))
            DoubleClick(v, Path.Combine(_root, "one", "same.zip"))
            Xunit.Assert.Equal({"a.txt"}, ListTexts(v, 0))

            BrowseTo(v, Path.Combine(_root, "two"))
            DoubleClick(v, Path.Combine(_root, "two", "same.zip"))
            Xunit.Assert.Equal({"b.txt"}, ListTexts(v, 0))

            ' The same for an .enc of that name, decrypted into the temp folder.
            For Each name As String In {"one", "two"}
                BrowseTo(v, Path.Combine(_root, name))
                DoubleClick(v, Path.Combine(_root, name, "same.zip.enc"))
                Xunit.Assert.Equal({If(name = "one", "a.txt", "b.txt")}, ListTexts(v, 0))
            Next
        End Sub

        <Xunit.Fact>
        Public Sub HistoryGoesBackToTheFolderAndForwardToTheArchive()
            Dim v As F_EncZipViewer = OpenZipEnc()
            Dim combo As ExComboBox = Member(Of ExComboBox)(v, "ecmbListCash")
            ' Newest first: the decrypted zip, then the folders browsed on the way.
            Xunit.Assert.Equal(Path.Combine(_temp, "x.zip"), CType(combo.ItemList(0), ExComboBox.ListData).ItemDisplay)

            Handler(v, "btnPrev_Click", v, EventArgs.Empty)
            ' Going back shows the folder listing again, where x.zip.enc is the only item.
            Xunit.Assert.Equal({_encFile}, ListTexts(v, 0))
            Handler(v, "btnNext_Click", v, EventArgs.Empty)
            ' Going forward restores the entries with their sizes, and the selected-file box shows
            ' the temp zip.
            Xunit.Assert.Equal({"a.txt", "b.txt", "pic.png"}, ListTexts(v, 0).OrderBy(Function(s) s).ToArray())
            Xunit.Assert.Equal("16", ListItem(v, "a.txt").SubItems(1).Text)
            Xunit.Assert.Equal(Path.Combine(_temp, "x.zip"), Member(Of TextBox)(v, "txtSelectFile").Text)
            Xunit.Assert.Empty(_messages)
        End Sub

        <Xunit.Fact>
        Public Sub StepBackOnAnEmptyHistoryLeavesItEmpty()
            Dim cash As New C_ViewerCash()
            ' PrevCash on a history with no entries must not throw.
            cash.PrevCash()
            Dim node As TreeNode = Nothing
            Dim list As ListView.ListViewItemCollection = Nothing
            ' GetNowNode fills node and list through its arguments, and list is still Nothing when
            ' there is nothing to go back to.
            cash.GetNowNode(node, list)
            Xunit.Assert.Null(list)
        End Sub

        <Xunit.Fact>
        Public Sub ClosingWipesTheTempFolderItDecryptsInto()
            Dim v As F_EncZipViewer = OpenZipEnc()
            Directory.CreateDirectory(Path.Combine(_temp, "d1", "d2"))
            File.WriteAllText(Path.Combine(_temp, "d1", "d2", "plain.txt"), "plain")
            File.WriteAllText(Path.Combine(_temp, "d1", "plain.txt"), "plain")
            ' Only the top level is checked here: the decrypted x.zip alone keeps it from being
            ' empty.
            Xunit.Assert.NotEmpty(Directory.GetFiles(_temp))

            v.Close()
            Pump()
            ' Closing empties the temp folder, nested folders included, but keeps the folder
            ' itself.
            Xunit.Assert.True(Directory.Exists(_temp))
            Xunit.Assert.Empty(Directory.GetFileSystemEntries(_temp))
        End Sub

        ' ---- helpers -----------------------------------------------------------------------

        ''' <summary>A viewer on the common key, as F_Main opens it, shown so that Load runs.</summary>
        Private Function OpenViewer() As F_EncZipViewer
            Dim v As New F_EncZipViewer()
            ' The mode is set before Show, since Show is what raises Load.
            v.DEC_INDICATER = F_EncZipViewer.DEC_IND.COMMONKEY
            ' Every viewer is tracked so Dispose can close it.
            _forms.Add(v)
            v.Show()
            Pump()
            Return v
        End Function

        ''' <summary>A viewer that lists x.zip.enc, opened from its folder's node.</summary>
        Private Function OpenZipEnc() As F_EncZipViewer
            Dim v As F_EncZipViewer = OpenViewer()
            Dim tree As TreeView = Member(Of TreeView)(v, "tvDiskSystem")
            ' The encrypted-file folder must appear as a root node whose text is its full path.
            ' Single throws if none or several match.
            ClickNode(v, tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = _enc))
            DoubleClick(v, _encFile)
            ' The three entries of x.zip confirm the decrypt and listing worked before the test
            ' goes on.
            Xunit.Assert.Equal(3, Member(Of ListView)(v, "lvFilesInZip").Items.Count)
            Return v
        End Function

        ''' <summary>Clicks the root node and then each folder below it down to dir.</summary>
        Private Sub BrowseTo(ByVal v As F_EncZipViewer, ByVal dir As String)
            Dim tree As TreeView = Member(Of TreeView)(v, "tvDiskSystem")
            ' The path is walked node by node from "/". For /tmp/ted_viewer_x/enc the parts are
            ' tmp, ted_viewer_x and enc. Each must be a child of the last node clicked, and Single
            ' throws if one is missing.
            Dim node As TreeNode = tree.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "/")
            ClickNode(v, node)
            For Each part As String In dir.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                node = node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = part)
                ClickNode(v, node)
            Next
        End Sub

        Private Sub ClickNode(ByVal v As F_EncZipViewer, ByVal node As TreeNode)
            ' A single left click at 0,0 on the given node.
            Handler(v, "tvDiskSystem_NodeMouseClick", v, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
            Pump()
        End Sub

        Private Sub DoubleClick(ByVal v As F_EncZipViewer, ByVal text As String)
            ' The double-click handler works on the selection, so the target item is selected
            ' alone first.
            SelectOnly(v, text)
            Handler(v, "lvFilesInZip_DoubleClick", v, EventArgs.Empty)
            Pump()
        End Sub

        Private Sub SelectOnly(ByVal v As F_EncZipViewer, ByVal ParamArray texts As String())
            For Each it As ListViewItem In Member(Of ListView)(v, "lvFilesInZip").Items
                ' Each item is set true or false, so earlier selections are cleared.
                it.Selected = texts.Contains(it.Text)
            Next
            Pump()
        End Sub

        Private Function ListTexts(ByVal v As F_EncZipViewer, ByVal column As Integer) As String()
            ' Column 0 holds the item text, an entry name or a full path.
            Return Member(Of ListView)(v, "lvFilesInZip").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(column).Text).ToArray()
        End Function

        Private Function ListItem(ByVal v As F_EncZipViewer, ByVal text As String) As ListViewItem
            ' Single throws unless exactly one item has that text.
            Return Member(Of ListView)(v, "lvFilesInZip").Items.Cast(Of ListViewItem).Single(Function(i) i.Text = text)
        End Function

        ''' <summary>Chooses the one registered program in the list's context menu.</summary>
        Private Sub OpenWithTheRegisteredProgram(ByVal v As F_EncZipViewer)
            Dim menu As ContextMenuStrip = Member(Of ContextMenuStrip)(v, "cmsListView")
            ' The menu is opened over the list as a user would open it, before its item is chosen.
            menu.Show(Member(Of ListView)(v, "lvFilesInZip"), New Point(5, 5))
            Pump()
            ' Single requires exactly one registered program in the menu.
            UserPrograms(v).Single().Select()
            Handler(v, "cmsListView_Click", menu, EventArgs.Empty)
            menu.Close()
        End Sub

        ''' <summary>The open-with menu's items after "指定アプリ".</summary>
        Private Function UserPrograms(ByVal v As F_EncZipViewer) As List(Of ToolStripItem)
            Dim items As List(Of ToolStripItem) = Member(Of ContextMenuStrip)(v, "cmsListView").Items.Cast(Of ToolStripItem).ToList()
            ' FindIndex gives -1 when the marker is missing, and -1 + 1 = 0, so Skip(0) then
            ' returns every item.
            Return items.Skip(items.FindIndex(Function(i) i.Text = "指定アプリ") + 1).ToList()
        End Function

        Private Function OpenAplReg() As D_AplReg
            Dim d As New D_AplReg()
            _forms.Add(d)
            ' Show rather than ShowDialog, so the test keeps running and reads DialogResult after
            ' OK.
            d.Show()
            Pump()
            Return d
        End Function

        Private Sub AddProgram(ByVal d As D_AplReg, ByVal name As String, ByVal fullPath As String)
            Member(Of TextBox)(d, "txtDispName").Text = name
            Member(Of TextBox)(d, "txtAplFullPath").Text = fullPath
            Handler(d, "btnAddList_Click", d, EventArgs.Empty)
            ' The display name is cleared after each add, so the next add or drop starts from an
            ' empty name.
            Member(Of TextBox)(d, "txtDispName").Text = ""
        End Sub

        ''' <summary>Runs a form's own event handler, as its control would.</summary>
        Private Shared Sub Handler(ByVal f As Form, ByVal name As String, ByVal sender As Object, ByVal e As EventArgs)
            ' GetMethod returns Nothing for a misspelled name, so the Invoke then fails. An
            ' exception from the handler reaches the test wrapped in a TargetInvocationException.
            f.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {sender, e})
            Pump()
        End Sub

        ''' <summary>A control or component of a form (its Friend WithEvents property).</summary>
        Private Shared Function Member(Of T)(ByVal f As Form, ByVal name As String) As T
            ' Designer controls declared Friend WithEvents are properties in Visual Basic, so they
            ' are looked up as non-public instance properties.
            Return CType(f.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), T)
        End Function

        Private Shared Sub Pump()
            ' Five rounds of DoEvents with 10 ms sleeps, about 50 ms in all, let Load, queued
            ' messages and timer ticks run.
            For i As Integer = 1 To 5
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Next
        End Sub

        ''' <summary>Notes and answers "No" to each message box that a handler opens.</summary>
        Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
            ' The open forms are copied into a list first, because answering a box closes it and
            ' changes Application.OpenForms.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                    ' MessageBoxForm and msgbox_text are Mono's internal names. When the field is
                    ' missing, the window's Text is recorded instead.
                    Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    _messages.Add(If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))))
                    ' Setting DialogResult on a modal form closes it, which returns No to the
                    ' handler that opened it.
                    f.DialogResult = DialogResult.No
                End If
            Next
        End Sub

    End Class

End Namespace
