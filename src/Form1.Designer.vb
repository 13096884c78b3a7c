<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonFolder = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonSettings = New System.Windows.Forms.Button()
        Me.ComboIdiomsList = New System.Windows.Forms.ComboBox()
        Me.LinkLabelDonate = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelHome = New System.Windows.Forms.LinkLabel()
        Me.GroupFilesOpts = New System.Windows.Forms.GroupBox()
        Me.ButtonSetImageTypes = New System.Windows.Forms.Button()
        Me.ButtonSetMusicTypes = New System.Windows.Forms.Button()
        Me.ButtonSetVideoTypes = New System.Windows.Forms.Button()
        Me.ButtonSetDocsTypes = New System.Windows.Forms.Button()
        Me.ButtonSetProgsTypes = New System.Windows.Forms.Button()
        Me.CheckProgs = New System.Windows.Forms.CheckBox()
        Me.CheckDocs = New System.Windows.Forms.CheckBox()
        Me.CheckVideos = New System.Windows.Forms.CheckBox()
        Me.CheckMusics = New System.Windows.Forms.CheckBox()
        Me.CheckImages = New System.Windows.Forms.CheckBox()
        Me.TextFilesPattern = New System.Windows.Forms.TextBox()
        Me.RadioFilePattern = New System.Windows.Forms.RadioButton()
        Me.RadioFilesTypes = New System.Windows.Forms.RadioButton()
        Me.RadioAllFiles = New System.Windows.Forms.RadioButton()
        Me.GroupWriteOpts = New System.Windows.Forms.GroupBox()
        Me.CheckFoldsDetails = New System.Windows.Forms.CheckBox()
        Me.CheckOverwrite = New System.Windows.Forms.CheckBox()
        Me.CheckShowHiddenFiles = New System.Windows.Forms.CheckBox()
        Me.ButtonOpenDocs = New System.Windows.Forms.Button()
        Me.RadioDocsFolder = New System.Windows.Forms.RadioButton()
        Me.CheckFilesDetails = New System.Windows.Forms.CheckBox()
        Me.RadioOrigFolder = New System.Windows.Forms.RadioButton()
        Me.CheckDarkTheme = New System.Windows.Forms.CheckBox()
        Me.CheckIncludeFolders = New System.Windows.Forms.CheckBox()
        Me.CheckOnlyFoldsWithFiles = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckOpenOnViewer = New System.Windows.Forms.CheckBox()
        Me.CheckUseIE = New System.Windows.Forms.CheckBox()
        Me.GroupFilesOpts.SuspendLayout()
        Me.GroupWriteOpts.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(4, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ttdUcDrag__DropFoldeHere + "  " + ttdLcOr
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonFolder
        '
        Me.ButtonFolder.Location = New System.Drawing.Point(311, 6)
        Me.ButtonFolder.Name = "ButtonFolder"
        Me.ButtonFolder.Size = New System.Drawing.Size(100, 35)
        Me.ButtonFolder.TabIndex = 1
        Me.ButtonFolder.Text = ttdUc_Open
        Me.ButtonFolder.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Location = New System.Drawing.Point(12, 46)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(438, 97)
        Me.Panel1.TabIndex = 3
        '
        'ButtonSettings
        '
        Me.ButtonSettings.Location = New System.Drawing.Point(415, 6)
        Me.ButtonSettings.Margin = New System.Windows.Forms.Padding(1)
        Me.ButtonSettings.Name = "ButtonSettings"
        Me.ButtonSettings.Size = New System.Drawing.Size(35, 35)
        Me.ButtonSettings.TabIndex = 2
        Me.ButtonSettings.Text = "↑"
        Me.ButtonSettings.UseVisualStyleBackColor = True
        '
        'ComboIdiomsList
        '
        Me.ComboIdiomsList.DropDownHeight = 145
        Me.ComboIdiomsList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIdiomsList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboIdiomsList.FormattingEnabled = True
        Me.ComboIdiomsList.IntegralHeight = False
        Me.ComboIdiomsList.Location = New System.Drawing.Point(18, 523)
        Me.ComboIdiomsList.Name = "ComboIdiomsList"
        Me.ComboIdiomsList.Size = New System.Drawing.Size(128, 28)
        Me.ComboIdiomsList.TabIndex = 10
        '
        'LinkLabelDonate
        '
        Me.LinkLabelDonate.AutoSize = True
        Me.LinkLabelDonate.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabelDonate.Location = New System.Drawing.Point(344, 526)
        Me.LinkLabelDonate.Name = "LinkLabelDonate"
        Me.LinkLabelDonate.Size = New System.Drawing.Size(76, 20)
        Me.LinkLabelDonate.TabIndex = 12
        Me.LinkLabelDonate.TabStop = True
        Me.LinkLabelDonate.Text = ttdUcDonate + "  ♥"
        '
        'LinkLabelHome
        '
        Me.LinkLabelHome.AutoSize = True
        Me.LinkLabelHome.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabelHome.Location = New System.Drawing.Point(184, 526)
        Me.LinkLabelHome.Name = "LinkLabelHome"
        Me.LinkLabelHome.Size = New System.Drawing.Size(131, 20)
        Me.LinkLabelHome.TabIndex = 11
        Me.LinkLabelHome.TabStop = True
        Me.LinkLabelHome.Text = "Easy Apps && Tools"
        '
        'GroupFilesOpts
        '
        Me.GroupFilesOpts.Controls.Add(Me.ButtonSetImageTypes)
        Me.GroupFilesOpts.Controls.Add(Me.ButtonSetMusicTypes)
        Me.GroupFilesOpts.Controls.Add(Me.ButtonSetVideoTypes)
        Me.GroupFilesOpts.Controls.Add(Me.ButtonSetDocsTypes)
        Me.GroupFilesOpts.Controls.Add(Me.ButtonSetProgsTypes)
        Me.GroupFilesOpts.Controls.Add(Me.CheckProgs)
        Me.GroupFilesOpts.Controls.Add(Me.CheckDocs)
        Me.GroupFilesOpts.Controls.Add(Me.CheckVideos)
        Me.GroupFilesOpts.Controls.Add(Me.CheckMusics)
        Me.GroupFilesOpts.Controls.Add(Me.CheckImages)
        Me.GroupFilesOpts.Controls.Add(Me.TextFilesPattern)
        Me.GroupFilesOpts.Controls.Add(Me.RadioFilePattern)
        Me.GroupFilesOpts.Controls.Add(Me.RadioFilesTypes)
        Me.GroupFilesOpts.Controls.Add(Me.RadioAllFiles)
        Me.GroupFilesOpts.Location = New System.Drawing.Point(12, 148)
        Me.GroupFilesOpts.Name = "GroupFilesOpts"
        Me.GroupFilesOpts.Size = New System.Drawing.Size(438, 159)
        Me.GroupFilesOpts.TabIndex = 4
        Me.GroupFilesOpts.TabStop = False
        Me.GroupFilesOpts.Text = ttdUcFilesTypesOptions
        '
        'ButtonSetImageTypes
        '
        Me.ButtonSetImageTypes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonSetImageTypes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButtonSetImageTypes.Location = New System.Drawing.Point(401, 17)
        Me.ButtonSetImageTypes.Name = "ButtonSetImageTypes"
        Me.ButtonSetImageTypes.Size = New System.Drawing.Size(28, 28)
        Me.ButtonSetImageTypes.TabIndex = 9
        Me.ButtonSetImageTypes.Text = "☼"
        Me.ButtonSetImageTypes.UseVisualStyleBackColor = False
        '
        'ButtonSetMusicTypes
        '
        Me.ButtonSetMusicTypes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonSetMusicTypes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButtonSetMusicTypes.Location = New System.Drawing.Point(401, 43)
        Me.ButtonSetMusicTypes.Name = "ButtonSetMusicTypes"
        Me.ButtonSetMusicTypes.Size = New System.Drawing.Size(28, 28)
        Me.ButtonSetMusicTypes.TabIndex = 10
        Me.ButtonSetMusicTypes.Text = "☼"
        Me.ButtonSetMusicTypes.UseVisualStyleBackColor = False
        '
        'ButtonSetVideoTypes
        '
        Me.ButtonSetVideoTypes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonSetVideoTypes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButtonSetVideoTypes.Location = New System.Drawing.Point(401, 69)
        Me.ButtonSetVideoTypes.Name = "ButtonSetVideoTypes"
        Me.ButtonSetVideoTypes.Size = New System.Drawing.Size(28, 28)
        Me.ButtonSetVideoTypes.TabIndex = 11
        Me.ButtonSetVideoTypes.Text = "☼"
        Me.ButtonSetVideoTypes.UseVisualStyleBackColor = False
        '
        'ButtonSetDocsTypes
        '
        Me.ButtonSetDocsTypes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonSetDocsTypes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButtonSetDocsTypes.Location = New System.Drawing.Point(401, 95)
        Me.ButtonSetDocsTypes.Name = "ButtonSetDocsTypes"
        Me.ButtonSetDocsTypes.Size = New System.Drawing.Size(28, 28)
        Me.ButtonSetDocsTypes.TabIndex = 12
        Me.ButtonSetDocsTypes.Text = "☼"
        Me.ButtonSetDocsTypes.UseVisualStyleBackColor = False
        '
        'ButtonSetProgsTypes
        '
        Me.ButtonSetProgsTypes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonSetProgsTypes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButtonSetProgsTypes.Location = New System.Drawing.Point(401, 121)
        Me.ButtonSetProgsTypes.Name = "ButtonSetProgsTypes"
        Me.ButtonSetProgsTypes.Size = New System.Drawing.Size(28, 28)
        Me.ButtonSetProgsTypes.TabIndex = 13
        Me.ButtonSetProgsTypes.Text = "☼"
        Me.ButtonSetProgsTypes.UseVisualStyleBackColor = False
        '
        'CheckProgs
        '
        Me.CheckProgs.AutoSize = True
        Me.CheckProgs.Location = New System.Drawing.Point(252, 125)
        Me.CheckProgs.Name = "CheckProgs"
        Me.CheckProgs.Size = New System.Drawing.Size(94, 24)
        Me.CheckProgs.TabIndex = 8
        Me.CheckProgs.Text = ttdUcPro_grams
        Me.CheckProgs.UseVisualStyleBackColor = True
        '
        'CheckDocs
        '
        Me.CheckDocs.AutoSize = True
        Me.CheckDocs.Location = New System.Drawing.Point(252, 99)
        Me.CheckDocs.Name = "CheckDocs"
        Me.CheckDocs.Size = New System.Drawing.Size(106, 24)
        Me.CheckDocs.TabIndex = 7
        Me.CheckDocs.Text = ttdUcDoc_uments
        Me.CheckDocs.UseVisualStyleBackColor = True
        '
        'CheckVideos
        '
        Me.CheckVideos.AutoSize = True
        Me.CheckVideos.Location = New System.Drawing.Point(252, 73)
        Me.CheckVideos.Name = "CheckVideos"
        Me.CheckVideos.Size = New System.Drawing.Size(76, 24)
        Me.CheckVideos.TabIndex = 6
        Me.CheckVideos.Text = ttdUc_Videos
        Me.CheckVideos.UseVisualStyleBackColor = True
        '
        'CheckMusics
        '
        Me.CheckMusics.AutoSize = True
        Me.CheckMusics.Location = New System.Drawing.Point(252, 47)
        Me.CheckMusics.Name = "CheckMusics"
        Me.CheckMusics.Size = New System.Drawing.Size(75, 24)
        Me.CheckMusics.TabIndex = 5
        Me.CheckMusics.Text = ttdUc_Musics
        Me.CheckMusics.UseVisualStyleBackColor = True
        '
        'CheckImages
        '
        Me.CheckImages.AutoSize = True
        Me.CheckImages.Location = New System.Drawing.Point(252, 21)
        Me.CheckImages.Name = "CheckImages"
        Me.CheckImages.Size = New System.Drawing.Size(79, 24)
        Me.CheckImages.TabIndex = 4
        Me.CheckImages.Text = ttdUc_Images
        Me.CheckImages.UseVisualStyleBackColor = True
        '
        'TextFilesPattern
        '
        Me.TextFilesPattern.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextFilesPattern.Font = New System.Drawing.Font("Consolas", 10.0!)
        Me.TextFilesPattern.Location = New System.Drawing.Point(18, 126)
        Me.TextFilesPattern.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TextFilesPattern.Name = "TextFilesPattern"
        Me.TextFilesPattern.Size = New System.Drawing.Size(210, 20)
        Me.TextFilesPattern.TabIndex = 3
        Me.TextFilesPattern.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadioFilePattern
        '
        Me.RadioFilePattern.AutoSize = True
        Me.RadioFilePattern.Location = New System.Drawing.Point(32, 98)
        Me.RadioFilePattern.Name = "RadioFilePattern"
        Me.RadioFilePattern.Size = New System.Drawing.Size(109, 24)
        Me.RadioFilePattern.TabIndex = 2
        Me.RadioFilePattern.TabStop = True
        Me.RadioFilePattern.Text = ttdUcFile_Patterns
        Me.RadioFilePattern.UseVisualStyleBackColor = True
        '
        'RadioFilesTypes
        '
        Me.RadioFilesTypes.AutoSize = True
        Me.RadioFilesTypes.Location = New System.Drawing.Point(32, 65)
        Me.RadioFilesTypes.Name = "RadioFilesTypes"
        Me.RadioFilesTypes.Size = New System.Drawing.Size(94, 24)
        Me.RadioFilesTypes.TabIndex = 1
        Me.RadioFilesTypes.TabStop = True
        Me.RadioFilesTypes.Text = ttdUcFile_Types
        Me.RadioFilesTypes.UseVisualStyleBackColor = True
        '
        'RadioAllFiles
        '
        Me.RadioAllFiles.AutoSize = True
        Me.RadioAllFiles.Location = New System.Drawing.Point(32, 32)
        Me.RadioAllFiles.Name = "RadioAllFiles"
        Me.RadioAllFiles.Size = New System.Drawing.Size(81, 24)
        Me.RadioAllFiles.TabIndex = 0
        Me.RadioAllFiles.TabStop = True
        Me.RadioAllFiles.Text = ttdUc_AllFiles
        Me.RadioAllFiles.UseVisualStyleBackColor = True
        '
        'GroupWriteOpts
        '
        Me.GroupWriteOpts.Controls.Add(Me.CheckFoldsDetails)
        Me.GroupWriteOpts.Controls.Add(Me.CheckOverwrite)
        Me.GroupWriteOpts.Controls.Add(Me.CheckShowHiddenFiles)
        Me.GroupWriteOpts.Controls.Add(Me.ButtonOpenDocs)
        Me.GroupWriteOpts.Controls.Add(Me.RadioDocsFolder)
        Me.GroupWriteOpts.Controls.Add(Me.CheckFilesDetails)
        Me.GroupWriteOpts.Controls.Add(Me.RadioOrigFolder)
        Me.GroupWriteOpts.Controls.Add(Me.CheckDarkTheme)
        Me.GroupWriteOpts.Controls.Add(Me.CheckIncludeFolders)
        Me.GroupWriteOpts.Controls.Add(Me.CheckOnlyFoldsWithFiles)
        Me.GroupWriteOpts.Location = New System.Drawing.Point(12, 309)
        Me.GroupWriteOpts.Name = "GroupWriteOpts"
        Me.GroupWriteOpts.Size = New System.Drawing.Size(438, 175)
        Me.GroupWriteOpts.TabIndex = 5
        Me.GroupWriteOpts.TabStop = False
        Me.GroupWriteOpts.Text = ttdUcSnapshotsWriteOptions
        '
        'CheckFoldsDetails
        '
        Me.CheckFoldsDetails.AutoSize = True
        Me.CheckFoldsDetails.Location = New System.Drawing.Point(10, 85)
        Me.CheckFoldsDetails.Name = "CheckFoldsDetails"
        Me.CheckFoldsDetails.Size = New System.Drawing.Size(129, 24)
        Me.CheckFoldsDetails.TabIndex = 4
        Me.CheckFoldsDetails.Text = ttdUcFolders_Details
        Me.CheckFoldsDetails.UseVisualStyleBackColor = True
        '
        'CheckOverwrite
        '
        Me.CheckOverwrite.AutoSize = True
        Me.CheckOverwrite.Location = New System.Drawing.Point(10, 56)
        Me.CheckOverwrite.Name = "CheckOverwrite"
        Me.CheckOverwrite.Size = New System.Drawing.Size(166, 24)
        Me.CheckOverwrite.TabIndex = 2
        Me.CheckOverwrite.Text = ttdUcOver_writeSnapshots
        Me.CheckOverwrite.UseVisualStyleBackColor = True
        '
        'CheckShowHiddenFiles
        '
        Me.CheckShowHiddenFiles.AutoSize = True
        Me.CheckShowHiddenFiles.Location = New System.Drawing.Point(218, 114)
        Me.CheckShowHiddenFiles.Name = "CheckShowHiddenFiles"
        Me.CheckShowHiddenFiles.Size = New System.Drawing.Size(175, 24)
        Me.CheckShowHiddenFiles.TabIndex = 7
        Me.CheckShowHiddenFiles.Text = ttdUc_HiddenFilesFolders
        Me.CheckShowHiddenFiles.UseVisualStyleBackColor = True
        '
        'ButtonOpenDocs
        '
        Me.ButtonOpenDocs.Location = New System.Drawing.Point(8, 21)
        Me.ButtonOpenDocs.Name = "ButtonOpenDocs"
        Me.ButtonOpenDocs.Size = New System.Drawing.Size(28, 28)
        Me.ButtonOpenDocs.TabIndex = 1
        Me.ButtonOpenDocs.Text = "→"
        Me.ButtonOpenDocs.UseVisualStyleBackColor = True
        '
        'RadioDocsFolder
        '
        Me.RadioDocsFolder.AutoSize = True
        Me.RadioDocsFolder.Location = New System.Drawing.Point(45, 24)
        Me.RadioDocsFolder.Name = "RadioDocsFolder"
        Me.RadioDocsFolder.Size = New System.Drawing.Size(121, 24)
        Me.RadioDocsFolder.TabIndex = 0
        Me.RadioDocsFolder.TabStop = True
        Me.RadioDocsFolder.Text = ttdUcInDo_cuments
        Me.RadioDocsFolder.UseVisualStyleBackColor = True
        '
        'CheckFilesDetails
        '
        Me.CheckFilesDetails.AutoSize = True
        Me.CheckFilesDetails.Location = New System.Drawing.Point(218, 85)
        Me.CheckFilesDetails.Name = "CheckFilesDetails"
        Me.CheckFilesDetails.Size = New System.Drawing.Size(110, 24)
        Me.CheckFilesDetails.TabIndex = 5
        Me.CheckFilesDetails.Text = ttdUcFiles_Details
        Me.CheckFilesDetails.UseVisualStyleBackColor = True
        '
        'RadioOrigFolder
        '
        Me.RadioOrigFolder.AutoSize = True
        Me.RadioOrigFolder.Location = New System.Drawing.Point(218, 24)
        Me.RadioOrigFolder.Name = "RadioOrigFolder"
        Me.RadioOrigFolder.Size = New System.Drawing.Size(145, 24)
        Me.RadioOrigFolder.TabIndex = 0
        Me.RadioOrigFolder.TabStop = True
        Me.RadioOrigFolder.Text = ttdUcInOrigiFolder
        Me.RadioOrigFolder.UseVisualStyleBackColor = True
        '
        'CheckDarkTheme
        '
        Me.CheckDarkTheme.AutoSize = True
        Me.CheckDarkTheme.Location = New System.Drawing.Point(218, 56)
        Me.CheckDarkTheme.Name = "CheckDarkTheme"
        Me.CheckDarkTheme.Size = New System.Drawing.Size(111, 24)
        Me.CheckDarkTheme.TabIndex = 3
        Me.CheckDarkTheme.Text = ttdUcDar_kTheme
        Me.CheckDarkTheme.UseVisualStyleBackColor = True
        '
        'CheckIncludeFolders
        '
        Me.CheckIncludeFolders.AutoSize = True
        Me.CheckIncludeFolders.Location = New System.Drawing.Point(10, 114)
        Me.CheckIncludeFolders.Name = "CheckIncludeFolders"
        Me.CheckIncludeFolders.Size = New System.Drawing.Size(154, 24)
        Me.CheckIncludeFolders.TabIndex = 6
        Me.CheckIncludeFolders.Text = ttdUcInclude_Subfolders
        Me.CheckIncludeFolders.UseVisualStyleBackColor = True
        '
        'CheckOnlyFoldsWithFiles
        '
        Me.CheckOnlyFoldsWithFiles.AutoSize = True
        Me.CheckOnlyFoldsWithFiles.Location = New System.Drawing.Point(10, 143)
        Me.CheckOnlyFoldsWithFiles.Name = "CheckOnlyFoldsWithFiles"
        Me.CheckOnlyFoldsWithFiles.Size = New System.Drawing.Size(297, 24)
        Me.CheckOnlyFoldsWithFiles.TabIndex = 8
        Me.CheckOnlyFoldsWithFiles.Text = ttdUc_ExcludeSubfoWithoInterFiles
        Me.CheckOnlyFoldsWithFiles.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 2000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 20
        '
        'CheckOpenOnViewer
        '
        Me.CheckOpenOnViewer.AutoSize = True
        Me.CheckOpenOnViewer.Location = New System.Drawing.Point(22, 491)
        Me.CheckOpenOnViewer.Name = "CheckOpenOnViewer"
        Me.CheckOpenOnViewer.Size = New System.Drawing.Size(233, 24)
        Me.CheckOpenOnViewer.TabIndex = 6
        Me.CheckOpenOnViewer.Text = ttdUcOpenSnapsWhen_Finished
        Me.CheckOpenOnViewer.UseVisualStyleBackColor = True
        '
        'CheckUseIE
        '
        Me.CheckUseIE.AutoSize = True
        Me.CheckUseIE.Location = New System.Drawing.Point(348, 491)
        Me.CheckUseIE.Name = "CheckUseIE"
        Me.CheckUseIE.Size = New System.Drawing.Size(59, 24)
        Me.CheckUseIE.TabIndex = 7
        Me.CheckUseIE.Text = ttdUcI_nIe
        Me.CheckUseIE.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(462, 563)
        Me.Controls.Add(Me.CheckUseIE)
        Me.Controls.Add(Me.CheckOpenOnViewer)
        Me.Controls.Add(Me.ButtonFolder)
        Me.Controls.Add(Me.GroupWriteOpts)
        Me.Controls.Add(Me.ButtonSettings)
        Me.Controls.Add(Me.GroupFilesOpts)
        Me.Controls.Add(Me.ComboIdiomsList)
        Me.Controls.Add(Me.LinkLabelDonate)
        Me.Controls.Add(Me.LinkLabelHome)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Easy Folder Snapshot"
        Me.GroupFilesOpts.ResumeLayout(False)
        Me.GroupFilesOpts.PerformLayout()
        Me.GroupWriteOpts.ResumeLayout(False)
        Me.GroupWriteOpts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents ButtonFolder As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents CheckOnlyFoldsWithFiles As CheckBox
    Friend WithEvents ButtonSettings As Button
    Friend WithEvents ComboIdiomsList As ComboBox
    Friend WithEvents LinkLabelDonate As LinkLabel
    Friend WithEvents LinkLabelHome As LinkLabel
    Friend WithEvents GroupFilesOpts As GroupBox
    Friend WithEvents CheckProgs As CheckBox
    Friend WithEvents CheckDocs As CheckBox
    Friend WithEvents CheckVideos As CheckBox
    Friend WithEvents CheckMusics As CheckBox
    Friend WithEvents CheckImages As CheckBox
    Friend WithEvents TextFilesPattern As TextBox
    Friend WithEvents RadioFilePattern As RadioButton
    Friend WithEvents RadioFilesTypes As RadioButton
    Friend WithEvents RadioAllFiles As RadioButton
    Friend WithEvents GroupWriteOpts As GroupBox
    Friend WithEvents RadioDocsFolder As RadioButton
    Friend WithEvents RadioOrigFolder As RadioButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CheckShowHiddenFiles As CheckBox
    Friend WithEvents CheckIncludeFolders As CheckBox
    Friend WithEvents CheckOpenOnViewer As CheckBox
    Friend WithEvents ButtonSetVideoTypes As Button
    Friend WithEvents ButtonSetMusicTypes As Button
    Friend WithEvents ButtonSetImageTypes As Button
    Friend WithEvents ButtonSetProgsTypes As Button
    Friend WithEvents ButtonSetDocsTypes As Button
    Friend WithEvents CheckUseIE As CheckBox
    Friend WithEvents ButtonOpenDocs As Button
    Friend WithEvents CheckOverwrite As CheckBox
    Friend WithEvents CheckDarkTheme As CheckBox
    Friend WithEvents CheckFoldsDetails As CheckBox
    Friend WithEvents CheckFilesDetails As CheckBox
End Class
