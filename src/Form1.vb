' Builds an HTML snapshot of one or more folders, listing their subfolders and matching files, and
' writes it either to a per-user documents subfolder or into the scanned folder itself. On load,
' settings are read from a tag/value file under the roaming application data folder, and the UI
' language is applied; settings are written back on close. A run copies every option from the
' controls into a parsSnapshot value and hands it to a BackgroundWorker. The worker sends each
' path through folderImageToFile, which gathers the folder tree, and then through
' folderImageToHtml, which builds the document with LINQ to XML. The UI thread and the worker
' share processFolder and stopProcessFolder: while a run is active, the Open button becomes Stop
' and the run can end early.
Imports System.Text
Imports System.ComponentModel
Imports System.IO
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports System.Xml
Imports System.Xml.Linq
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Diagnostics

Imports Microsoft.WindowsAPICodePack.Taskbar


''' <summary>
''' Besides its own controls, the form drives the default Form2 instance: it opens it to edit a
''' category's file types, relabels it on language changes, and calls its pattern validation.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' toggleSettings passes the form handle here to freeze redrawing while the height changes, and
    ''' then passes IntPtr.Zero to release it and repaint once.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function LockWindowUpdate(hWndLock As IntPtr) As Boolean
    End Function


    ''' <summary>
    ''' Holds every option as it stood when the run started, so the worker thread never reads a
    ''' control. Each field maps to one parameter of folderImageToFile.
    ''' </summary>
    Friend Structure parsSnapshot
        Public FoldersPathsList As List(Of String)
        Public OpenOnViewer As Boolean
        Public UseIE As Boolean
        Public FilesPattern As String
        Public FilesPatternDesc As String
        Public WriteInDocsFolder As Boolean
        Public DarkTheme As Boolean
        Public Overwrite As Boolean
        Public ShowFoldsDate As Boolean
        Public ShowFilesDateLen As Boolean
        Public ShowHiddenFiles As Boolean
        Public IncludeFolders As Boolean
        Public OnlyFoldsWithFiles As Boolean
    End Structure

    Friend Structure parsDefineUrl
        Public url As String
        Public isOK As Boolean
    End Structure

    ''' <summary>
    ''' Each list is a set of wildcards separated by ";". defaultFilesTypes copies them into the
    ''' active* fields, and folderImageToHtml splits the combined pattern on ";" before passing it
    ''' to GetFiles.
    ''' </summary>
    Friend Const musicFilesTypes As String = "*.mp3;*.wma;*.wav;*.flac;*.mid;*.m4a;*.m3a;*.m2a;*.m1a;*.mka;*.snd;*.au;*.aac;*.aif;*.aiff;*.aifc;*.adt;*.adts;*.mp2;*.mp1;*.rmi;*.ogg;*.oga;*.midi;*.ape;*.mpc;*.opus;*.wv"
    Friend Const videoFilesTypes As String = "*.dv;*.mp4;*.wmv;*.mpg;*.avi;*.mts;*.mkv;*.mov;*.flv;*.vob;*.ogv;*.3gp;*.3g2;*.mp4s;*.wmvs;*.mpgs;*.avis;*.avs;*.m2ts;*.mk3d;*.m4v;*.mp4v;*.asf;*.m2t;*.ts;*.tts;*.wtv;*.mpeg;*.m1v;*.m2v;*.mod;*.mpa;*.mpe;*.webm;*.f4v;*.ogm;*.3gp2;*.3gpp;*.mxf;*.ivf;*.evo;*.hdmov;*.qt;*.rm;*.video"
    Friend Const imageFilesTypes As String = "*.jpg;*.png;*.bmp;*.gif;*.tif;*.ico;*.jpe;*.jpeg;*.jfif;*.tiff;*.jps;*.mpo;*.pns;*.cur;*.dib;*.emf;*.rle;*.wdp;*.wmf"
    Friend Const docsFilesTypes As String = "*.doc;*.dot;*.docm;*.docx;*.dotm;*.dotx;*.xls;*.xla;*.xlm;*.xlt;*.xlw;*.xlam;*.xlsb;*.xlsm;*.xlsx;*.xltm;*.xltx;*.ppt;*.pptm;*.pptx;*.pot;*.potx;*.pps;*.ppsx;*.odf;*.ods;*.odt;*.ott;*.sdd;*.sdw;*.sxw;*.mdb;*.mde;*.accdb;*.accde;*.dbf;*.iqy;*.dqy;*.oqy;*.rqy;*.abw;*.aww;*.chm;*.cnt;*.djvu;*.epub;*.ind;*.indd;*.mpp;*.pub;*.opx;*.snp;*.tpl;*.vsd;*.wpd;*.wps;*.wri;*.htm;*.html;*.mht;*.mhtml;*.xml;*.pdf;*.rtf;*.ps;*.oxps;*.xps;*.txt;*.asc;*.csv;*.log;*.srt;*.prn;*.psd;*.svg;*.ai"
    Friend Const progsFilesTypes As String = "*.exe;*.dll;*.bat;*.ps1;*.vbs;*.sys;*.cmd;*.com;*.jar;*.js;*.apk;*.app;*.bin;*.scr"

    ''' <summary>
    ''' The trailing ";" is harmless, because snapshotInHtml trims trailing semicolons before it
    ''' uses the pattern. TextFilesPattern_Leave puts this value back whenever the box is left empty
    ''' or holds only ".".
    ''' </summary>
    Friend Const defaultPattern As String = "*.zip;*.rar;"

    ''' <summary>
    ''' These are the English captions of the designer controls. An "&amp;" marks the access key,
    ''' and "&amp;&amp;" shows a literal ampersand. localizeTextsDesigner replaces them from
    ''' resources, and reloadTextsDesigner copies them onto the controls.
    ''' </summary>
    Dim ttdUcDrag__DropFoldeHere As String = "Drag && Drop Folders here"
    Dim ttdLcOr As String = "-or-"
    Dim ttdUc_Open As String = "&Open"
    Dim ttdUcDonate As String = "Donate"
    Dim ttdUcFilesTypesOptions As String = "Files Types Options"
    Dim ttdUcPro_grams As String = "Pro&grams"
    Dim ttdUcDoc_uments As String = "Doc&uments"
    Dim ttdUc_Videos As String = "&Videos"
    Dim ttdUc_Musics As String = "&Musics"
    Dim ttdUc_Images As String = "&Images"
    Dim ttdUcFile_Patterns As String = "File &Patterns"
    Dim ttdUcFile_Types As String = "File &Types"
    Dim ttdUc_AllFiles As String = "&All Files"
    Dim ttdUcSnapshotsWriteOptions As String = "Snapshots Write Options"
    Dim ttdUcFolders_Details As String = "Folders &Details"
    Dim ttdUcOver_writeSnapshots As String = "Over&write Snapshots"
    Dim ttdUc_HiddenFilesFolders As String = "&Hidden Files / Folders"
    Dim ttdUcInDo_cuments As String = "In Do&cuments"
    Dim ttdUcFiles_Details As String = "Files &Details"
    Dim ttdUcInOrigiFolder As String = "In Origina&l Folder"
    Dim ttdUcDar_kTheme As String = "Dar&k Theme"
    Dim ttdUcInclude_Subfolders As String = "Include &Subfolders"
    Dim ttdUc_ExcludeSubfoWithoInterFiles As String = "&Exclude Subfolders without Interest Files"
    Dim ttdUcOpenSnapsWhen_Finished As String = "Open Snapshots when &finished"
    Dim ttdUcI_nIe As String = "I&n IE"

    ''' <summary>
    ''' Used as the name of the documents subfolder, in the error box title and as the report
    ''' heading. Form1_Load builds userDocsFolderPath from it before any localization runs.
    ''' </summary>
    Dim appName As String = "Easy Folder Snapshot"
    ''' <summary>
    ''' Keeps only the text before the first "_". For example, "Hidden_File" gives "Hidden".
    ''' localizeTexts cuts the resource texts the same way.
    ''' </summary>
    Dim hiddenFile As String = "Hidden_File".Split("_"c)(0)
    Dim hiddenFold As String = "Hidden_Fold".Split("_"c)(0)
    Dim hiddenFiles As String = "Hidden_Files".Split("_"c)(0)
    Dim hiddenFolds As String = "Hidden_Folds".Split("_"c)(0)

    ''' <summary>
    ''' Maps each language's display name to its culture name. It fills the language combo, and
    ''' changeAppIdiom uses it to turn the chosen text into a culture. CulturesNamesIdioms below is
    ''' the exact inverse, so the two must change together.
    ''' </summary>
    Friend IdiomsCulturesNames As New Dictionary(Of String, String) From {
        {"Deutsch", "de-DE"},
        {"English", "en-US"},
        {"Español", "es-ES"},
        {"Français", "fr-FR"},
        {"Italiano", "it-IT"},
        {"Português", "pt-PT"},
        {"Português (Br)", "pt-BR"}
        }
    Friend CulturesNamesIdioms As New Dictionary(Of String, String) From {
        {"de-DE", "Deutsch"},
        {"en-US", "English"},
        {"es-ES", "Español"},
        {"fr-FR", "Français"},
        {"it-IT", "Italiano"},
        {"pt-PT", "Português"},
        {"pt-BR", "Português (Br)"}
        }
    ''' <summary>
    ''' Each display name here must also be a key of IdiomsCulturesNames, where localizeApplication
    ''' looks it up. "pt" resolves to pt-PT.
    ''' </summary>
    Friend NeutralCulturesNamesIdioms As New Dictionary(Of String, String) From {
        {"de", "Deutsch"},
        {"en", "English"},
        {"es", "Español"},
        {"fr", "Français"},
        {"it", "Italiano"},
        {"pt", "Português"}
        }

    ''' <summary>
    ''' Texts for the report, tooltips and message boxes. They start as English and localizeTexts
    ''' overwrites them from resources for the current UI culture.
    ''' </summary>
    Dim ttUcOptions As String = "Options"
    Dim ttUcCtrlalt As String = "Ctrl+Alt"
    Dim ttUcOpenFolder As String = "Open Folder"
    Dim ttUcOpenInInterExplorer As String = "Open in Internet Explorer"
    Dim ttUcSelectFolder As String = "Select Folder"
    Dim ttLcOr As String = "-or-"
    Dim ttUcPastePathIntoTheTextBoxBelow As String = "Paste Path into the text box below"
    Dim ttUcPatterns As String = "Patterns"
    Dim ttUcStop As String = "Stop"
    Dim ttUcTheSnapsCannoBeWrittToSelected As String = "The Snapshot cannot be written to Selected Folder"
    Dim ttLcMaybeNoWritePermiReadFoldeEtc As String = "(maybe no write permissions, read-only folder, etc.)"
    Dim ttUcWriteSnapshot As String = "Write Snapshot"
    Dim ttUcFoldersList As String = "Folders List"
    ''' <summary>
    ''' These are the anchor prefixes of the report's ids and links, so localizeTexts resets them
    ''' to the same values instead of translating them.
    ''' </summary>
    Dim ttLcF0 As String = "f0"
    Dim ttLcF As String = "f"
    Dim ttLcE As String = "e"
    Dim ttUcFolders As String = "Folders"
    Dim ttUcFiles As String = "Files"
    Dim ttUcThereAreNoFoldeWithTheSelected As String = "(There are no Folders with the Selected File Types or Patterns)"
    Dim ttUcFoldersStructure As String = "Folders Structure"
    Dim ttUcFolder As String = "Folder"
    Dim ttUcPath As String = "Path"
    Dim ttUcDate As String = "Date"
    Dim ttUcFileTypes As String = "File Types"
    Dim ttUcOnlyFoldeWithTheSelecFileTypes As String = "(Only Folders with the Selected File Types or Patterns)"

    Dim BrowseForFolderCls As New clsBrowseForFolderNet


    ''' <summary>
    ''' The active language, as a display name and as a culture name. Both start as English, so
    ''' localizeApplication skips reloading when en-US is requested. appCultureFromUser becomes True
    ''' once the user picks a language, and Form1_Load then uses appCultureNameFromUser instead of
    ''' the installed UI culture.
    ''' </summary>
    Friend appIdiom As String = "English"
    Friend appCultureName As String = "en-US"
    Friend appCultureFromUser As Boolean
    Friend appCultureNameFromUser As String

    ''' <summary>
    ''' updateLinksLocalization passes this value through abc to get the home link. DonateLinkSuffix
    ''' goes through abc the same way and is appended to form the donate link, which is kept in
    ''' uDoTrue.
    ''' </summary>
    Friend HomeLinkEncoded As String = "gsrnp7++@\ms:ihkKfebh#Wc`"
    Friend uDoTrue As String
    Friend DonateLinkSuffix As String = ".cml^qa*cogf"


    ''' <summary>
    ''' The settings file lives at %APPDATA%\&lt;company name without spaces&gt;\&lt;title without
    ''' spaces&gt;.cfg. settingUp, readSettings and writeSettings each rebuild the same path from
    ''' these two fields.
    ''' </summary>
    Dim settingsFilename As String = My.Application.Info.Title.Replace(" ", "") + ".cfg"
    Dim settingsFolder As String = My.Application.Info.CompanyName.Replace(" ", "")
    Dim appDataPath As String
    Dim userDocsFolderPath As String

    ''' <summary>
    ''' Used for dates shown in the report. folderImageToFile also reuses it for file names, with
    ''' ":" replaced by "-" because a colon is not allowed in Windows file names, giving "yyyy-MM-dd
    ''' HH-mm-ss".
    ''' </summary>
    Dim dateTimeFormat As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>
    ''' Widths in characters used to pad the monospaced report with non-breaking spaces.
    ''' headFieldCols aligns header labels, numFieldCols aligns header counts and lenFieldCols
    ''' right-aligns file sizes. For example, the label "Files: " is 7 characters, so 15 spaces go
    ''' before it.
    ''' </summary>
    Dim headFieldCols As Integer = 22
    Dim numFieldCols As Integer = 7
    Dim lenFieldCols As Integer = 10

    ''' <summary>
    ''' The current wildcard list for each category. Form2 edits them, writeSettings saves them, and
    ''' snapshotInHtml joins the checked ones when File Types mode is selected.
    ''' </summary>
    Friend activeImageFilesTypes As String
    Friend activeMusicFilesTypes As String
    Friend activeVideoFilesTypes As String
    Friend activeDocsFilesTypes As String
    Friend activeProgsFilesTypes As String

    Dim pDSc As Char = Path.DirectorySeparatorChar

    ''' <summary>
    ''' showSettings is whether the options area is currently shown; it starts True because the
    ''' designer lays out the full form. showSettingsLast is the state read from settings.
    ''' Form1_Load calls toggleSettings once when the two differ.
    ''' </summary>
    Dim showSettings As Boolean = True       ' Default value
    Dim showSettingsLast As Boolean
    ''' <summary>
    ''' The full form height, captured in Form1_Load before any collapse, so toggleSettings can
    ''' restore it.
    ''' </summary>
    Dim initialFormHeight As Integer

    Dim TaskBarProgress As TaskbarManager

    ''' <summary>
    ''' Set only when the platform supports taskbar progress; every TaskBarProgress call is guarded
    ''' by it.
    ''' </summary>
    Dim useTaskbarManager As Boolean = False
    ''' <summary>
    ''' processFolder is True from the start of a run until RunWorkerCompleted. stopProcessFolder is
    ''' set by the Stop click. These are plain fields: the worker reads the stop flag between
    ''' folders and in each pass of folderImageToHtml.
    ''' </summary>
    Dim processFolder As Boolean = False
    Dim stopProcessFolder As Boolean = False

    ''' <summary>
    ''' Set once per folder by folderImageToFile and read by folderImageToHtml for the header, so
    ''' the header date and the file name timestamp are the same moment.
    ''' </summary>
    Dim reportDate As Date

    ''' <summary>
    ''' The last report written to the documents folder; ButtonOpenDocs_Click uses it to highlight
    ''' that file in Explorer.
    ''' </summary>
    Dim lastReportInDocs As String = ""


    ' -----------------------------------------------------------------------------------------------------------

    Friend Sub reloadTextsDesigner()

        Label1.Text = ttdUcDrag__DropFoldeHere + "  " + ttdLcOr
        ButtonFolder.Text = ttdUc_Open
        ButtonSettings.Text = "↑"
        LinkLabelDonate.Text = ttdUcDonate + "  " + "♥"
        LinkLabelHome.Text = "Easy Apps" + " " + "&" + "&" + " " + "Tools"
        GroupFilesOpts.Text = ttdUcFilesTypesOptions
        ButtonSetImageTypes.Text = "☼"
        ButtonSetMusicTypes.Text = "☼"
        ButtonSetVideoTypes.Text = "☼"
        ButtonSetDocsTypes.Text = "☼"
        ButtonSetProgsTypes.Text = "☼"
        CheckProgs.Text = ttdUcPro_grams
        CheckDocs.Text = ttdUcDoc_uments
        CheckVideos.Text = ttdUc_Videos
        CheckMusics.Text = ttdUc_Musics
        CheckImages.Text = ttdUc_Images
        RadioFilePattern.Text = ttdUcFile_Patterns
        RadioFilesTypes.Text = ttdUcFile_Types
        RadioAllFiles.Text = ttdUc_AllFiles
        GroupWriteOpts.Text = ttdUcSnapshotsWriteOptions
        CheckFoldsDetails.Text = ttdUcFolders_Details
        CheckOverwrite.Text = ttdUcOver_writeSnapshots
        CheckShowHiddenFiles.Text = ttdUc_HiddenFilesFolders
        ButtonOpenDocs.Text = "→"
        RadioDocsFolder.Text = ttdUcInDo_cuments
        CheckFilesDetails.Text = ttdUcFiles_Details
        RadioOrigFolder.Text = ttdUcInOrigiFolder
        CheckDarkTheme.Text = ttdUcDar_kTheme
        CheckIncludeFolders.Text = ttdUcInclude_Subfolders
        CheckOnlyFoldsWithFiles.Text = ttdUc_ExcludeSubfoWithoInterFiles
        CheckOpenOnViewer.Text = ttdUcOpenSnapsWhen_Finished
        CheckUseIE.Text = ttdUcI_nIe
        Text = "Easy Folder Snapshot"

    End Sub

    Friend Sub localizeTexts()

        ' Reads resources for CurrentUICulture, so it must run after reloadAppLocalization sets it.
        appName = "Easy Folder Snapshot"
        hiddenFile = My.Resources.WorldTexts.wttUcHidden_file.Split("_"c)(0)
        hiddenFold = My.Resources.WorldTexts.wttUcHidden_fold.Split("_"c)(0)
        hiddenFiles = My.Resources.WorldTexts.wttUcHidden_files.Split("_"c)(0)
        hiddenFolds = My.Resources.WorldTexts.wttUcHidden_folds.Split("_"c)(0)

        ' The dictionaries are rebuilt with the same contents as their initializers, so a language
        ' change leaves the name lookups unchanged.
        IdiomsCulturesNames = New Dictionary(Of String, String) From {
            {"Deutsch", "de-DE"},
            {"English", "en-US"},
            {"Español", "es-ES"},
            {"Français", "fr-FR"},
            {"Italiano", "it-IT"},
            {"Português", "pt-PT"},
            {"Português (Br)", "pt-BR"}
            }
        CulturesNamesIdioms = New Dictionary(Of String, String) From {
            {"de-DE", "Deutsch"},
            {"en-US", "English"},
            {"es-ES", "Español"},
            {"fr-FR", "Français"},
            {"it-IT", "Italiano"},
            {"pt-PT", "Português"},
            {"pt-BR", "Português (Br)"}
            }
        NeutralCulturesNamesIdioms = New Dictionary(Of String, String) From {
            {"de", "Deutsch"},
            {"en", "English"},
            {"es", "Español"},
            {"fr", "Français"},
            {"it", "Italiano"},
            {"pt", "Português"}
            }

        ttUcOptions = My.Resources.WorldTexts.wttUcOptions
        ttUcCtrlalt = My.Resources.WorldTexts.wttUcCtrlalt
        ttUcOpenFolder = My.Resources.WorldTexts.wttUcOpenFolder
        ttUcOpenInInterExplorer = My.Resources.WorldTexts.wttUcOpenInInterExplorer
        ttUcSelectFolder = My.Resources.WorldTexts.wttUcSelectFolder
        ttLcOr = My.Resources.WorldTexts.wttLcOr
        ttUcPastePathIntoTheTextBoxBelow = My.Resources.WorldTexts.wttUcPastePathIntoTheTextBoxBelow
        ttUcPatterns = My.Resources.WorldTexts.wttUcPatterns
        ttUcStop = My.Resources.WorldTexts.wttUcStop
        ttUcTheSnapsCannoBeWrittToSelected = My.Resources.WorldTexts.wttUcTheSnapsCannoBeWrittToSelected
        ttLcMaybeNoWritePermiReadFoldeEtc = My.Resources.WorldTexts.wttLcMaybeNoWritePermiReadFoldeEtc
        ttUcWriteSnapshot = My.Resources.WorldTexts.wttUcWriteSnapshot
        ttUcFoldersList = My.Resources.WorldTexts.wttUcFoldersList
        ttLcF0 = "f0"
        ttLcF = "f"
        ttLcE = "e"
        ttUcFolders = My.Resources.WorldTexts.wttUcFolders
        ttUcFiles = My.Resources.WorldTexts.wttUcFiles
        ttUcThereAreNoFoldeWithTheSelected = My.Resources.WorldTexts.wttUcThereAreNoFoldeWithTheSelected
        ttUcFoldersStructure = My.Resources.WorldTexts.wttUcFoldersStructure
        ttUcFolder = My.Resources.WorldTexts.wttUcFolder
        ttUcPath = My.Resources.WorldTexts.wttUcPath
        ttUcDate = My.Resources.WorldTexts.wttUcDate
        ttUcFileTypes = My.Resources.WorldTexts.wttUcFileTypes
        ttUcOnlyFoldeWithTheSelecFileTypes = My.Resources.WorldTexts.wttUcOnlyFoldeWithTheSelecFileTypes

    End Sub

    ''' <summary>
    ''' Reads only the designer captions for the current UI culture into the ttd* fields. It touches
    ''' no control; reloadTextsDesigner does that afterwards.
    ''' </summary>
    Friend Sub localizeTextsDesigner()

        ttdUcDrag__DropFoldeHere = My.Resources.WorldTexts.wttdUcDrag__DropFoldeHere
        ttdLcOr = My.Resources.WorldTexts.wttdLcOr
        ttdUc_Open = My.Resources.WorldTexts.wttdUc_Open
        ttdUcDonate = My.Resources.WorldTexts.wttdUcDonate
        ttdUcFilesTypesOptions = My.Resources.WorldTexts.wttdUcFilesTypesOptions
        ttdUcPro_grams = My.Resources.WorldTexts.wttdUcPro_grams
        ttdUcDoc_uments = My.Resources.WorldTexts.wttdUcDoc_uments
        ttdUc_Videos = My.Resources.WorldTexts.wttdUc_Videos
        ttdUc_Musics = My.Resources.WorldTexts.wttdUc_Musics
        ttdUc_Images = My.Resources.WorldTexts.wttdUc_Images
        ttdUcFile_Patterns = My.Resources.WorldTexts.wttdUcFile_Patterns
        ttdUcFile_Types = My.Resources.WorldTexts.wttdUcFile_Types
        ttdUc_AllFiles = My.Resources.WorldTexts.wttdUc_AllFiles
        ttdUcSnapshotsWriteOptions = My.Resources.WorldTexts.wttdUcSnapshotsWriteOptions
        ttdUcFolders_Details = My.Resources.WorldTexts.wttdUcFolders_Details
        ttdUcOver_writeSnapshots = My.Resources.WorldTexts.wttdUcOver_writeSnapshots
        ttdUc_HiddenFilesFolders = My.Resources.WorldTexts.wttdUc_HiddenFilesFolders
        ttdUcInDo_cuments = My.Resources.WorldTexts.wttdUcInDo_cuments
        ttdUcFiles_Details = My.Resources.WorldTexts.wttdUcFiles_Details
        ttdUcInOrigiFolder = My.Resources.WorldTexts.wttdUcInOrigiFolder
        ttdUcDar_kTheme = My.Resources.WorldTexts.wttdUcDar_kTheme
        ttdUcInclude_Subfolders = My.Resources.WorldTexts.wttdUcInclude_Subfolders
        ttdUc_ExcludeSubfoWithoInterFiles = My.Resources.WorldTexts.wttdUc_ExcludeSubfoWithoInterFiles
        ttdUcOpenSnapsWhen_Finished = My.Resources.WorldTexts.wttdUcOpenSnapsWhen_Finished
        ttdUcI_nIe = My.Resources.WorldTexts.wttdUcI_nIe

    End Sub

    ''' <summary>
    ''' Resolves a .lnk file through the WScript.Shell COM object with late binding. Any failure
    ''' returns "", which bkwFolderSnapshot_DoWork then skips because Directory.Exists is False for
    ''' it. This runs on the worker thread.
    ''' </summary>
    Private Function getShortcutTarget(FolderPath As String) As String
        Dim res As String = ""
        Try
            Dim wScriptShell = CreateObject("WScript.Shell")
            Dim lnkInfo = wScriptShell.CreateShortcut(FolderPath)
            res = lnkInfo.TargetPath
        Catch
        End Try
        Return res

    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Built here, before localization, so the documents subfolder keeps the same name in every
        ' language.
        userDocsFolderPath = Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), appName)

        ' Reads or defaults the settings first, because they decide appCultureFromUser and the
        ' culture chosen below.
        settingUp()


        Dim cultureNameToUse As String
        If appCultureFromUser Then
            cultureNameToUse = appCultureNameFromUser
        Else
            cultureNameToUse = System.Globalization.CultureInfo.InstalledUICulture.Name
        End If

        ' For an English root, the fields already hold English texts and appCultureName is already
        ' "en-US", so only the tooltips and links need setting. Any other culture goes through
        ' localizeApplication: for example, "fr-CA" has no exact entry, falls back to the neutral
        ' "fr" and loads "fr-FR".
        If cultureNameToUse.Split("-"c)(0) <> "en" Then
            localizeApplication(cultureNameToUse, False)
        Else
            updateTooltips()
            updateLinksLocalization()
        End If

        ' The combo is filled after localization, so appIdiom already names the language that is
        ' actually in use.
        ComboIdiomsList.Items.AddRange(IdiomsCulturesNames.Keys.ToArray())
        ComboIdiomsList.SelectedItem = appIdiom

        ' Calls the CheckedChanged handlers directly so that the enabled and visible states follow
        ' the values loaded from settings, even where loading raised no event.
        RadioFilesTypes_CheckedChanged(Nothing, Nothing)
        RadioFilePattern_CheckedChanged(Nothing, Nothing)
        CheckIncludeFolders_CheckedChanged(Nothing, Nothing)
        CheckOpenOnViewer_CheckedChanged(Nothing, Nothing)
        RadioDocsFolder_CheckedChanged(Nothing, Nothing)

        ' Captured while the form is still full height. toggleSettings then collapses the form if
        ' the saved state was hidden.
        initialFormHeight = Height
        If showSettingsLast <> showSettings Then toggleSettings()


        ' TaskbarManager comes from the Windows API Code Pack. IsPlatformSupported is False on
        ' systems without taskbar progress, and all progress calls are then skipped.
        If TaskbarManager.IsPlatformSupported Then
            useTaskbarManager = True
            TaskBarProgress = TaskbarManager.Instance
        End If

        ' Lets Form1_KeyDown see Ctrl+Alt even when a child control has focus.
        KeyPreview = True

        Panel1.AllowDrop = True

    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Command-line arguments, such as items dropped onto the executable, are treated like
        ' dropped folders. Running after Shown means the window already exists when progress or
        ' error boxes appear.
        If My.Application.CommandLineArgs.Count > 0 Then
            snapshotInHtml(My.Application.CommandLineArgs.ToList)
        End If

    End Sub


    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Holding Shift while closing skips saving, so the settings file keeps its previous
        ' contents.
        If Not (My.Computer.Keyboard.ShiftKeyDown) Then
            ' Save settings
            writeSettings()
        End If
    End Sub


    ''' <summary>
    ''' Creates the settings folder if needed and ignores any failure. defaultFilesTypes runs before
    ''' readSettings, so saved active type lists override the defaults and tags that are absent keep
    ''' them.
    ''' </summary>
    Friend Sub settingUp()

        appDataPath = Environment.GetEnvironmentVariable("appdata")

        If Not FileIO.FileSystem.DirectoryExists(appDataPath & pDSc & settingsFolder) Then
            Try
                FileIO.FileSystem.CreateDirectory(appDataPath & pDSc & settingsFolder)
            Catch ex As Exception
            End Try
        End If

        defaultFilesTypes()

        If FileIO.FileSystem.FileExists(appDataPath & pDSc & settingsFolder & pDSc & settingsFilename) Then
            readSettings()
        Else
            defaultSettings()
        End If

    End Sub


    Friend Sub defaultFilesTypes()

        activeImageFilesTypes = imageFilesTypes
        activeMusicFilesTypes = musicFilesTypes
        activeVideoFilesTypes = videoFilesTypes
        activeDocsFilesTypes = docsFilesTypes
        activeProgsFilesTypes = progsFilesTypes

    End Sub


    ''' <summary>
    ''' Resets only the culture flag, the panel state and the option controls. The active* type
    ''' lists are left as they are.
    ''' </summary>
    Private Sub defaultSettings()
        appCultureFromUser = False

        showSettingsLast = True

        RadioAllFiles.Checked = True
        TextFilesPattern.Text = defaultPattern

        RadioDocsFolder.Checked = True

        CheckDarkTheme.Checked = False
        CheckOverwrite.Checked = False

        CheckFoldsDetails.Checked = True
        CheckFilesDetails.Checked = True
        CheckShowHiddenFiles.Checked = False

        CheckIncludeFolders.Checked = True
        CheckOnlyFoldsWithFiles.Checked = False

        CheckOpenOnViewer.Checked = True
        CheckUseIE.Checked = False

    End Sub


    ''' <summary>
    ''' Writes tag and value lines in pairs; readSettings matches by tag, so their order does not
    ''' matter. Booleans become "True" or "False" through string conversion, which CBool reads back.
    ''' The version header holds only Major.Minor. The culture in use, appCultureName, is stored
    ''' under [AppCultureNameFromUser]. A failed write is ignored.
    ''' </summary>
    Friend Sub writeSettings()

        Dim filePath As String = appDataPath & pDSc & settingsFolder & pDSc & settingsFilename

        Dim lines As List(Of String) = New List(Of String)

        lines.Add("[EasyFolderSnapshot]")
        lines.Add(My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)

        lines.Add("[AppCultureFromUser]")
        lines.Add(appCultureFromUser)
        lines.Add("[AppCultureNameFromUser]")
        lines.Add(appCultureName)

        lines.Add("[ShowSettings]")
        lines.Add(showSettings)

        lines.Add("[RadioAllFiles]")
        lines.Add(RadioAllFiles.Checked)
        lines.Add("[RadioFilesTypes]")
        lines.Add(RadioFilesTypes.Checked)
        lines.Add("[RadioFilePattern]")
        lines.Add(RadioFilePattern.Checked)
        lines.Add("[TextFilesPattern]")
        lines.Add(TextFilesPattern.Text)

        lines.Add("[CheckImages]")
        lines.Add(CheckImages.Checked)
        lines.Add("[CheckMusics]")
        lines.Add(CheckMusics.Checked)
        lines.Add("[CheckVideos]")
        lines.Add(CheckVideos.Checked)
        lines.Add("[CheckDocs]")
        lines.Add(CheckDocs.Checked)
        lines.Add("[CheckProgs]")
        lines.Add(CheckProgs.Checked)

        lines.Add("[RadioDocsFolder]")
        lines.Add(RadioDocsFolder.Checked)
        lines.Add("[RadioOrigFolder]")
        lines.Add(RadioOrigFolder.Checked)

        lines.Add("[CheckDarkTheme]")
        lines.Add(CheckDarkTheme.Checked)
        lines.Add("[CheckOverwrite]")
        lines.Add(CheckOverwrite.Checked)
        lines.Add("[CheckFoldsDetails]")
        lines.Add(CheckFoldsDetails.Checked)
        lines.Add("[CheckFilesDetails]")
        lines.Add(CheckFilesDetails.Checked)
        lines.Add("[CheckShowHiddenFiles]")
        lines.Add(CheckShowHiddenFiles.Checked)

        lines.Add("[CheckIncludeFolders]")
        lines.Add(CheckIncludeFolders.Checked)
        lines.Add("[CheckOnlyFoldsWithFiles]")
        lines.Add(CheckOnlyFoldsWithFiles.Checked)

        lines.Add("[CheckOpenOnViewer]")
        lines.Add(CheckOpenOnViewer.Checked)
        lines.Add("[CheckUseIE]")
        lines.Add(CheckUseIE.Checked)

        lines.Add("[ActiveImageFilesTypes]")
        lines.Add(activeImageFilesTypes)
        lines.Add("[ActiveMusicFilesTypes]")
        lines.Add(activeMusicFilesTypes)
        lines.Add("[ActiveVideoFilesTypes]")
        lines.Add(activeVideoFilesTypes)
        lines.Add("[ActiveDocsFilesTypes]")
        lines.Add(activeDocsFilesTypes)
        lines.Add("[ActiveProgsFilesTypes]")
        lines.Add(activeProgsFilesTypes)

        Try
            System.IO.File.WriteAllLines(filePath, lines)
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Reads the file as tag and value pairs, stepping by 2. An odd line count makes lines(i + 1)
    ''' go out of range, which lands in the Catch. res becomes True only when the
    ''' [EasyFolderSnapshot] value equals the running Major.Minor. A different version, a missing
    ''' header or any exception therefore ends in defaultSettings, which overrides the control
    ''' states set in the loop but not the active* lists. Unknown tags are ignored.
    ''' </summary>
    Private Sub readSettings()

        Dim filePath As String = appDataPath & pDSc & settingsFolder & pDSc & settingsFilename

        Dim res As Boolean = False

        Dim lines As String()

        Dim tag As String, val As String

        Try

            lines = IO.File.ReadAllLines(filePath)

            ' Integer loop over line pairs; each iteration consumes one tag line and the value
            ' line after it.
            For i As Integer = 0 To lines.Count - 1 Step 2
                tag = lines(i)
                val = lines(i + 1)

                Select Case tag

                    Case "[EasyFolderSnapshot]"
                        res = (val = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
                    Case "[AppCultureFromUser]"
                        appCultureFromUser = CBool(val)
                    Case "[AppCultureNameFromUser]"
                        appCultureNameFromUser = val
                    Case "[ShowSettings]"
                        showSettingsLast = CBool(val)

                    Case "[RadioAllFiles]"
                        RadioAllFiles.Checked = CBool(val)
                    Case "[RadioFilesTypes]"
                        RadioFilesTypes.Checked = CBool(val)
                    Case "[RadioFilePattern]"
                        RadioFilePattern.Checked = CBool(val)
                    Case "[TextFilesPattern]"
                        TextFilesPattern.Text = val

                    Case "[CheckImages]"
                        CheckImages.Checked = CBool(val)
                    Case "[CheckMusics]"
                        CheckMusics.Checked = CBool(val)
                    Case "[CheckVideos]"
                        CheckVideos.Checked = CBool(val)
                    Case "[CheckDocs]"
                        CheckDocs.Checked = CBool(val)
                    Case "[CheckProgs]"
                        CheckProgs.Checked = CBool(val)

                    Case "[RadioDocsFolder]"
                        RadioDocsFolder.Checked = CBool(val)
                    Case "[RadioOrigFolder]"
                        RadioOrigFolder.Checked = CBool(val)

                    Case "[CheckDarkTheme]"
                        CheckDarkTheme.Checked = CBool(val)
                    Case "[CheckOverwrite]"
                        CheckOverwrite.Checked = CBool(val)
                    Case "[CheckFoldsDetails]"
                        CheckFoldsDetails.Checked = CBool(val)
                    Case "[CheckFilesDetails]"
                        CheckFilesDetails.Checked = CBool(val)
                    Case "[CheckShowHiddenFiles]"
                        CheckShowHiddenFiles.Checked = CBool(val)

                    Case "[CheckIncludeFolders]"
                        CheckIncludeFolders.Checked = CBool(val)
                    Case "[CheckOnlyFoldsWithFiles]"
                        CheckOnlyFoldsWithFiles.Checked = CBool(val)

                    Case "[CheckOpenOnViewer]"
                        CheckOpenOnViewer.Checked = CBool(val)
                    Case "[CheckUseIE]"
                        CheckUseIE.Checked = CBool(val)

                    Case "[ActiveImageFilesTypes]"
                        activeImageFilesTypes = val
                    Case "[ActiveMusicFilesTypes]"
                        activeMusicFilesTypes = val
                    Case "[ActiveVideoFilesTypes]"
                        activeVideoFilesTypes = val
                    Case "[ActiveDocsFilesTypes]"
                        activeDocsFilesTypes = val
                    Case "[ActiveProgsFilesTypes]"
                        activeProgsFilesTypes = val

                End Select

            Next

        Catch
            res = False
        End Try

        If Not res Then defaultSettings()

    End Sub

    ''' <summary>
    ''' Does nothing when the culture is already active. Otherwise it tries three steps in order: an
    ''' exact match, then the neutral root, then English. For example, "pt-BR" matches exactly,
    ''' "pt-AO" falls back to "pt", then to Português and "pt-PT", and a culture with no entry, such
    ''' as "ja-JP", loads "en-US".
    ''' </summary>
    Private Sub localizeApplication(newCultureName As String, refresh As Boolean)

        If newCultureName <> appCultureName Then

            If CulturesNamesIdioms.ContainsKey(newCultureName) Then

                appIdiom = CulturesNamesIdioms(newCultureName)
                appCultureName = newCultureName
                reloadAppLocalization(appCultureName, refresh)

            Else

                Dim newCultureNameRoot As String = newCultureName.Split("-"c)(0)
                If NeutralCulturesNamesIdioms.ContainsKey(newCultureNameRoot) Then
                    appIdiom = NeutralCulturesNamesIdioms(newCultureNameRoot)
                    appCultureName = IdiomsCulturesNames(appIdiom)
                    reloadAppLocalization(appCultureName, refresh)
                Else
                    appIdiom = "English"
                    appCultureName = IdiomsCulturesNames(appIdiom)
                    reloadAppLocalization(appCultureName, refresh)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets CurrentUICulture on the UI thread, so the resource lookups in the localize methods
    ''' return that language. The order matters: texts are loaded, then pushed onto Form1's
    ''' controls, then onto Form2, whose caption and LabelType are copied from Form1 captions that
    ''' are already translated.
    ''' </summary>
    Private Sub reloadAppLocalization(newCultureName As String, refresh As Boolean)

        Dim newCulture = CreateSpecificCulture(newCultureName)

        Thread.CurrentThread.CurrentUICulture = newCulture

        localizeTextsDesigner()
        localizeTexts()

        reloadTextsDesigner()
        Form2.localizeTextsDesigner()
        Form2.reloadTextsDesigner()

        With Form2
            .Text = RadioFilesTypes.Text.Replace("&", "")
            ' LabelType follows whichever category Form2 is currently editing, so an open Form2 is
            ' relabelled in the new language.
            Select Case .curSetType
                Case Form2.setType.Img : .LabelType.Text = CheckImages.Text
                Case Form2.setType.Mus : .LabelType.Text = CheckMusics.Text
                Case Form2.setType.Vid : .LabelType.Text = CheckVideos.Text
                Case Form2.setType.Doc : .LabelType.Text = CheckDocs.Text
                Case Form2.setType.Prog : .LabelType.Text = CheckProgs.Text
            End Select
        End With

        updateTooltips()

        updateLinksLocalization()

    End Sub

    ''' <summary>
    ''' Storing the localized Open caption in ButtonFolder.Tag lets
    ''' bkwFolderSnapshot_RunWorkerCompleted restore it after the button showed Stop during a run.
    ''' </summary>
    Private Sub updateTooltips()
        ToolTip1.SetToolTip(ButtonSettings, ttUcOptions + vbCrLf + ttUcCtrlalt)
        ToolTip1.SetToolTip(ButtonOpenDocs, ttUcOpenFolder)
        ToolTip1.SetToolTip(CheckUseIE, ttUcOpenInInterExplorer)
        ButtonFolder.Tag = ButtonFolder.Text
    End Sub

    ''' <summary>
    ''' The home link comes from abc. For any language but English, "/" plus the language root is
    ''' appended, and the donate link is built from that extended home link. For example, "de-DE"
    ''' gives the home link + "/de", and the donate link is that + the suffix. Link 0 of each
    ''' LinkLabel carries the data that LinkLabel_Click opens.
    ''' </summary>
    Private Sub updateLinksLocalization()

        Dim uHomeTrue As String = abc(HomeLinkEncoded)

        Dim cultureNameRoot = appCultureName.Split("-"c)(0)
        If cultureNameRoot = "en" Then
            uDoTrue = uHomeTrue + abc(DonateLinkSuffix)
        Else
            uHomeTrue = uHomeTrue + "/" + cultureNameRoot
            uDoTrue = uHomeTrue + abc(DonateLinkSuffix)
        End If

        LinkLabelHome.Links.Item(0).LinkData = uHomeTrue
        LinkLabelDonate.Links.Item(0).LinkData = uDoTrue
        ToolTip1.SetToolTip(LinkLabelHome, uHomeTrue)
        ToolTip1.SetToolTip(LinkLabelDonate, uDoTrue)

    End Sub

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Ctrl+Alt exactly, so any key pressed with just those two held
        ' toggles the options area; adding Shift does not.
        If e.Modifiers = (Keys.Control Or Keys.Alt) Then
            toggleSettings()
        End If
    End Sub

    Private Sub ButtonFolder_Click(sender As Object, e As EventArgs) Handles ButtonFolder.Click

        ' While a run is active, the button only raises the stop flag. The worker notices it at
        ' its next check, and RunWorkerCompleted clears both flags.
        If processFolder Then
            stopProcessFolder = True
            Exit Sub
        End If

        Dim title = ttUcSelectFolder + "  " + ttLcOr + vbCrLf + ttUcPastePathIntoTheTextBoxBelow
        ' The form handle is passed as the owner of the dialog. An empty result, as when nothing
        ' is chosen, starts no run.
        Dim selectedPath As String = BrowseForFolderCls.BrowseForFolder(Handle.ToInt32(), title)

        If selectedPath <> "" Then
            Dim pathlist As List(Of String) = New List(Of String) From {selectedPath}
            snapshotInHtml(pathlist)
        End If
    End Sub


    Private Sub ButtonSettings_Click(sender As Object, e As EventArgs) Handles ButtonSettings.Click
        toggleSettings()
    End Sub

    ''' <summary>
    ''' Expanding restores the saved height with redrawing frozen, so the form repaints only once.
    ''' Collapsing sets the client height to just below Panel1 plus 4 pixels. The hidden options are
    ''' disabled so their access keys cannot change them while out of sight.
    ''' </summary>
    Private Sub toggleSettings()

        showSettings = Not showSettings

        If showSettings Then

            LockWindowUpdate(Handle)

            Height = initialFormHeight
            ButtonSettings.Text = "↑"
            changeEnabled(True)

            LockWindowUpdate(IntPtr.Zero)

        Else


            ' Only the height changes; the width is kept as it is.
            ClientSize = New Size(ClientSize.Width, Panel1.Bottom + 4)

            ButtonSettings.Text = "↓"
            changeEnabled(False)

        End If

    End Sub

    Private Sub changeEnabled(state As Boolean)

        GroupFilesOpts.Enabled = state
        GroupWriteOpts.Enabled = state
        CheckOpenOnViewer.Enabled = state
        CheckUseIE.Enabled = state
        ComboIdiomsList.Enabled = state
        LinkLabelHome.Enabled = state
        LinkLabelDonate.Enabled = state

    End Sub

    ''' <summary>
    ''' The category checkboxes and their ☼ edit buttons are usable and visible only in File Types
    ''' mode.
    ''' </summary>
    Private Sub RadioFilesTypes_CheckedChanged(sender As Object, e As EventArgs) Handles RadioFilesTypes.CheckedChanged
        CheckImages.Enabled = RadioFilesTypes.Checked
        CheckMusics.Enabled = RadioFilesTypes.Checked
        CheckVideos.Enabled = RadioFilesTypes.Checked
        CheckDocs.Enabled = RadioFilesTypes.Checked
        CheckProgs.Enabled = RadioFilesTypes.Checked
        ButtonSetImageTypes.Enabled = RadioFilesTypes.Checked
        ButtonSetImageTypes.Visible = RadioFilesTypes.Checked
        ButtonSetMusicTypes.Enabled = RadioFilesTypes.Checked
        ButtonSetMusicTypes.Visible = RadioFilesTypes.Checked
        ButtonSetVideoTypes.Enabled = RadioFilesTypes.Checked
        ButtonSetVideoTypes.Visible = RadioFilesTypes.Checked
        ButtonSetDocsTypes.Enabled = RadioFilesTypes.Checked
        ButtonSetDocsTypes.Visible = RadioFilesTypes.Checked
        ButtonSetProgsTypes.Enabled = RadioFilesTypes.Checked
        ButtonSetProgsTypes.Visible = RadioFilesTypes.Checked
    End Sub

    Private Sub RadioFilePattern_CheckedChanged(sender As Object, e As EventArgs) Handles RadioFilePattern.CheckedChanged
        TextFilesPattern.Enabled = RadioFilePattern.Checked
    End Sub

    Private Sub RadioDocsFolder_CheckedChanged(sender As Object, e As EventArgs) Handles RadioDocsFolder.CheckedChanged
        ButtonOpenDocs.Enabled = RadioDocsFolder.Checked
    End Sub

    Private Sub CheckIncludeFolders_CheckedChanged(sender As Object, e As EventArgs) Handles CheckIncludeFolders.CheckedChanged, CheckDarkTheme.CheckedChanged, CheckFilesDetails.CheckedChanged
        ' Excluding subfolders without matching files only makes sense when subfolders are
        ' included; snapshotInHtml also ANDs the two flags.
        CheckOnlyFoldsWithFiles.Enabled = CheckIncludeFolders.Checked
    End Sub

    Private Sub CheckOpenOnViewer_CheckedChanged(sender As Object, e As EventArgs) Handles CheckOpenOnViewer.CheckedChanged
        CheckUseIE.Enabled = CheckOpenOnViewer.Checked
    End Sub


    Private Sub Panel1_DragEnter(sender As Object, e As DragEventArgs) Handles Panel1.DragEnter
        ' Only file drops get an effect. Any other data keeps the default of None, so Windows
        ' refuses the drop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
        ' Runs the pattern check while the user is dragging, so the pattern text is already
        ' normalized when the drop starts a run.
        TextFilesPattern_Leave(Nothing, Nothing)
    End Sub

    Private Sub Panel1_DragDrop(sender As Object, e As DragEventArgs) Handles Panel1.DragDrop
        ' While a run is active, a drop starts no second run.
        If e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso Not processFolder Then
            ' Moving focus off the pattern box fires its Leave handler before the options are
            ' copied.
            ButtonFolder.Focus()
            Dim filePaths() As String
            ' The drop can include files as well as folders; bkwFolderSnapshot_DoWork resolves
            ' .lnk targets and skips anything that is not a directory.
            filePaths = CType(e.Data.GetData(DataFormats.FileDrop), String())
            snapshotInHtml(filePaths.ToList)
        End If
    End Sub

    ''' <summary>
    ''' Copies every option into a parsSnapshot on the UI thread and starts a fresh worker. The
    ''' pattern modes are checked in order: File Pattern, then File Types, then All Files. The File
    ''' Types block can switch to All Files, so the last check wins.
    ''' </summary>
    Private Sub snapshotInHtml(foldersList As List(Of String))

        Dim parsSnapshot As Form1.parsSnapshot

        parsSnapshot.FoldersPathsList = foldersList
        parsSnapshot.OpenOnViewer = CheckOpenOnViewer.Checked
        parsSnapshot.UseIE = CheckUseIE.Checked
        If RadioFilePattern.Checked Then
            ' TrimEnd drops the trailing semicolons, so "*.zip;*.rar;" becomes "*.zip;*.rar".
            parsSnapshot.FilesPattern = TextFilesPattern.Text.TrimEnd(";")
            parsSnapshot.FilesPatternDesc = ttUcPatterns + " " + parsSnapshot.FilesPattern  'Patterns
        End If

        If RadioFilesTypes.Checked Then

            parsSnapshot.FilesPattern = ""
            parsSnapshot.FilesPatternDesc = ""

            ' Each checked category appends its list and caption. For example, Images plus Musics
            ' gives "<image list>;<music list>" after trimming, and the description "Images,
            ' Musics" with the "&" access markers removed.
            If CheckImages.Checked Then
                parsSnapshot.FilesPattern += activeImageFilesTypes + ";"
                parsSnapshot.FilesPatternDesc += CheckImages.Text.Replace("&", "") + ", "
            End If
            If CheckMusics.Checked Then
                parsSnapshot.FilesPattern += activeMusicFilesTypes + ";"
                parsSnapshot.FilesPatternDesc += CheckMusics.Text.Replace("&", "") + ", "
            End If
            If CheckVideos.Checked Then
                parsSnapshot.FilesPattern += activeVideoFilesTypes + ";"
                parsSnapshot.FilesPatternDesc += CheckVideos.Text.Replace("&", "") + ", "
            End If
            If CheckDocs.Checked Then
                parsSnapshot.FilesPattern += activeDocsFilesTypes + ";"
                parsSnapshot.FilesPatternDesc += CheckDocs.Text.Replace("&", "") + ", "
            End If
            If CheckProgs.Checked Then
                parsSnapshot.FilesPattern += activeProgsFilesTypes + ";"
                parsSnapshot.FilesPatternDesc += CheckProgs.Text.Replace("&", "") + ", "
            End If

            parsSnapshot.FilesPattern = parsSnapshot.FilesPattern.TrimEnd(";")
            parsSnapshot.FilesPatternDesc = parsSnapshot.FilesPatternDesc.TrimEnd(" "c, ","c)

            ' If no type is checked, this switches to All Files. The All Files check below then
            ' sets "*", so it must stay after this block.
            If parsSnapshot.FilesPattern = "" Then
                RadioAllFiles.Checked = True
            End If

        End If

        If RadioAllFiles.Checked Then
            parsSnapshot.FilesPattern = "*"
            parsSnapshot.FilesPatternDesc = RadioAllFiles.Text.Replace("&", "")

        End If

        parsSnapshot.WriteInDocsFolder = RadioDocsFolder.Checked
        parsSnapshot.DarkTheme = CheckDarkTheme.Checked
        parsSnapshot.Overwrite = CheckOverwrite.Checked
        parsSnapshot.ShowFoldsDate = CheckFoldsDetails.Checked
        parsSnapshot.ShowFilesDateLen = CheckFilesDetails.Checked
        parsSnapshot.ShowHiddenFiles = CheckShowHiddenFiles.Checked
        parsSnapshot.IncludeFolders = CheckIncludeFolders.Checked
        ' A stored choice to exclude empty folders is ignored unless subfolders are included.
        parsSnapshot.OnlyFoldsWithFiles = CheckIncludeFolders.Checked AndAlso CheckOnlyFoldsWithFiles.Checked

        ' A new BackgroundWorker is created for each run. DoWork runs on a pool thread, and
        ' RunWorkerCompleted returns to the UI thread because the worker is started from it.
        Dim bkwFolderSnapshot As New BackgroundWorker
        AddHandler bkwFolderSnapshot.DoWork, AddressOf bkwFolderSnapshot_DoWork
        AddHandler bkwFolderSnapshot.RunWorkerCompleted, AddressOf bkwFolderSnapshot_RunWorkerCompleted

        ' The flags are set before the worker starts, so a click or drop arriving during the run
        ' sees processFolder as True.
        processFolder = True
        stopProcessFolder = False

        ButtonFolder.Text = ttUcStop
        bkwFolderSnapshot.RunWorkerAsync(parsSnapshot)

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the last folder or after a stop. It clears both flags, restores
    ''' the localized Open caption from Tag and removes the taskbar progress.
    ''' </summary>
    Private Sub bkwFolderSnapshot_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        processFolder = False
        stopProcessFolder = False
        ButtonFolder.Text = ButtonFolder.Tag
        If useTaskbarManager Then TaskBarProgress.SetProgressState(TaskbarProgressBarState.NoProgress)
    End Sub

    ''' <summary>
    ''' Processes the paths in order, one report per folder. Shortcuts are resolved first, paths
    ''' that are not existing directories are skipped, and the stop flag is checked after each path.
    ''' </summary>
    Private Sub bkwFolderSnapshot_DoWork(sender As Object, e As DoWorkEventArgs)
        If useTaskbarManager Then TaskBarProgress.SetProgressState(TaskbarProgressBarState.Normal)

        Dim parsSnapshot As Form1.parsSnapshot = e.Argument
        For Each folderPath As String In parsSnapshot.FoldersPathsList
            ' ------- Get Target Path of the shortcut if so
            If Path.GetExtension(folderPath).ToLower() = ".lnk" Then
                folderPath = getShortcutTarget(folderPath)
            End If

            If Directory.Exists(folderPath) Then
                folderImageToFile(folderPath, parsSnapshot.OpenOnViewer, parsSnapshot.UseIE, parsSnapshot.FilesPattern, parsSnapshot.FilesPatternDesc, parsSnapshot.WriteInDocsFolder, parsSnapshot.DarkTheme, parsSnapshot.Overwrite, parsSnapshot.ShowFoldsDate, parsSnapshot.ShowFilesDateLen, parsSnapshot.ShowHiddenFiles, parsSnapshot.IncludeFolders, parsSnapshot.OnlyFoldsWithFiles)
            End If

            If stopProcessFolder Then Exit For
        Next
    End Sub


    ''' <summary>
    ''' Chooses the report file name, checks that it can be written, collects the folder list and
    ''' hands off to the overload that builds and saves the HTML. A failed write check shows the
    ''' error box and skips only this folder.
    ''' </summary>
    Private Sub folderImageToFile(folderPath As String, openOnViewer As Boolean, useIE As Boolean, filesPattern As String, filesPatternDesc As String, writeInDocsFolder As Boolean, darkTheme As Boolean, overwrite As Boolean, showFoldsDate As Boolean, showFilesDateLen As Boolean, showHiddenFiles As Boolean, includeFolders As Boolean, onlyFoldsWithFiles As Boolean)

        Dim filePath, fileName, fileTimeStamp As String

        If writeInDocsFolder Then
            filePath = userDocsFolderPath
            Try
                If Not Directory.Exists(filePath) Then
                    Directory.CreateDirectory(filePath)
                End If
            Catch
            End Try
        Else
            filePath = folderPath
        End If

        ' A path that equals its own root is named from the root. "C:\" becomes "[C]", and a share
        ' root such as "\\host\share" becomes "[host.share]", because the separators are trimmed
        ' and replaced with dots.
        Dim isRoot As Boolean = folderPath = Path.GetPathRoot(folderPath)
        Dim startsWithSeparatorChar As Boolean = folderPath.StartsWith(pDSc)

        If isRoot Then
            If startsWithSeparatorChar Then
                fileName = "[" & folderPath.Trim(pDSc).Replace(pDSc, ".") + "]"
            Else
                fileName = "[" & folderPath.Substring(0, 1) & "]"
            End If
        Else
            fileName = Path.GetFileName(folderPath)
        End If

        fileName = Path.Combine(filePath, fileName)

        ' "*" and "?" cannot appear in Windows file names, so they are swapped for "_" and "-".
        ' For example, the pattern description "Patterns *.zip" becomes "Patterns _.zip".
        fileName = fileName & " - " & filesPatternDesc.Replace("*", "_").Replace("?", "-")

        reportDate = Now

        fileTimeStamp = reportDate.ToString(dateTimeFormat.Replace(":"c, "-"c), InvariantCulture)

        ' Without overwrite, each run gets a unique name such as "Music - Images yyyy-MM-dd
        ' HH-mm-ss.htm"; with overwrite on, a later run for the same folder and types replaces the
        ' file.
        If Not overwrite Then fileName = fileName + " " + fileTimeStamp

        fileName = fileName + ".htm"

        ' Checks if can write to file name target
        Try
            ' Writes and deletes a probe file, so an unwritable target is reported before the
            ' possibly long folder scan.
            File.WriteAllText(fileName, " ")
            File.Delete(fileName)
        Catch ex As Exception
            snapshotWriteError(ex)
            Exit Sub
        End Try

        If writeInDocsFolder Then
            lastReportInDocs = fileName
        End If

        Dim pathsList As List(Of String)

        If includeFolders Then
            ' Shows a small initial progress value while the subfolder listing runs, because the
            ' real total is not known until it finishes.
            If useTaskbarManager Then TaskBarProgress.SetProgressValue(1, 64)
            pathsList = getAllSubFoldersSync(folderPath)
        Else
            pathsList = New List(Of String) From {
                folderPath
                }
        End If

        ' The starting folder is a prefix of every other entry, so sorting puts it at index 0,
        ' which folderImageToHtml treats as the starting folder; parents also sort before their
        ' children. The list is empty when the starting folder itself is filtered out by
        ' getAllSubFoldersSync, and then no report is written.
        If pathsList.Count <> 0 Then
            pathsList.Sort()
            folderImageToFile(pathsList, filesPattern, filesPatternDesc, darkTheme, showFoldsDate, showFilesDateLen, showHiddenFiles, onlyFoldsWithFiles, fileName, openOnViewer, useIE)
        End If

    End Sub

    ''' <summary>
    ''' Builds the document, and if a stop came in during the build, returns without writing.
    ''' File.WriteAllText writes UTF-8. The report then opens either through the shell's .htm
    ''' association or through the iexplore executable. Any exception, from the build as well, ends
    ''' in the error box.
    ''' </summary>
    Private Sub folderImageToFile(pathsList As List(Of String), filesPattern As String, filesPatternDesc As String, darkTheme As Boolean, showFoldsDate As Boolean, showFilesDateLen As Boolean, showHiddenFiles As Boolean, onlyFoldsWithFiles As Boolean, resFilePath As String, openOnViewer As Boolean, useIE As Boolean)
        Try
            Dim htmlText As StringBuilder = folderImageToHtml(pathsList, filesPattern, filesPatternDesc, darkTheme, showFoldsDate, showFilesDateLen, showHiddenFiles, onlyFoldsWithFiles)
            If stopProcessFolder Then Exit Sub
            File.WriteAllText(resFilePath, htmlText.ToString)
            If openOnViewer Then
                If useIE Then
                    Process.Start("iexplore", resFilePath)
                Else
                    Process.Start(resFilePath)
                End If
            End If

        Catch ex As Exception
            snapshotWriteError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the localized explanation followed by the exception's own message, in a critical
    ''' message box.
    ''' </summary>
    Private Sub snapshotWriteError(ex As Exception)
        Dim msg = ttUcTheSnapsCannoBeWrittToSelected + vbCrLf + ttLcMaybeNoWritePermiReadFoldeEtc + vbCrLf + vbCrLf + ex.Message
        Dim title = appName + " - " + ttUcWriteSnapshot + " "
        MsgBox(msg, MsgBoxStyle.Critical, title)
    End Sub

    ''' <summary>
    ''' Works in two passes over pathsList. The first pass lists each folder's subfolders and
    ''' matching files into parallel arrays. The second pass needs those arrays already filled,
    ''' because links and greying depend on the file counts of other folders. The second pass emits
    ''' one block per folder; the structure section and the header follow, since the header needs
    ''' the final totals. Taskbar progress runs from 0 to 2 × (count − 1) across both passes. A stop
    ''' returns the builder while it is still empty.
    ''' </summary>
    Private Function folderImageToHtml(pathsList As List(Of String), filesPattern As String, filesPatternDesc As String, darkTheme As Boolean, showFoldsDate As Boolean, showFilesDateLen As Boolean, showHiddenFilesFolds As Boolean, onlyFoldsWithFiles As Boolean) As StringBuilder

        ' Fixed switches: bold picks the CSS variant below, and cursive makes file names links
        ' instead of plain text.
        Dim bold As Boolean = False
        Dim cursive As Boolean = True

        Dim bstr As New StringBuilder

        Dim folderName As String

        Dim initialPath As String = pathsList(0)

        Dim isRoot As Boolean = initialPath = Path.GetPathRoot(initialPath)
        Dim startsWithSeparatorChar As Boolean = initialPath.StartsWith(pDSc)

        Dim folderShortName As String = Path.GetFileName(initialPath)

        ' folderName is the parent path with a trailing separator, which is stripped to get
        ' relative paths. For "D:\Music\Rock", folderName is "D:\Music\", so the start is "Rock"
        ' and a child is "Rock\Live". For the root "C:\", folderName is "C:\" and a child is
        ' "Music".
        If isRoot Then
            folderName = Path.GetPathRoot(initialPath).TrimEnd(pDSc) & pDSc
            If startsWithSeparatorChar Then
                folderShortName = "[" & folderName.Trim(pDSc).Replace(pDSc, ".") + "]"
            Else
                folderShortName = "[" & folderName.Substring(0, 1) & "]"
            End If
        Else
            folderName = Path.GetDirectoryName(initialPath).TrimEnd(pDSc) & pDSc
        End If


        Dim numTotFold, numHidFold, numTotFile, numHidFile As Integer
        Dim numTotFoldThisLoop, numHidFoldThisLoop, numTotFileThisLoop, numHidFileThisLoop As Integer
        Dim folderNameShow, fileTimeStamp As String
        Dim nbspsList As List(Of XEntity)
        Dim numSpaces As Integer


        ' Folders Lists
        Dim liFolsList As New List(Of XElement)
        liFolsList.Add(New XElement("h3", ttUcFoldersList))

        numTotFold = 0          ' Initialize Total Folders Number
        numHidFold = 0          ' Initialize Hidden Folders Number
        numTotFile = 0          ' Initialize Total Files Number
        numHidFile = 0          ' Initialize Hidden Files Number 

        ' These arrays are parallel to pathsList by index. When a listing throws, its entry stays
        ' Nothing or 0. A Nothing folder list then throws inside the Try of the second pass,
        ' which leaves that section empty.
        Dim foldsNormalLists(pathsList.Count - 1) As List(Of String)
        Dim filesNormalLists(pathsList.Count - 1) As List(Of String)
        Dim filesNormalCounts(pathsList.Count - 1) As Integer
        Dim hiddenFoldsFlags(pathsList.Count - 1) As Boolean

        Dim initialPathFolder As String

        Dim numPathsList As Integer = pathsList.Count - 1

        ' Upper bound of the progress value: the first pass reports 0..n and the second n..2n,
        ' where n is the last index.
        Dim maxPathListIndex As Integer = 2 * numPathsList

        For pathListIndex As Integer = 0 To numPathsList

            If stopProcessFolder Then Return bstr

            If useTaskbarManager Then TaskBarProgress.SetProgressValue(pathListIndex, maxPathListIndex)

            initialPathFolder = pathsList(pathListIndex)

            Try
                ' GetDirectories throws on folders that cannot be read, and the Catch leaves that
                ' slot as Nothing.
                Dim normalFoldsList As List(Of String) = Directory.GetDirectories(initialPathFolder).ToList
                normalFoldsList.Sort()
                foldsNormalLists(pathListIndex) = normalFoldsList
            Catch
            End Try

            Try
                ' The combined pattern is split so that each wildcard is matched separately on the
                ' top level only. "*" alone returns every file.
                Dim normalFilesList As List(Of String) = My.Computer.FileSystem.GetFiles(initialPathFolder, FileIO.SearchOption.SearchTopLevelOnly, filesPattern.Split(";"c)).ToList
                normalFilesList.Sort()
                filesNormalLists(pathListIndex) = normalFilesList
                ' Counts only the files that are listed, so hidden ones count only when shown.
                filesNormalCounts(pathListIndex) = normalFilesList.Where(Function(f) showHiddenFilesFolds OrElse Not New IO.FileInfo(f).Attributes.HasFlag(IO.FileAttributes.Hidden)).Count
            Catch
            End Try
        Next


        For pathListIndex As Integer = 0 To numPathsList


            If stopProcessFolder Then Return bstr

            If useTaskbarManager Then TaskBarProgress.SetProgressValue(numPathsList + pathListIndex, maxPathListIndex)

            initialPathFolder = pathsList(pathListIndex)

            numTotFoldThisLoop = 0
            numHidFoldThisLoop = 0
            numTotFileThisLoop = 0
            numHidFileThisLoop = 0

            Dim relativePath = initialPathFolder.Replace(folderName, "")   ' Relative path
            ' The depth is the count of separators in the relative path; for example, "Rock\Live"
            ' gives 1.
            Dim numBarr As Integer = relativePath.Length - relativePath.Replace(pDSc, "").Length

            Dim liFoldL As New List(Of XElement)
            Dim liFoldR As New List(Of XElement)
            Dim liFileR As New List(Of XElement)

            ' The "#n" label counts only the blocks emitted before this one, so numbering has no
            ' gaps when empty folders are excluded.
            liFoldL.Add(New XElement("b", "#" & (numTotFold + 1)))


            nbspsList = Nothing

            If pathListIndex = 0 Then
                liFoldL.Add(New XElement("b", "[0]"))
                liFoldL.Add(New XElement("br"))
                nbspsList = New List(Of XEntity)
                nbspsList.Add(New XEntity("nbsp"))
                nbspsList.Add(New XEntity("nbsp"))
                folderNameShow = folderShortName
            Else
                ' For a root start, the depth is one more, because the root name is not part of
                ' the relative path. For example, "C:\Music" is relative "Music", with 0
                ' separators, which shows "[1]".
                liFoldL.Add(New XElement("b", "[" & numBarr + If(isRoot, 1, 0) & "]"))
                liFoldL.Add(New XElement("br"))
                If isRoot Then
                    nbspsList = New List(Of XEntity)
                    nbspsList.Add(New XEntity("nbsp"))
                    nbspsList.Add(New XEntity("nbsp"))
                    ' For a root start, the breadcrumb begins with a link to the first block,
                    ' whose id is "f0".
                    Dim xea As New XElement("a", folderShortName, New XAttribute("href", "#" & ttLcF0))

                    liFoldL.Add(New XElement("span", nbspsList))
                    liFoldL.Add(New XElement("span", xea))
                    liFoldL.Add(New XElement("br"))
                End If

                ' Each ancestor segment, that is every segment except the last, gets its own line,
                ' indented two spaces per level. Its full path is rebuilt from folderName so that
                ' IndexOf can find its block. For "Rock\Live\Disc", the lines are for "Rock" and
                ' then "Rock\Live".
                Dim arrRelativePath() As String = relativePath.Split(pDSc)

                Dim pathBuilder As New StringBuilder
                For i As Integer = 0 To arrRelativePath.Length - 2
                    pathBuilder.Clear()
                    pathBuilder.Append(folderName)
                    For ii As Integer = 0 To i
                        pathBuilder.Append(arrRelativePath(ii))
                        pathBuilder.Append(pDSc)
                    Next

                    Dim partPath = pathBuilder.ToString.TrimEnd(pDSc)
                    nbspsList = New List(Of XEntity)

                    For iii As Integer = 0 To i + If(isRoot, 1, 0)
                        nbspsList.Add(New XEntity("nbsp"))
                        nbspsList.Add(New XEntity("nbsp"))
                    Next

                    Dim partIndex = pathsList.IndexOf(partPath)

                    Dim xelm As XElement

                    ' An ancestor with no listed files has no block when empty folders are
                    ' excluded, so it shows as grey bold text instead of a dead link.
                    If onlyFoldsWithFiles AndAlso filesNormalCounts(partIndex) = 0 Then
                        xelm = New XElement("b", arrRelativePath(i), New XAttribute("style", If(darkTheme, "color:Grey;", "color:DimGrey;")))
                    Else
                        xelm = New XElement("a", arrRelativePath(i), New XAttribute("href", "#" & ttLcF + partIndex.ToString))
                    End If

                    liFoldL.Add(New XElement("span", nbspsList))
                    liFoldL.Add(New XElement("span", xelm))
                    liFoldL.Add(New XElement("br"))
                Next

                ' Depth of this folder's own name line. Its subfolder and file lines below are
                ' indented one pair more, via numSpaces + 1.
                numSpaces = arrRelativePath.Length - 1 + If(isRoot, 1, 0)

                nbspsList = New List(Of XEntity)

                For iii As Integer = 0 To numSpaces
                    nbspsList.Add(New XEntity("nbsp"))
                    nbspsList.Add(New XEntity("nbsp"))
                Next

                folderNameShow = arrRelativePath.Last()

            End If


            ' The folder name links to its path on disk. Class "i" gives it the reversed bold and
            ' hover style from the stylesheet.
            Dim xeFold = New XElement("a", folderNameShow, New XAttribute("href", initialPathFolder), New XAttribute("class", "i"))

            liFoldL.Add(New XElement("span", nbspsList))
            liFoldL.Add(New XElement("span", xeFold))
            ' The "↑↑" link jumps to the "e" id on this folder's entry in the structure section.
            ' That id is missing only for filtered-out folders, and their block is not emitted.
            liFoldL.Add(New XElement("span", New XEntity("nbsp"), New XElement("a", "↑↑", New XAttribute("href", "#" & ttLcE + pathListIndex.ToString))))
            liFoldL.Add(New XElement("br"))

            Try
                ' Reparse points and system folders are skipped here just as getAllSubFoldersSync
                ' skips them, so the listed children match entries in pathsList. Hidden children
                ' are counted only when shown. A Nothing list from the first pass throws, and the
                ' Catch leaves this part empty.
                For Each foldIF As String In foldsNormalLists(pathListIndex)
                    Dim dirInfo As New IO.FileInfo(foldIF)
                    If Not dirInfo.Attributes.HasFlag(IO.FileAttributes.ReparsePoint) AndAlso Not dirInfo.Attributes.HasFlag(IO.FileAttributes.System) Then
                        Dim isHiddenFold As Boolean = dirInfo.Attributes.HasFlag(IO.FileAttributes.Hidden)
                        If isHiddenFold Then
                            If Not showHiddenFilesFolds Then Continue For
                            numHidFoldThisLoop += 1
                            numHidFold += 1
                        End If

                        nbspsList = New List(Of XEntity)
                        For i As Integer = 0 To numSpaces + 1
                            nbspsList.Add(New XEntity("nbsp"))
                            nbspsList.Add(New XEntity("nbsp"))
                        Next

                        liFoldR.Add(New XElement("span", nbspsList))

                        If showFoldsDate Then
                            fileTimeStamp = dirInfo.LastWriteTime.ToString(dateTimeFormat, InvariantCulture)
                            liFoldR.Add(New XElement("span", New XText(fileTimeStamp), New XEntity("nbsp"), New XEntity("nbsp")))
                        End If

                        ' IndexOf gives -1 when the child is not in pathsList, for example when
                        ' subfolders are not included; the link then points to "#f-1", which no id
                        ' matches.
                        Dim indexFold = pathsList.IndexOf(foldIF)

                        If isHiddenFold Then ' Hidden Folder
                            liFoldR.Add(New XElement("span", New XText("(" + hiddenFold + ")")))
                            ' Marks the child folder as hidden, so its line in the structure
                            ' section, which is built later, also shows the hidden tag.
                            If indexFold >= 0 Then hiddenFoldsFlags(indexFold) = True
                        End If

                        Dim xeDir As XElement

                        If onlyFoldsWithFiles AndAlso filesNormalCounts(indexFold) = 0 Then
                            xeDir = New XElement("b", dirInfo.Name, New XAttribute("style", If(darkTheme, "color:Grey;", "color:DimGrey;")))
                        Else
                            xeDir = New XElement("a", dirInfo.Name, New XAttribute("href", "#" & ttLcF + indexFold.ToString), New XAttribute("class", "i"))
                        End If

                        liFoldR.Add(xeDir)
                        liFoldR.Add(New XElement("br"))

                        numTotFoldThisLoop += 1
                    End If
                Next
                ' A per-folder subtotal line appears only when at least one subfolder was listed;
                ' the same holds for files below.
                If numTotFoldThisLoop > 0 Then
                    liFoldR.Add(New XElement("br"))
                    liFoldR.Add(New XElement("span", ttUcFolders & ": ", New XElement("b", numTotFoldThisLoop, New XAttribute("style", If(darkTheme, "color:LightGreen;", "color:DarkGreen;")))))
                    If showHiddenFilesFolds AndAlso numHidFoldThisLoop > 0 Then
                        liFoldR.Add(New XElement("span", New XEntity("nbsp"), New XEntity("nbsp"), New XText(hiddenFolds & ": "), New XElement("b", numHidFoldThisLoop, New XAttribute("style", If(darkTheme, "color:LightGreen;", "color:DarkGreen;")))))
                    End If
                    liFoldR.Add(New XElement("br"))
                End If
            Catch
            End Try


            Try
                ' The list already holds only pattern matches; this loop applies the hidden rule
                ' and formats each line.
                For Each fileIF As String In filesNormalLists(pathListIndex)
                    Dim fInfo As New IO.FileInfo(fileIF)
                    Dim isHiddenFile As Boolean = fInfo.Attributes.HasFlag(IO.FileAttributes.Hidden)

                    If isHiddenFile Then
                        If Not showHiddenFilesFolds Then Continue For
                        numHidFileThisLoop += 1
                        numHidFile += 1
                    End If

                    nbspsList = New List(Of XEntity)
                    For i As Integer = 0 To numSpaces + 1
                        nbspsList.Add(New XEntity("nbsp"))
                        nbspsList.Add(New XEntity("nbsp"))
                    Next
                    liFileR.Add(New XElement("span", nbspsList))

                    If showFilesDateLen Then
                        fileTimeStamp = fInfo.LastWriteTime.ToString(dateTimeFormat, InvariantCulture)
                        Dim sizeFile As String = showBytesAdj(fInfo.Length)
                        Dim nbs As List(Of XEntity) = New List(Of XEntity)
                        ' Right-aligns the size in lenFieldCols columns. For example, "1.50 MB" is
                        ' 7 characters, so 3 non-breaking spaces go before it.
                        For t As Integer = 1 To (lenFieldCols - Len(sizeFile))
                            nbs.Add(New XEntity("nbsp"))
                        Next
                        liFileR.Add(New XElement("span", New XText(fileTimeStamp), nbs, New XText(sizeFile), New XEntity("nbsp"), New XEntity("nbsp")))
                    End If

                    If isHiddenFile Then ' Hidden File
                        liFileR.Add(New XElement("span", New XText("(" & hiddenFile & ")")))
                    End If

                    If cursive Then
                        liFileR.Add(New XElement("a", fInfo.Name, New XAttribute("href", fileIF)))
                    Else
                        liFileR.Add(New XElement("span", fInfo.Name))
                    End If

                    liFileR.Add(New XElement("br"))

                    numTotFileThisLoop += 1
                    numTotFile += 1
                Next
                If numTotFileThisLoop > 0 Then
                    liFileR.Add(New XElement("br"))
                    liFileR.Add(New XElement("span", ttUcFiles & ": ", New XElement("b", numTotFileThisLoop, New XAttribute("style", If(darkTheme, "color:LightGreen;", "color:DarkGreen;")))))
                    If showHiddenFilesFolds AndAlso numHidFileThisLoop > 0 Then
                        liFileR.Add(New XElement("span", New XEntity("nbsp"), New XEntity("nbsp"), New XText(hiddenFiles & ": "), New XElement("b", numHidFileThisLoop, New XAttribute("style", If(darkTheme, "color:LightGreen;", "color:DarkGreen;")))))
                    End If
                    liFileR.Add(New XElement("br"))
                End If
            Catch
            End Try

            ' The block is kept unless empty folders are excluded and none of this folder's files
            ' was listed. Its id uses the pathsList index rather than the "#n" number, so links by
            ' index stay valid when blocks are skipped.
            If (Not onlyFoldsWithFiles) OrElse numTotFileThisLoop > 0 Then

                Dim elFoldHeading As New XElement("h4", liFoldL, New XAttribute("id", ttLcF + pathListIndex.ToString))
                Dim elFoldsDetails As New XElement("p", liFoldR)
                Dim elFilesDetails As New XElement("p", liFileR)
                Dim mainDiv = New XElement("div", elFoldHeading, elFoldsDetails, elFilesDetails)

                liFolsList.Add(mainDiv)
                liFolsList.Add(New XElement("hr"))

            End If

            ' numTotFold counts only emitted blocks. It also feeds each block's "#n" label and the
            ' header total.
            If onlyFoldsWithFiles Then
                If numTotFileThisLoop > 0 Then
                    numTotFold += 1
                End If
            Else
                numTotFold += 1
            End If


        Next


        ' When no block was emitted, a notice stands in for the folder list.
        If numTotFold = 0 Then
            liFolsList.Add(New XElement("span", ttUcThereAreNoFoldeWithTheSelected))
            liFolsList.Add(New XElement("br"))
            liFolsList.Add(New XElement("br"))
            liFolsList.Add(New XElement("hr"))
        End If


        ' Folders Structure
        Dim liStructureSectionList As New List(Of XElement)
        liStructureSectionList.Add(New XElement("h3", ttUcFoldersStructure))

        Dim relPath As String
        Dim nBars As Integer


        ' One line per folder in pathsList order, indented by two spaces per depth level plus one.
        ' For example, "Rock\Live" (depth 1, not under a root) gets 4 spaces. Each name links to
        ' its block and carries the id "e<index>" that the block's ↑↑ link targets.
        For pathIndex As Integer = 0 To numPathsList

            If pathIndex = 0 Then
                relPath = folderShortName
                nBars = 0
            Else
                relPath = pathsList(pathIndex).Replace(folderName, "")    ' Relative path
                nBars = relPath.Length - relPath.Replace(pDSc, "").Length + If(isRoot, 1, 0)
            End If

            nbspsList = New List(Of XEntity)

            For iii As Integer = 0 To nBars
                nbspsList.Add(New XEntity("nbsp"))
                nbspsList.Add(New XEntity("nbsp"))
            Next

            Dim xe As XElement
            Dim hasLinkFiles As Boolean
            ' When excluded, the folder's name is greyed out and gets neither a link nor a count.
            ' Otherwise a count in green follows the name only if at least one file was listed.
            If onlyFoldsWithFiles AndAlso filesNormalCounts(pathIndex) = 0 Then
                xe = New XElement("b", IO.Path.GetFileName(relPath), New XAttribute("style", If(darkTheme, "color:Grey;", "color:DimGrey;")))
                hasLinkFiles = False
            Else
                xe = New XElement("a", IO.Path.GetFileName(relPath), New XAttribute("href", "#" & ttLcF + pathIndex.ToString), New XAttribute("class", "i"), New XAttribute("id", ttLcE + pathIndex.ToString))
                hasLinkFiles = (filesNormalCounts(pathIndex) > 0)
            End If



            liStructureSectionList.Add(New XElement("span", nbspsList))
            liStructureSectionList.Add(New XElement("span", xe))

            If hasLinkFiles Then

                nbspsList = New List(Of XEntity)
                nbspsList.Add(New XEntity("nbsp"))
                Dim xeCount = New XElement("b", "(" & filesNormalCounts(pathIndex) & ")", New XAttribute("style", If(darkTheme, "color:LightGreen;", "color:DarkGreen;")))
                liStructureSectionList.Add(New XElement("span", nbspsList))
                liStructureSectionList.Add(New XElement("span", xeCount))

            End If

            If hiddenFoldsFlags(pathIndex) Then   ' Hidden Folder
                liStructureSectionList.Add(New XElement("span", New XText("(" & hiddenFold & ")")))
            End If

            liStructureSectionList.Add(New XElement("br"))

        Next

        liStructureSectionList.Add(New XElement("br"))
        liStructureSectionList.Add(New XElement("hr"))

        Dim detailFolders = New XElement("div", liStructureSectionList)


        ' Header Section
        Dim liHeader As New List(Of XElement)

        ' The header is built last, but it is placed first in the body, because it needs the final
        ' folder, file and hidden totals.
        liHeader.Add(New XElement("h3", New XEntity("nbsp"), New XText(appName), New XAttribute("style", "color:Blue;")))


        liHeader.AddRange(labelsForm("span", ttUcFolder & ": ", New XElement("b", folderShortName)))
        liHeader.Add(New XElement("br"))
        liHeader.AddRange(labelsForm("span", ttUcPath & ": ", New XElement("b", folderName)))
        liHeader.Add(New XElement("br"))
        liHeader.AddRange(labelsForm("span", ttUcDate & ": ", New XElement("b", reportDate.ToString(dateTimeFormat, InvariantCulture))))
        liHeader.Add(New XElement("br"))
        liHeader.Add(New XElement("br"))
        liHeader.AddRange(labelsForm("span", ttUcFileTypes & ": ", New XElement("b", filesPatternDesc)))
        liHeader.Add(New XElement("br"))
        Dim xeWarn As XElement
        If onlyFoldsWithFiles Then
            xeWarn = New XElement("span", New XEntity("nbsp"), New XEntity("nbsp"), New XText(ttUcOnlyFoldeWithTheSelecFileTypes))
        Else
            ' Nothing entries in LINQ to XML content are ignored, so adding xeWarn or bodyColors as
            ' Nothing emits nothing.
            xeWarn = Nothing
        End If
        liHeader.AddRange(labelsFormData("span", ttUcFolders & ": ", numTotFold.ToString, Nothing))
        If showHiddenFilesFolds Then
            liHeader.Add(New XElement("span", New XEntity("nbsp"), New XEntity("nbsp"), New XText(hiddenFolds & ": "), New XElement("b", numHidFold)))
        End If
        liHeader.Add(xeWarn)
        liHeader.Add(New XElement("br"))
        liHeader.AddRange(labelsFormData("span", ttUcFiles & ": ", numTotFile.ToString, Nothing))
        If showHiddenFilesFolds Then
            liHeader.Add(New XElement("span", New XEntity("nbsp"), New XEntity("nbsp"), New XText(hiddenFiles & ": "), New XElement("b", numHidFile)))
        End If

        liHeader.Add(New XElement("br"))
        liHeader.Add(New XElement("br"))

        liHeader.Add(New XElement("hr"))

        ' Dark theme sets light grey header text, light theme navy.
        Dim headerStyle As New XAttribute("style", If(darkTheme, "color:Gainsboro;", "color:Navy;"))
        Dim mainDivHeader = New XElement("div", liHeader, headerStyle)

        Dim style As New XAttribute("style", "font-family:consolas;")

        ' Dark theme uses the body's color attributes. Light theme passes Nothing, which adds
        ' nothing and leaves the browser's default colors.
        Dim bodyColors() As XAttribute
        If darkTheme Then
            bodyColors = {
New XAttribute("bgcolor", "#000000"),
New XAttribute("text", "#E0E0E0"),
New XAttribute("link", "#40A0E0"),
New XAttribute("vlink", "#A070A0"),
New XAttribute("alink", "#E08060")
                }
        Else
            bodyColors = Nothing
        End If


        ' The body order is header, structure and folder list, whatever the build order was. The
        ' monospace font makes the padding spaces line up.
        Dim bodyHtml = New XElement("body", mainDivHeader, detailFolders, liFolsList, style, bodyColors)

        Dim styleType As New XAttribute("type", "text/css")

        Dim aStyle As XElement
        ' With bold False, plain links turn bold on hover, and class "i" links (folder names) are
        ' bold and turn normal on hover.
        If bold Then
            aStyle = New XElement("style", "a{font-weight:bold;text-decoration:none;} a:hover{font-weight:normal;} .i{font-weight:normal;text-decoration:none;} .i:hover{font-weight:bold;}", styleType)
        Else
            aStyle = New XElement("style", "a{font-weight:normal;text-decoration:none;} a:hover{font-weight:bold;} .i{font-weight:bold;text-decoration:none;} .i:hover{font-weight:normal;}", styleType)
        End If

        Dim htmlTitle As New XElement("title", folderShortName & " - " & filesPatternDesc)
        Dim charsetAttrs As New XAttribute("charset", "UTF-8")
        Dim meta As New XElement("meta", charsetAttrs)

        Dim header As New XElement("head", meta, htmlTitle, aStyle)

        Dim htmlDoc As New XElement("html", header, bodyHtml)
        ' A document type with only a name writes "<!DOCTYPE html>".
        Dim docFull As New XDocument(New XDocumentType("html", Nothing, Nothing, Nothing), htmlDoc)

        ' Without the declaration, an XmlWriter over a StringBuilder would announce UTF-16.
        ' File.WriteAllText writes UTF-8, which matches the meta charset in the head.
        Dim setts As New XmlWriterSettings() With {
            .OmitXmlDeclaration = True,
            .Indent = True,
            .IndentChars = " "
            }

        ' The writer fills the same StringBuilder that the early stop returns, which is still
        ' empty up to this point.
        Using writer As XmlWriter = XmlWriter.Create(bstr, setts)
            docFull.WriteTo(writer)
        End Using

        Return bstr

    End Function

    ''' <summary>
    ''' Returns a padding span and a label span with the values in it. The padding is headFieldCols
    ''' minus the label's length; for example, "Folder: " is 8 characters, so 14 spaces. A label
    ''' longer than the width gets no padding, and a Nothing xe2 adds nothing.
    ''' </summary>
    Private Function labelsForm(tag As String, labelText As String, xe1 As XElement, Optional xe2 As XElement = Nothing) As XElement()
        Dim nbsps As New List(Of XEntity)
        For xx As Integer = 1 To (headFieldCols - Len(labelText))
            nbsps.Add(New XEntity("nbsp"))
        Next
        Return {
            New XElement(tag, nbsps),
            New XElement(tag, New XText(labelText), xe1, xe2)
        }
    End Function

    ''' <summary>
    ''' Pads before the label as labelsForm does, and after the value up to numFieldCols, so later
    ''' text on the line starts in the same column. For example, "Files: " with "128" gets 15 spaces
    ''' before and 4 after.
    ''' </summary>
    Private Function labelsFormData(tag As String, labelText As String, dataText As String, Optional xe2 As XElement = Nothing) As XElement()

        Dim nbsps As New List(Of XEntity)
        For xx As Integer = 1 To (headFieldCols - labelText.Length)
            nbsps.Add(New XEntity("nbsp"))
        Next
        Dim nbsps2 As New List(Of XEntity)
        For xx As Integer = 1 To (numFieldCols - dataText.Length)
            nbsps2.Add(New XEntity("nbsp"))
        Next

        Return {
New XElement(tag, nbsps),
New XElement(tag, New XText(labelText), New XElement("b", dataText), nbsps2, xe2)
            }
    End Function


    ''' <summary>
    ''' Walks the tree depth-first with an explicit stack, so deep trees need no recursion. Each
    ''' popped folder is kept unless it is a reparse point or a system folder, and in that case its
    ''' children are not explored. A folder whose children cannot be listed is kept without them.
    ''' Hidden folders are kept here, and folderImageToHtml filters them. The result is unsorted.
    ''' </summary>
    Private Function getAllSubFoldersSync(initialPath As String) As List(Of String)

        Dim resultFolders As New List(Of String)
        Dim fInfo As IO.FileInfo
        Dim folderNames As New Stack(Of String)

        ' A drive root is compared without regard to case and added directly, without the
        ' attribute filter, since roots can carry the System or Hidden flag. Its first-level
        ' children come from getNormalFolders. A non-root start folder goes through the filter, so
        ' a filtered start yields an empty list.
        If IO.Path.GetPathRoot(initialPath).ToUpper() = initialPath.ToUpper() Then
            ' Is a root directory
            resultFolders.Add(initialPath)
            Dim firstFolderNames As List(Of String) = getNormalFolders(initialPath)
            For Each folderName As String In firstFolderNames
                folderNames.Push(folderName)
            Next
        Else
            folderNames.Push(initialPath)
        End If

        While folderNames.Count > 0
            Dim currentFolderName As String = folderNames.Pop
            Try
                fInfo = New IO.FileInfo(currentFolderName)
                If Not fInfo.Attributes.HasFlag(IO.FileAttributes.ReparsePoint) AndAlso Not fInfo.Attributes.HasFlag(IO.FileAttributes.System) Then
                    resultFolders.Add(currentFolderName)
                    Try
                        Dim dirName As String
                        For Each dirName In IO.Directory.GetDirectories(currentFolderName)
                            folderNames.Push(dirName)
                        Next
                    Catch
                    End Try

                End If
            Catch
            End Try
        End While

        Return resultFolders

    End Function

    ''' <summary>
    ''' Lists one level of subfolders, excluding reparse points and system folders. The list is
    ''' created before the Try, so a failure partway returns the folders collected so far, or an
    ''' empty list.
    ''' </summary>
    Private Function getNormalFolders(parentPath As String) As List(Of String)
        getNormalFolders = New List(Of String)
        Try
            Dim fInfo As IO.FileInfo
            For Each dirName In IO.Directory.GetDirectories(parentPath)
                fInfo = New IO.FileInfo(dirName)
                If Not fInfo.Attributes.HasFlag(IO.FileAttributes.ReparsePoint) AndAlso Not fInfo.Attributes.HasFlag(IO.FileAttributes.System) Then
                    getNormalFolders.Add(dirName)
                End If
            Next
        Catch
        End Try
    End Function


    ''' <summary>
    ''' Formats a byte count with a unit. sz is the integer part of log base 1024 plus 0.00341.
    ''' Tracing it, 1000 bytes gives sz 0 and "1000 B ", while 1001 bytes gives sz 1 and "0.98 KB".
    ''' Units other than bytes use two decimals below 10 and one from 10 up: 1536 gives "1.50 KB"
    ''' and 15360 gives "15.0 KB". Negative values recurse, zero returns "0 B " and anything past YB
    ''' returns "-".
    ''' </summary>
    Private Function showBytesAdj(bytes As Double) As String

        ' The current culture's decimal separator, taken from 0.5 converted to text. It is turned
        ' back into "." at the end, so sizes read the same in every language.
        Dim decimalSeparator As String = Mid(0.5, 2, 1)
        Dim nSize As Double = 0.00341
        Dim strOut As String = "-"
        Select Case Sign(bytes)
            Case -1
                showBytesAdj = "-" + showBytesAdj(-bytes)
                Exit Function
            Case 0 : showBytesAdj = "0 B "
                Exit Function
            Case 1
                ' "B " carries a trailing space so that every unit is two characters wide, which
                ' keeps the sizes aligned.
                Dim arrSizes() As String = {"B ", "KB", "MB", "GB", "TB", "PB", "EB", "ZB", "YB"}
                Dim sz As Integer = Int(nSize + Log(bytes, 1024))
                Dim outNumber As Double = bytes / Math.Pow(1024, sz)
                Dim strFormat As String = If(sz > 0, If(outNumber < 10, "0.00", "0.0"), "0")
                If sz <= UBound(arrSizes) Then strOut = outNumber.ToString(strFormat) + " " + arrSizes(sz)
        End Select

        strOut = Replace(strOut, decimalSeparator, ".")
        showBytesAdj = strOut

    End Function


    ''' <summary>
    ''' Also runs on mouse enter and leave, so the text is normalized even without a focus change.
    ''' An empty box, or one holding only ".", gets defaultPattern. Other text goes through Form2's
    ''' validation, and the caret moves back by the number of characters removed. For example, with
    ''' the caret at 15 and a length going from 20 to 17, the caret lands at 12; it never goes below
    ''' 0.
    ''' </summary>
    Private Sub TextFilesPattern_Leave(sender As Object, e As EventArgs) Handles TextFilesPattern.Leave, TextFilesPattern.MouseLeave, TextFilesPattern.MouseEnter
        With TextFilesPattern

            If .Text = "" OrElse .Text = "." Then
                .Text = defaultPattern
                .SelectionStart = defaultPattern.Length
            Else
                Dim curPosPrev = .SelectionStart, initialLen = .Text.Length

                .Text = Form2.validateFilesTypes(.Text, False, False)

                Dim finalLen = .Text.Length
                Dim newCursorPos = curPosPrev - (initialLen - finalLen)

                If newCursorPos < 0 Then newCursorPos = 0

                .SelectionStart = newCursorPos
                .SelectionLength = 0

            End If

        End With

    End Sub


    ''' <summary>
    ''' Replaces characters that are not allowed in a file name, plus spaces, with newStr. "*" and
    ''' "?" are replaced only when full is True, since they are wildcards in patterns. Repeated "."
    ''' and "*" are then collapsed, so "a..b**" becomes "a.b*".
    ''' </summary>
    Friend Function ReplaceInvalidChars(s As String, Optional full As Boolean = False, Optional newStr As String = "") As String
        s = Replace(s, " ", newStr)
        s = Replace(s, "\", newStr)
        s = Replace(s, "/", newStr)
        s = Replace(s, ":", newStr)
        If full Then
            s = Replace(s, "*", newStr)
            s = Replace(s, "?", newStr)
        End If
        s = Replace(s, """", newStr)
        s = Replace(s, "<", newStr)
        s = Replace(s, ">", newStr)
        s = Replace(s, "|", newStr)
        s = removeRepeatedStrs(s, ".")
        s = removeRepeatedStrs(s, "*")
        Return s
    End Function

    ''' <summary>
    ''' One Replace pass does not handle overlapping matches; for example, "...." becomes ".." and
    ''' only a second pass gives ".". The loop therefore repeats until the length stops changing.
    ''' Nothing returns "".
    ''' </summary>
    Friend Function removeRepeatedStrs(str As String, repStr As String) As String
        If str Is Nothing Then Return ""
        Dim prevLen As Integer
        Do
            prevLen = str.Length
            str = str.Replace(repStr + repStr, repStr)
        Loop Until (str.Length = prevLen)
        Return str
    End Function

    ''' <summary>
    ''' One handler serves all five ☼ buttons, and sender selects the category. The category's
    ''' active list is loaded into Form2, in upper case when Form2's option asks for it. A ";" is
    ''' then added with the caret after it, ready for the next pattern. curSetType records the
    ''' category, which reloadAppLocalization also reads to relabel Form2.
    ''' </summary>
    Private Sub ButtonSetTypes_Click(sender As Object, e As EventArgs) Handles ButtonSetImageTypes.Click, ButtonSetMusicTypes.Click, ButtonSetVideoTypes.Click, ButtonSetDocsTypes.Click, ButtonSetProgsTypes.Click
        With Form2
            .Text = RadioFilesTypes.Text.Replace("&", "")
            If sender Is ButtonSetImageTypes Then
                .TextFilesTypes.Text = activeImageFilesTypes
                .LabelType.Text = CheckImages.Text
                .curSetType = Form2.setType.Img
            ElseIf sender Is ButtonSetMusicTypes Then
                .TextFilesTypes.Text = activeMusicFilesTypes
                .LabelType.Text = CheckMusics.Text
                .curSetType = Form2.setType.Mus
            ElseIf sender Is ButtonSetVideoTypes Then
                .TextFilesTypes.Text = activeVideoFilesTypes
                .LabelType.Text = CheckVideos.Text
                .curSetType = Form2.setType.Vid
            ElseIf sender Is ButtonSetDocsTypes Then
                .TextFilesTypes.Text = activeDocsFilesTypes
                .LabelType.Text = CheckDocs.Text
                .curSetType = Form2.setType.Doc
            ElseIf sender Is ButtonSetProgsTypes Then
                .TextFilesTypes.Text = activeProgsFilesTypes
                .LabelType.Text = CheckProgs.Text
                .curSetType = Form2.setType.Prog
            End If
            If .CheckUpperTypes.Checked Then .TextFilesTypes.Text = .TextFilesTypes.Text.ToUpper()

            With .TextFilesTypes
                .Text += ";"
                .SelectionStart = Len(.Text)
                .SelectionLength = 0
            End With
            ' Form2 is shown modeless and brought to the front, so Form1 stays usable.
            .Show()
            .Activate()
            .TextFilesTypes.Focus()
        End With
    End Sub


    ''' <summary>
    ''' Creates the documents subfolder if it is missing, then opens it in Explorer. The last report
    ''' is highlighted with /select unless its path contains a comma, since Explorer's switches are
    ''' separated by commas. Failures are ignored.
    ''' </summary>
    Private Sub ButtonOpenDocs_Click(sender As Object, e As EventArgs) Handles ButtonOpenDocs.Click
        Try
            If Not Directory.Exists(userDocsFolderPath) Then
                Directory.CreateDirectory(userDocsFolderPath)
            End If
            If lastReportInDocs = "" OrElse InStr(lastReportInDocs, ",") > 0 Then
                Process.Start("explorer", userDocsFolderPath)
            Else
                Process.Start("explorer", "/select," & lastReportInDocs)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fires when the list closes and when the combo loses focus. The combo text must be a key of
    ''' IdiomsCulturesNames.
    ''' </summary>
    Private Sub ComboIdiomsList_DropDownClosed(sender As Object, e As EventArgs) Handles ComboIdiomsList.DropDownClosed, ComboIdiomsList.LostFocus
        changeAppIdiom(ComboIdiomsList.Text)
    End Sub

    Private Sub ComboIdiomsList_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboIdiomsList.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps Enter from reaching the combo itself; the list is closed and
            ' the selection applied directly.
            e.SuppressKeyPress = True
            ComboIdiomsList.DroppedDown = False
            changeAppIdiom(ComboIdiomsList.Text)
        End If
    End Sub

    ''' <summary>
    ''' Marks the language as chosen by the user, so writeSettings saves it and the next start uses
    ''' it instead of the installed UI culture. refresh is True here.
    ''' </summary>
    Private Sub changeAppIdiom(idiom As String)
        Dim newCultureName = IdiomsCulturesNames(idiom)
        appCultureFromUser = True
        localizeApplication(newCultureName, True)
    End Sub


    ''' <summary>
    ''' Shifts each ASCII byte up by (i \ 2) + 1, where i is its index: bytes 0 and 1 get +1, bytes
    ''' 2 and 3 get +2, and so on. The result is read back as ASCII.
    ''' </summary>
    Private Function abc(s As String) As String

        Dim arrB() As Byte = Encoding.ASCII.GetBytes(s)

        Dim arrB2(UBound(arrB)) As Byte

        For i As Integer = 0 To UBound(arrB)
            arrB2(i) = arrB(i) + (i \ 2 + 1)
        Next

        Return Encoding.ASCII.GetString(arrB2)

    End Function


    ''' <summary>
    ''' Both link labels share this handler and open the LinkData stored by updateLinksLocalization
    ''' through the shell. A failure to start is ignored.
    ''' </summary>
    Private Sub LinkLabel_Click(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelHome.LinkClicked, LinkLabelDonate.LinkClicked

        Dim uTrue As String = e.Link.LinkData

        Try
            Process.Start(uTrue)
        Catch
        End Try

    End Sub

End Class
