''' <summary>
''' The file-types dialog (Form2), opened through Form1's ☼ buttons.
''' </summary>
Public Class FileTypesDialogTests

    ''' <summary>
    ''' Ticks the file-types radio before clicking, then returns the project's default Form2, the
    ''' instance the click is expected to show and the one the tests inspect.
    ''' </summary>
    Private Shared Function OpenDialog(form As Form1, button As Button) As Form2
        form.RadioFilesTypes.Checked = True
        button.PerformClick()
        Return Global.EasyFolderSnapshot.My.MyProject.Forms.Form2
    End Function

    <Fact>
    Public Sub ResetSortAndUpperCaseEditTheList()
        WithForm(Sub(form)
                     Dim dialog = OpenDialog(form, form.ButtonSetProgsTypes)
                     Assert.True(dialog.Visible)
                     Assert.Equal(Form1.progsFilesTypes & ";", dialog.TextFilesTypes.Text)
                     ' Two made-up entries are typed so that the reset visibly throws the edit
                     ' away and brings back the program's list with its trailing semicolon.
                     dialog.TextFilesTypes.Text = "*.b;*.a"
                     dialog.ButtonResetTypes.PerformClick()
                     Assert.Equal(Form1.progsFilesTypes & ";", dialog.TextFilesTypes.Text)
                     dialog.ButtonSortTypes.PerformClick()
                     ' Sorting orders the entries alphabetically and keeps one semicolon after
                     ' each entry, the last one included.
                     Assert.Equal("*.apk;*.app;*.bat;*.bin;*.cmd;*.com;*.dll;*.exe;*.jar;*.js;*.ps1;*.scr;*.sys;*.vbs;", dialog.TextFilesTypes.Text)
                     dialog.CheckUpperTypes.Checked = True
                     ' Ticking upper case rewrites the shown list in capitals.
                     Assert.StartsWith("*.APK;*.APP;", dialog.TextFilesTypes.Text)
                     dialog.CheckUpperTypes.Checked = False
                 End Sub)
    End Sub

    <Fact>
    Public Sub OkAndEnterStoreTheLowerCaseListThatTheNextSnapshotUses()
        WithForm(Sub(form)
                     Dim dialog = OpenDialog(form, form.ButtonSetImageTypes)
                     ' Mixed-case duplicates with a trailing semicolon: OK stores them
                     ' lower-cased, merged into one entry and without the final semicolon, giving
                     ' "*.zip".
                     dialog.TextFilesTypes.Text = "*.ZIP;*.zip;"
                     dialog.ButtonOkTypes.PerformClick()
                     Assert.False(dialog.Visible)
                     Assert.Equal("*.zip", form.activeImageFilesTypes)

                     dialog = OpenDialog(form, form.ButtonSetDocsTypes)
                     dialog.TextFilesTypes.Text = "*.txt;*.md"
                     ' Enter, raised through the protected OnKeyDown, stores the list the same way
                     ' as OK.
                     Raise(dialog, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                     Assert.Equal("*.txt;*.md", form.activeDocsFilesTypes)

                     Dim root = NewFolder()
                     File.WriteAllText(Path.Combine(root, "a.zip"), "")
                     File.WriteAllText(Path.Combine(root, "b.png"), "")
                     ' With Images ticked, the next run lists a.zip and leaves out b.png, so the
                     ' stored list replaced the image types rather than adding to them.
                     form.CheckImages.Checked = True
                     Dim report = ReportOf(form, root)
                     Assert.Contains(">a.zip</a>", report)
                     Assert.DoesNotContain("b.png", report)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CancelAndEscapeStoreNothing()
        WithForm(Sub(form)
                     Dim dialog = OpenDialog(form, form.ButtonSetMusicTypes)
                     dialog.TextFilesTypes.Text = "*.x"
                     dialog.ButtonCancelTypes.PerformClick()
                     Assert.False(dialog.Visible)
                     dialog = OpenDialog(form, form.ButtonSetMusicTypes)
                     dialog.TextFilesTypes.Text = "*.x"
                     Raise(dialog, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                     Assert.False(dialog.Visible)
                     ' Both Cancel and Escape hide the dialog, and the music types still equal the
                     ' program's default list.
                     Assert.Equal(Form1.musicFilesTypes, form.activeMusicFilesTypes)
                 End Sub)
    End Sub

End Class
