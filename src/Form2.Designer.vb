<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.LabelType = New System.Windows.Forms.Label()
        Me.TextFilesTypes = New System.Windows.Forms.TextBox()
        Me.ButtonResetTypes = New System.Windows.Forms.Button()
        Me.ButtonCancelTypes = New System.Windows.Forms.Button()
        Me.ButtonOkTypes = New System.Windows.Forms.Button()
        Me.ButtonSortTypes = New System.Windows.Forms.Button()
        Me.CheckUpperTypes = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'LabelType
        '
        Me.LabelType.AutoSize = True
        Me.LabelType.Location = New System.Drawing.Point(12, 10)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(0, 20)
        Me.LabelType.TabIndex = 0
        '
        'TextFilesTypes
        '
        Me.TextFilesTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextFilesTypes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextFilesTypes.Font = New System.Drawing.Font("Consolas", 10.0!)
        Me.TextFilesTypes.Location = New System.Drawing.Point(16, 36)
        Me.TextFilesTypes.Multiline = True
        Me.TextFilesTypes.Name = "TextFilesTypes"
        Me.TextFilesTypes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextFilesTypes.Size = New System.Drawing.Size(622, 182)
        Me.TextFilesTypes.TabIndex = 1
        '
        'ButtonResetTypes
        '
        Me.ButtonResetTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonResetTypes.Location = New System.Drawing.Point(16, 228)
        Me.ButtonResetTypes.Name = "ButtonResetTypes"
        Me.ButtonResetTypes.Size = New System.Drawing.Size(110, 35)
        Me.ButtonResetTypes.TabIndex = 4
        Me.ButtonResetTypes.Text = ttdUc_Reset
        Me.ButtonResetTypes.UseVisualStyleBackColor = True
        '
        'ButtonCancelTypes
        '
        Me.ButtonCancelTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelTypes.Location = New System.Drawing.Point(538, 228)
        Me.ButtonCancelTypes.Name = "ButtonCancelTypes"
        Me.ButtonCancelTypes.Size = New System.Drawing.Size(100, 35)
        Me.ButtonCancelTypes.TabIndex = 3
        Me.ButtonCancelTypes.Text = ttdUc_Cancel
        Me.ButtonCancelTypes.UseVisualStyleBackColor = True
        '
        'ButtonOkTypes
        '
        Me.ButtonOkTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOkTypes.Location = New System.Drawing.Point(412, 228)
        Me.ButtonOkTypes.Name = "ButtonOkTypes"
        Me.ButtonOkTypes.Size = New System.Drawing.Size(120, 35)
        Me.ButtonOkTypes.TabIndex = 2
        Me.ButtonOkTypes.Text = ttdUc_Ok
        Me.ButtonOkTypes.UseVisualStyleBackColor = True
        '
        'ButtonSortTypes
        '
        Me.ButtonSortTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonSortTypes.Location = New System.Drawing.Point(132, 228)
        Me.ButtonSortTypes.Name = "ButtonSortTypes"
        Me.ButtonSortTypes.Size = New System.Drawing.Size(110, 35)
        Me.ButtonSortTypes.TabIndex = 4
        Me.ButtonSortTypes.Text = ttdUc_Sort
        Me.ButtonSortTypes.UseVisualStyleBackColor = True
        '
        'CheckUpperTypes
        '
        Me.CheckUpperTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckUpperTypes.AutoSize = True
        Me.CheckUpperTypes.Location = New System.Drawing.Point(258, 234)
        Me.CheckUpperTypes.Name = "CheckUpperTypes"
        Me.CheckUpperTypes.Size = New System.Drawing.Size(105, 24)
        Me.CheckUpperTypes.TabIndex = 5
        Me.CheckUpperTypes.Text = ttdUc_UpperCase
        Me.CheckUpperTypes.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(652, 273)
        Me.Controls.Add(Me.CheckUpperTypes)
        Me.Controls.Add(Me.ButtonOkTypes)
        Me.Controls.Add(Me.ButtonCancelTypes)
        Me.Controls.Add(Me.ButtonSortTypes)
        Me.Controls.Add(Me.ButtonResetTypes)
        Me.Controls.Add(Me.TextFilesTypes)
        Me.Controls.Add(Me.LabelType)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(650, 220)
        Me.Name = "Form2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelType As System.Windows.Forms.Label
    Friend WithEvents TextFilesTypes As System.Windows.Forms.TextBox
    Friend WithEvents ButtonResetTypes As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelTypes As System.Windows.Forms.Button
    Friend WithEvents ButtonOkTypes As System.Windows.Forms.Button
    Friend WithEvents ButtonSortTypes As System.Windows.Forms.Button
    Friend WithEvents CheckUpperTypes As System.Windows.Forms.CheckBox
End Class
