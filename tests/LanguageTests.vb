''' <summary>
''' Checks that the chosen language reaches both forms, the home link and the report text, and that
''' it is kept in the settings under the appdata folder, since a second Start on the same folder
''' shows it again. Cultures with no list entry of their own are saved and reloaded to see which
''' language they land on.
''' </summary>
Public Class LanguageTests

    <Fact>
    Public Sub PickingDeutschTranslatesFormsAndReportAndComesBack()
        OnUi(Sub()
                 Dim appdata = NewFolder()
                 Dim form = Start(appdata)
                 form.ComboIdiomsList.SelectedItem = "Deutsch"
                 ' The pick is followed by DropDownClosed, raised as a user closing the list would
                 ' raise it.
                 Raise(form.ComboIdiomsList, "OnDropDownClosed", EventArgs.Empty)

                 Assert.Equal("Ö&ffnen", form.ButtonFolder.Text)
                 Assert.Equal("&Alle Dateien", form.RadioAllFiles.Text)
                 Assert.EndsWith("/de", CStr(form.LinkLabelHome.Links(0).LinkData))
                 Dim dialog = Global.EasyFolderSnapshot.My.MyProject.Forms.Form2
                 Assert.Equal("&Abbrechen", dialog.ButtonCancelTypes.Text)
                 Assert.Equal("Dateitypen", dialog.Text)

                 Dim folder = NewFolder()
                 Dim report = ReportOf(form, folder)
                 Assert.Contains("Ordnerstruktur", report)
                 Assert.Contains("Dateitypen: <b>Alle Dateien</b>", report)
                 form.Close()

                 ' Same appdata folder, so the new form reads the settings the first one saved.
                 form = Start(appdata)
                 Assert.Equal("Deutsch", form.ComboIdiomsList.SelectedItem)
                 Assert.Equal("Ö&ffnen", form.ButtonFolder.Text)
                 form.Close()
             End Sub)
    End Sub

    <Theory>
    <InlineData("fr-CA", "Français", "&Ouvrir")>
    <InlineData("ja-JP", "English", "&Open")>
    Public Sub CultureWithoutEntryFallsBackThroughItsLanguageThenToEnglish(cultureName As String, idiom As String, openText As String)
        OnUi(Sub()
                 Dim appdata = NewFolder()
                 Dim form = Start(appdata)
                 ' Saved as a user-chosen culture; fr-CA lands on its language, Français, while
                 ' ja-JP has no entry and lands on English.
                 form.appCultureFromUser = True
                 form.appCultureName = cultureName
                 form.writeSettings()
                 form.Close()

                 form = Start(appdata)
                 Assert.Equal(idiom, form.ComboIdiomsList.SelectedItem)
                 Assert.Equal(openText, form.ButtonFolder.Text)
                 form.Close()
             End Sub)
    End Sub

End Class
