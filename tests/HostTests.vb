''' <summary>
''' The jobs that reach a Windows host, here served by the stand-ins in stubs/.
''' </summary>
Public Class HostTests

    <Fact>
    Public Sub DroppedShortcutGivesItsTargetFoldersReport()
        WithForm(Sub(form)
                     Dim folder = NewFolder()
                     ' The path goes into the link as ASCII bytes; the reader turns them back into
                     ' text and stops at the first zero byte.
                     Dim target = Text.Encoding.ASCII.GetBytes(folder)
                     Dim lnk = Path.Combine(NewFolder(), "shortcut.lnk")
                     Using w As New BinaryWriter(File.Create(lnk))
                         ' Shell Link header (size, CLSID, flags: HasLinkInfo), then a LinkInfo whose
                         ' local base path is the folder.
                         w.Write(&H4C) : w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray()) : w.Write(2)
                         ' Size (4), CLSID (16) and flags (4) fill 24 bytes; these 52 zeros bring
                         ' the header to 0x4C = 76 bytes, where the reader looks for the LinkInfo,
                         ' since flags value 2 sets no ID list.
                         w.Write(New Byte(51) {})
                         ' LinkInfo fields: total size, header size 28, flags 1 (local base path
                         ' present), volume offset 0, base path offset 28, so the path starts
                         ' right after these seven 4-byte fields, then the suffix offset 28 +
                         ' length + 1.
                         w.Write(28 + target.Length + 2) : w.Write(28) : w.Write(1) : w.Write(0) : w.Write(28) : w.Write(0) : w.Write(28 + target.Length + 1)
                         ' Two zeros: the first ends the base path, the second is the empty suffix
                         ' at that last offset.
                         w.Write(target) : w.Write(New Byte(1) {})
                     End Using
                     Drop(form, lnk)
                     Assert.Contains("<a href=""" & folder & """ class=""i"">", Assert.Single(TakeReports(folder)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub OpenDocsButtonSelectsLastReportInExplorer()
        WithForm(Sub(form)
                     Dim folder = NewFolder()
                     Drop(form, folder)
                     Dim report = Directory.GetFiles(DocsReports, Path.GetFileName(folder) & " - *").Single()
                     Dim log = Path.Combine(NewFolder(), "log")
                     ' The file named by STUBS_LOG is awaited and must hold exactly "/select,"
                     ' followed by the report's path.
                     Environment.SetEnvironmentVariable("STUBS_LOG", log)
                     form.ButtonOpenDocs.PerformClick()
                     Pump(Function() File.Exists(log))
                     Assert.Equal("/select," & report, File.ReadAllText(log).TrimEnd())
                     TakeReports(folder)
                 End Sub)
    End Sub

    <Fact>
    Public Sub InIeHandsWrittenReportToIexplore()
        WithForm(Sub(form)
                     form.CheckUseIE.Checked = True
                     Dim folder = NewFolder()
                     Dim log = Path.Combine(NewFolder(), "log")
                     Environment.SetEnvironmentVariable("STUBS_LOG", log)
                     Drop(form, folder)
                     Pump(Function() File.Exists(log))
                     ' The log holds a path; the file there must read the same as the one report
                     ' left in Documents.
                     Dim report = File.ReadAllText(File.ReadAllText(log).TrimEnd())
                     Assert.Equal(report, Assert.Single(TakeReports(folder)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub CollapsingThenExpandingRestoresTheOptions()
        WithForm(Sub(form)
                     Dim height = form.Height
                     form.ButtonSettings.PerformClick()
                     ' Collapsing shrinks the form and disables the file options; expanding brings
                     ' back the exact height and enables both option groups.
                     Assert.True(form.Height < height)
                     Assert.False(form.GroupFilesOpts.Enabled)
                     form.ButtonSettings.PerformClick()
                     Assert.Equal(height, form.Height)
                     Assert.True(form.GroupFilesOpts.Enabled AndAlso form.GroupWriteOpts.Enabled)
                 End Sub)
    End Sub

End Class
