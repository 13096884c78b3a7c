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

End Class
