''' <summary>
''' Snapshot runs driven end to end: each test builds a folder tree in the temp folder, sets Form1's
''' options, drops the tree and matches fragments of the HTML report written to Documents or to the
''' tree itself. MakeTree gives a fixed layout of four folders and four files with known sizes and
''' write times, so counts, sizes and dates can be asserted exactly. The chooser, stop and
''' write-error tests instead drive the run through the Open button, its modal chooser or the error
''' box the worker shows.
''' </summary>
Public Class SnapshotTests

    ''' <summary>
    ''' Every file MakeTree writes gets this write time, so the report's date column is known in
    ''' advance.
    ''' </summary>
    Private Shared ReadOnly fileDate As New Date(2020, 1, 2, 3, 4, 5)

    ''' <summary>
    ''' root: top.zip (3 B); a: pic.png (1536 B); a/b: empty; c: note.txt, doc.pdf.
    ''' </summary>
    Private Shared Function MakeTree() As String
        Dim root = NewFolder()
        ' Each entry is a relative path and, after "|", a size in bytes; "a/b/" has no size, so
        ' only its folder is made, as GetDirectoryName of ".../a/b/" is ".../a/b".
        For Each item In {"top.zip|3", "a/pic.png|1536", "a/b/", "c/note.txt|2", "c/doc.pdf|10"}
            Dim parts = item.Split("|"c)
            Dim itemPath = Path.Combine(root, parts(0))
            Directory.CreateDirectory(Path.GetDirectoryName(itemPath))
            If parts.Length = 2 Then
                ' VB array bounds are upper bounds, so New Byte(n - 1) holds n zero bytes; "3"
                ' gives a 3-byte file.
                File.WriteAllBytes(itemPath, New Byte(CInt(parts(1)) - 1) {})
                File.SetLastWriteTime(itemPath, fileDate)
            End If
        Next
        Return root
    End Function

    <Fact>
    Public Sub DefaultReportNamesEveryFolderAndFileWithCountsDatesAndSizes()
        WithForm(Sub(form)
                     Dim root = MakeTree()
                     Dim report = ReportOf(form, root)
                     ' Header, then the structure section with each folder's file count.
                     Assert.Contains("Folder: <b>" & Path.GetFileName(root) & "</b>", report)
                     ' Four folders, the root, a, b and c, and four files in all.
                     Assert.Contains("Folders: <b>4</b>", report)
                     Assert.Contains("Files: <b>4</b>", report)
                     ' Each folder's structure entry carries its own id: e0 the root, e1 a, e2 b,
                     ' e3 c.
                     For Each entry In {"id=""e0"">" & Path.GetFileName(root), "id=""e1"">a", "id=""e2"">b", "id=""e3"">c"}
                         Assert.Contains(entry, report)
                     Next
                     ' c's entry is followed by its file count, (2), in dark green; line ends are
                     ' turned into LF first so the match holds whichever line ends the report
                     ' uses.
                     Assert.Contains("id=""e3"">c</a>" & vbLf & "   </span>" & vbLf & "   <span>&nbsp;</span>" & vbLf & "   <span>" & vbLf & "    <b style=""color:DarkGreen;"">(2)</b>", report.Replace(vbCrLf, vbLf))
                     ' Each folder's block, with its files, dates and sizes.
                     For Each name In {"top.zip", "pic.png", "note.txt", "doc.pdf"}
                         Assert.Contains(">" & name & "</a>", report)
                     Next
                     Assert.Contains("<h4 id=""f2"">", report)
                     ' pic.png's 1536 bytes show as 1536 / 1024 = 1.50 KB after its date.
                     Assert.Contains("2020-01-02 03:04:05&nbsp;&nbsp;&nbsp;1.50 KB&nbsp;&nbsp;", report)
                     ' top.zip's 3 bytes stay in bytes.
                     Assert.Contains("&nbsp;3 B &nbsp;", report)
                     ' Only c holds two files and only the root holds two subfolders, a and c, so
                     ' these green counts come from those two blocks.
                     Assert.Contains("Files: <b style=""color:DarkGreen;"">2</b>", report)
                     Assert.Contains("Folders: <b style=""color:DarkGreen;"">2</b>", report)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SeveralDroppedFoldersGiveOneReportEachAndOtherFilesAreSkipped()
        WithForm(Sub(form)
                     Dim first = MakeTree(), second = MakeTree()
                     Dim plainFile = Path.Combine(first, "top.zip")
                     Drop(form, first, second, plainFile)
                     Assert.Single(TakeReports(first))
                     Assert.Single(TakeReports(second))
                     ' No report is found under the plain file's name.
                     Assert.Empty(TakeReports(plainFile))
                     ' A drop while a run is on starts nothing, and the run ends only when its own
                     ' folders are done.
                     Dim busy = NewFolder()
                     ' 300 subfolders keep the run busy long enough for the next drop to arrive
                     ' while it is on.
                     For i = 1 To 300
                         Directory.CreateDirectory(Path.Combine(busy, "d" & i))
                     Next
                     ' BeginDrop does not wait, so the drop of first below lands during busy's
                     ' run, and Drop then waits for that run to end.
                     BeginDrop(form, {busy})
                     Drop(form, first)
                     Assert.Single(TakeReports(busy))
                     ' busy has its report, while first, dropped mid-run, has none.
                     Assert.Empty(TakeReports(first))
                 End Sub)
    End Sub

    <Fact>
    Public Sub FileTypesListOnlyTheirFilesAndNoneTickedFallsBackToAllFiles()
        WithForm(Sub(form)
                     Dim root = MakeTree()
                     ' Images and Documents are ticked: the header names both, pic.png and doc.pdf
                     ' appear and top.zip does not.
                     form.RadioFilesTypes.Checked = True
                     form.CheckImages.Checked = True
                     form.CheckDocs.Checked = True
                     Dim report = ReportOf(form, root)
                     Assert.Contains("File Types: <b>Images, Documents</b>", report)
                     Assert.Contains(">pic.png</a>", report)
                     Assert.Contains(">doc.pdf</a>", report)
                     Assert.DoesNotContain("top.zip", report)

                     ' With no type ticked the run falls back: the All Files radio ends up checked
                     ' and top.zip is listed again.
                     form.CheckImages.Checked = False
                     form.CheckDocs.Checked = False
                     report = ReportOf(form, root)
                     Assert.True(form.RadioAllFiles.Checked)
                     Assert.Contains("File Types: <b>All Files</b>", report)
                     Assert.Contains(">top.zip</a>", report)
                 End Sub)
    End Sub

    <Fact>
    Public Sub FilePatternsAreNormalisedOnLeavingAndListOnlyMatchingFiles()
        WithForm(Sub(form)
                     form.RadioFilePattern.Checked = True
                     ' Both an empty box and a lone dot are replaced on leaving by "*.zip;*.rar;".
                     For Each typed In {"", "."}
                         form.TextFilesPattern.Text = typed
                         Raise(form.TextFilesPattern, "OnLeave", EventArgs.Empty)
                         Assert.Equal("*.zip;*.rar;", form.TextFilesPattern.Text)
                     Next
                     ' Traced: "*.ZIP; *.zip;*.t?t;no|te" is lower-cased, loses its space and "|",
                     ' and the repeated *.zip is merged, giving "*.zip;*.t?t;note;" with a closing
                     ' semicolon.
                     form.TextFilesPattern.Text = "*.ZIP; *.zip;*.t?t;no|te"
                     Raise(form.TextFilesPattern, "OnLeave", EventArgs.Empty)
                     Assert.Equal("*.zip;*.t?t;note;", form.TextFilesPattern.Text)

                     Dim report = ReportOf(form, MakeTree())
                     ' The header shows the patterns without the closing semicolon; ? matches one
                     ' character, so note.txt matches *.t?t while pic.png and doc.pdf match
                     ' nothing.
                     Assert.Contains("File Types: <b>Patterns *.zip;*.t?t;note</b>", report)
                     Assert.Contains(">top.zip</a>", report)
                     Assert.Contains(">note.txt</a>", report)
                     Assert.DoesNotContain("pic.png", report)
                     Assert.DoesNotContain("doc.pdf", report)
                 End Sub)
    End Sub

    <Fact>
    Public Sub InOriginalFolderAndOverwriteDecideWhereAndUnderWhichName()
        WithForm(Sub(form)
                     Dim root = MakeTree()
                     ' In the original folder the report goes into root itself, named after the
                     ' folder, then "All Files" and a time stamp.
                     form.RadioOrigFolder.Checked = True
                     Drop(form, root)
                     Dim stamped = Assert.Single(Directory.GetFiles(root, "*.htm"))
                     Assert.Matches(" - All Files \d{4}-\d\d-\d\d \d\d-\d\d-\d\d\.htm$", stamped)
                     File.Delete(stamped)

                     ' Overwrite drops the stamp, so each run writes under the same name.
                     form.CheckOverwrite.Checked = True
                     Drop(form, root)
                     Dim named = Path.Combine(root, Path.GetFileName(root) & " - All Files.htm")
                     ' The file at that name is set to "old"; the next run replaces it rather than
                     ' adding another .htm, and the new text lists pic.png.
                     File.WriteAllText(named, "old")
                     Drop(form, root)
                     Assert.Equal(named, Assert.Single(Directory.GetFiles(root, "*.htm")))
                     Assert.Contains(">pic.png</a>", File.ReadAllText(named))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DarkThemeSetsTheDarkBodyColours()
        WithForm(Sub(form)
                     Dim root = MakeTree()
                     ' The default theme puts no bgcolor on body; the dark one sets both bgcolor
                     ' and text colour there.
                     Assert.DoesNotContain("bgcolor", ReportOf(form, root))
                     form.CheckDarkTheme.Checked = True
                     Assert.Contains("<body style=""font-family:consolas;"" bgcolor=""#000000"" text=""#E0E0E0""", ReportOf(form, root))
                 End Sub)
    End Sub

    <Fact>
    Public Sub HiddenItemsAreListedAndCountedOnlyWhenShown()
        WithForm(Sub(form)
                     Dim root = MakeTree()
                     ' .NET on Unix treats names starting with a dot as hidden, so .secret.txt and
                     ' .hid are hidden items.
                     File.WriteAllText(Path.Combine(root, "c", ".secret.txt"), "")
                     Directory.CreateDirectory(Path.Combine(root, ".hid"))
                     Dim report = ReportOf(form, root)
                     Assert.DoesNotContain(".secret.txt", report)
                     ' The .hid folder gets no link to a block until hidden items are shown.
                     Assert.DoesNotMatch("href=""#f\d+"" class=""i"">\.hid</a>", report)
                     Assert.DoesNotContain("Hidden", report)

                     form.CheckShowHiddenFiles.Checked = True
                     report = ReportOf(form, root)
                     ' Once shown, the hidden file gets a "(Hidden)" label before its link, the
                     ' hidden count is 1 and the file count rises from 4 to 5.
                     Assert.Contains("<span>(Hidden)</span>" & vbLf & "    <a href=""" & Path.Combine(root, "c", ".secret.txt") & """>.secret.txt</a>", report.Replace(vbCrLf, vbLf))
                     Assert.Matches("href=""#f\d+"" class=""i"">\.hid</a>", report)
                     Assert.Contains("Hidden: <b>1</b>", report)
                     Assert.Contains("Files: <b>5</b>", report)
                 End Sub)
    End Sub

    <Fact>
    Public Sub WithoutSubfoldersOnlyTheTopFolderIsReported()
        WithForm(Sub(form)
                     ' Subfolders left out: only f0, the top folder's block, is written, one
                     ' folder is counted and only top.zip is listed.
                     form.CheckIncludeFolders.Checked = False
                     Dim report = ReportOf(form, MakeTree())
                     Assert.Contains("<h4 id=""f0"">", report)
                     Assert.DoesNotContain("<h4 id=""f1"">", report)
                     Assert.Contains("Folders: <b>1</b>", report)
                     Assert.Contains(">top.zip</a>", report)
                     Assert.DoesNotContain("pic.png", report)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ExcludeSubfoldersWithoutInterestFilesGreysThemOutAndDropsTheirBlocks()
        WithForm(Sub(form)
                     ' Only *.pdf matters and folders without such files are excluded: a and b are
                     ' named in grey, block f1 is left out, f3 remains and one folder is counted.
                     form.RadioFilePattern.Checked = True
                     form.TextFilesPattern.Text = "*.pdf"
                     form.CheckOnlyFoldsWithFiles.Checked = True
                     Dim report = ReportOf(form, MakeTree())
                     Assert.Contains("(Only Folders with the Selected File Types or Patterns)", report)
                     Assert.Contains("<b style=""color:DimGrey;"">a</b>", report)
                     Assert.Contains("<b style=""color:DimGrey;"">b</b>", report)
                     Assert.DoesNotContain("<h4 id=""f1"">", report)
                     Assert.Contains("<h4 id=""f3"">", report)
                     Assert.Contains("Folders: <b>1</b>", report)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Clicks Open and, once the modal folder chooser shows, acts on it from the UI thread.
    ''' </summary>
    Private Shared Sub ChooseWith(form As Form1, act As Action(Of Form))
        ' PerformClick shows the chooser modally and does not return until it closes, so this
        ' timer, started first, is what acts on it: its ticks run on the UI thread inside the
        ' modal loop, find the modal form, stop the timer so act runs once, then call act.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim chooser = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Modal)
                                       If chooser Is Nothing Then Exit Sub
                                       timer.Stop()
                                       act(chooser)
                                   End Sub
            timer.Start()
            form.ButtonFolder.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub OpenSnapshotsTheChoosersPathAndCancelStartsNothing()
        WithForm(Sub(form)
                     form.CheckOpenOnViewer.Checked = False
                     Dim folder = NewFolder()
                     File.WriteAllText(Path.Combine(folder, "a.txt"), "")
                     ChooseWith(form, Sub(chooser)
                                          ' A path typed into the chooser's text box is what OK
                                          ' returns, and the run snapshots that folder.
                                          chooser.Controls.OfType(Of TextBox).Single().Text = folder
                                          chooser.AcceptButton.PerformClick()
                                      End Sub)
                     WaitForRunEnd(form)
                     Assert.Contains(">a.txt</a>", Assert.Single(TakeReports(folder)))

                     Dim shown As String = Nothing
                     ChooseWith(form, Sub(chooser)
                                          Dim tree = chooser.Controls.OfType(Of TreeView).Single()
                                          Dim node = tree.Nodes(Path.GetPathRoot(folder))
                                          ' Node names are full paths: for "/tmp/abc" the root
                                          ' node is "/", the rest "tmp/abc" splits into tmp and
                                          ' abc, each Expand fills a node's children on first
                                          ' opening, and each child is looked up by its joined
                                          ' full path.
                                          For Each part In folder.Substring(node.Name.Length).Split(Path.DirectorySeparatorChar)
                                              node.Expand()
                                              node = node.Nodes(Path.Combine(node.Name, part))
                                          Next
                                          ' Selecting the node copies its full path into the text
                                          ' box, which is read before Cancel.
                                          tree.SelectedNode = node
                                          shown = chooser.Controls.OfType(Of TextBox).Single().Text
                                          chooser.CancelButton.PerformClick()
                                      End Sub)
                     Assert.Equal(folder, shown)
                     ' Cancel returns "", so no run starts: the caption never changed and no
                     ' report exists.
                     Assert.Equal(form.ButtonFolder.Tag, form.ButtonFolder.Text)
                     Assert.Empty(TakeReports(folder))
                 End Sub)
    End Sub

    <Fact>
    Public Sub StoppedRunWritesNoReportAndRestoresTheButton()
        WithForm(Sub(form)
                     Dim root = NewFolder()
                     ' 300 folders, each holding e, keep the run going long enough to be stopped.
                     For i = 1 To 300
                         Directory.CreateDirectory(Path.Combine(root, "d" & i, "e"))
                     Next
                     BeginDrop(form, {root})
                     ' While running, the Open button reads Stop; clicking it ends the run with no
                     ' report and the &Open caption back.
                     Assert.Equal("Stop", form.ButtonFolder.Text)
                     form.ButtonFolder.PerformClick()
                     WaitForRunEnd(form)
                     Assert.Equal("&Open", form.ButtonFolder.Text)
                     Assert.Empty(TakeReports(root))
                 End Sub)
    End Sub

    <Fact>
    Public Sub UnwritableReportShowsTheWriteErrorAndTheNextFolderIsStillReported()
        WithForm(Sub(form)
                     ' A 240-character folder name; the report name adds " - ", the file-type text
                     ' and a stamp, passing the 255-character file-name limit common to file
                     ' systems, so the write fails.
                     Dim longName = Directory.CreateDirectory(Path.Combine(NewFolder(), New String("x"c, 240))).FullName
                     Dim plain = NewFolder()
                     BeginDrop(form, {longName, plain})
                     ' The worker shows the box and waits on it.
                     Dim box As Form = Nothing
                     Pump(Function()
                              ' The error box is found by its exact title, trailing space
                              ' included.
                              box = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.Text = "Easy Folder Snapshot - Write Snapshot ")
                              Return box IsNot Nothing
                          End Function)
                     ' Its text sits in a private field, msgbox_text, read by reflection.
                     Dim message = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)
                     Assert.StartsWith("The Snapshot cannot be written to Selected Folder" & vbCrLf, message)
                     ' Closed through Invoke, on the thread that owns the box; the worker then
                     ' goes on to the next folder.
                     box.Invoke(Sub() box.Close())
                     WaitForRunEnd(form)
                     ' plain still gets its report, while the long-named folder gets none.
                     Assert.Single(TakeReports(plain))
                     Assert.Empty(TakeReports(longName))
                 End Sub)
    End Sub

End Class
