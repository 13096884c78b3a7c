''' <summary>
''' Tests Form1 start-up on the UI thread. The first test checks the option defaults, then changes
''' them, closes the form and reopens it on the same appdata folder to see the changes come back.
''' The second test turns the viewer option off and saves it, then runs the program as a separate
''' mono process with three folder arguments. It waits for a final stderr line and then checks the
''' reports written for each folder.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub DefaultsWithoutSettingsThenSavedOptionsComeBack()
        OnUi(Sub()
                 Dim appdata = NewFolder()
                 Dim form = Start(appdata)
                 Assert.True(form.RadioAllFiles.Checked)
                 Assert.True(form.RadioDocsFolder.Checked)
                 Assert.True(form.CheckFoldsDetails.Checked AndAlso form.CheckFilesDetails.Checked)
                 Assert.True(form.CheckIncludeFolders.Checked)
                 Assert.True(form.CheckOpenOnViewer.Checked)
                 Assert.False(form.CheckDarkTheme.Checked)

                 form.RadioFilePattern.Checked = True
                 form.TextFilesPattern.Text = "*.txt;"
                 form.RadioOrigFolder.Checked = True
                 form.CheckDarkTheme.Checked = True
                 form.CheckIncludeFolders.Checked = False
                 form.CheckOpenOnViewer.Checked = False
                 ' Closing the form stores the options; the second Start below reads them from the
                 ' same appdata folder.
                 form.Close()

                 form = Start(appdata)
                 Assert.True(form.RadioFilePattern.Checked)
                 Assert.Equal("*.txt;", form.TextFilesPattern.Text)
                 Assert.True(form.RadioOrigFolder.Checked)
                 Assert.True(form.CheckDarkTheme.Checked)
                 Assert.False(form.CheckIncludeFolders.Checked)
                 Assert.False(form.CheckOpenOnViewer.Checked)
                 form.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub CommandLineFoldersAreEachReportedAndAMissingPathIsSkipped()
        OnUi(Sub()
                 Dim appdata = NewFolder()
                 Dim form = Start(appdata)
                 ' Saving this option first keeps the separate run from opening its reports in a
                 ' viewer.
                 form.CheckOpenOnViewer.Checked = False
                 form.Close()
                 Dim first = NewFolder(), second = NewFolder(), missing = Path.Combine(NewFolder(), "missing")
                 File.WriteAllText(Path.Combine(first, "one.txt"), "")
                 File.WriteAllText(Path.Combine(second, "two.txt"), "")
                 ' Each path is quoted so that spaces survive; the missing folder sits between two
                 ' real ones, so the second folder shows that processing continues past it.
                 Dim startInfo As New ProcessStartInfo("mono", $"""{GetType(Form1).Assembly.Location}"" ""{first}"" ""{missing}"" ""{second}""") With {.UseShellExecute = False, .RedirectStandardError = True}
                 ' Points the child process at the settings saved above.
                 startInfo.EnvironmentVariables("appdata") = appdata
                 ' The run has ended when the taskbar progress is cleared.
                 Dim ended = False
                 Using program = Process.Start(startInfo)
                     ' OrElse keeps the flag set once the line has been seen, whatever stderr
                     ' lines follow.
                     AddHandler program.ErrorDataReceived, Sub(sender, e) ended = ended OrElse e.Data = "taskbar: NoProgress"
                     program.BeginErrorReadLine()
                     Try
                         Pump(Function() ended)
                     Finally
                         ' Kill runs even when the wait throws, so the child process is always
                         ' stopped.
                         program.Kill()
                     End Try
                 End Using
                 ' Assert.Single requires exactly one report per folder, linking the file by its
                 ' name.
                 Assert.Contains(">one.txt</a>", Assert.Single(TakeReports(first)))
                 Assert.Contains(">two.txt</a>", Assert.Single(TakeReports(second)))
                 Assert.Empty(TakeReports(missing))
             End Sub)
    End Sub

End Class
