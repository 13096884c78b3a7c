Imports System.Xml
Imports System.Xml.Linq


Public Class Form2


    'declaring and setting default global UI form texts (form must be multilanguage and this texts will change)...
    'the default texts values are english texts ( the original design form texts )
    Private ttdUc_Reset As String = "&Reset"
    ''' <summary>
    ''' The designer code assigns these fields to the button texts, so they must keep their initial
    ''' values.
    ''' </summary>
    Private ttdUc_Cancel As String = "&Cancel"
    Private ttdUc_Ok As String = "&OK"
    Private ttdUc_Sort As String = "&Sort"
    Private ttdUc_UpperCase As String = "&Upper case"


    Private Sub Form2_Load( sender As Object,  e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True            'this allow us to capture ESC key on the forms...
    End Sub


    'function to reload all form texts from the memorized texts (default english design texts or localized texts)
    Friend Sub reloadTextsDesigner()
        'Form2 reload memorized texts...
        Me.ButtonResetTypes.Text = ttdUc_Reset
        Me.ButtonCancelTypes.Text = ttdUc_Cancel
        Me.ButtonOkTypes.Text = ttdUc_Ok
        Me.ButtonSortTypes.Text = ttdUc_Sort
        Me.CheckUpperTypes.Text = ttdUc_UpperCase
    End Sub


    'function to memorize the localized form texts from the resources...
    Friend Sub localizeTextsDesigner()
        ' This only stores the strings. The buttons show them after reloadTextsDesigner runs.
        ttdUc_Reset = My.Resources.WorldTexts.wttdUc_Reset
        ttdUc_Cancel = My.Resources.WorldTexts.wttdUc_Cancel
        ttdUc_Ok = My.Resources.WorldTexts.wttdUc_Ok
        ttdUc_Sort = My.Resources.WorldTexts.wttdUc_Sort
        ttdUc_UpperCase = My.Resources.WorldTexts.wttdUc_UpperCase
    End Sub


    Private Sub Form2_KeyDown( sender As Object,  e As KeyEventArgs) Handles Me.KeyDown
        'this manage key pressed on the form...(we use suppress key to prevent other beep sound on the control with formats)
        Select Case e.KeyCode
            'return key = ok..
            Case Keys.Enter
                ' With KeyPreview on, Enter confirms the dialog even inside the multiline box, so
                ' typing can't add line breaks.
                e.SuppressKeyPress = True              'suppress the key by control to prevent other beep sound if control
                ButtonOkTypes_Click( Nothing,  Nothing)
            'escape key = cancel...
            Case Keys.Escape
                e.SuppressKeyPress = True              'suppress the key by control to prevent other beep sound if control
                ButtonCancelTypes_Click( Nothing,  Nothing)
        End Select
    End Sub


    Friend  Enum setType
        None
        Img
        Mus
        Vid
        Doc
        Prog
    End Enum
    ''' <summary>
    ''' Callers set this before showing the form. With None, Reset leaves the box holding only ";"
    ''' and OK stores nothing.
    ''' </summary>
    Friend curSetType As setType


    Private Sub ButtonResetTypes_Click( sender As Object,  e As EventArgs) Handles ButtonResetTypes.Click
        Dim typesList AS String = ""
        'setting type files default to set...
        Select Case curSetType
            Case setType.Img
                typesList = Form1.imageFilesTypes
            Case setType.Mus
                typesList = Form1.musicFilesTypes
            Case setType.Vid
                typesList = Form1.videoFilesTypes
            Case setType.Doc
                typesList = Form1.docsFilesTypes
            Case setType.Prog
                typesList = Form1.progsFilesTypes
        End Select

        With TextFilesTypes
            'setting text with default typesList with upper or lower case...
            If CheckUpperTypes.Checked Then
                .Text = typesList.ToUpper
            Else
                .Text = typesList
            End If
            'automatically adding semicolon to text at end of files types list...
            .Text &= ";"
            'place cursor position at end of text...
            .SelectionStart = Len(.Text)
            .SelectionLength = 0
            .Focus
        End With
    End Sub


    Private Sub ButtonSortTypes_Click( sender As Object,  e As EventArgs) Handles ButtonSortTypes.Click

        With TextFilesTypes
            'calling validate function to sort files types...
            .Text = validateFilesTypes( .Text,  CheckUpperTypes.Checked,  true )
            'place cursor position at end of text...
            .SelectionStart = Len(.Text)
            .SelectionLength = 0
            .Focus
        End With
    End Sub


    Private Sub ButtonOkTypes_Click( sender As Object,  e As EventArgs) Handles ButtonOkTypes.Click

        ' Upper is passed as false, so the saved list is always lower case whatever the check box
        ' shows.
        With TextFilesTypes
            'calling validate function to set files types (eliminate ending semicolon)...
            Dim tmpType AS String = validateFilesTypes( .Text,  false ,  false ).TrimEnd(";"c)

            'according selected type we set corresponding splitted type...
            Select Case curSetType
                Case setType.Img
                    Form1.activeImageFilesTypes = tmpType
                Case setType.Mus
                    Form1.activeMusicFilesTypes = tmpType
                Case setType.Vid
                    Form1.activeVideoFilesTypes = tmpType
                Case setType.Doc
                    Form1.activeDocsFilesTypes = tmpType
                Case setType.Prog
                    Form1.activeProgsFilesTypes = tmpType
            End Select
        End With

        'we reset the current setType and hide the form...
        curSetType = setType.None
        ' The form is hidden rather than closed, so the same instance is reused. Resetting
        ' curSetType forces the next caller to choose the target list again.
        Me.Hide()
    End Sub


    Private Sub ButtonCancelTypes_Click( sender As Object,  e As EventArgs) Handles ButtonCancelTypes.Click
        'we reset the current setType and hide form...
        curSetType = setType.None
        Me.Hide()
    End Sub


    Private Sub CheckUpperTypes_CheckedChanged( sender As Object,  e As EventArgs) Handles CheckUpperTypes.CheckedChanged

        With TextFilesTypes
            'upper/lower case files types...
            If CheckUpperTypes.Checked Then
                ' Only the case changes here. Duplicates and bad characters stay until the next
                ' validation.
                .Text = .Text.ToUpper
            Else
                .Text = .Text.ToLower
            End If
        End With
    End Sub


    ''' <summary>
    ''' This also runs on MouseEnter and MouseLeave, so the list is cleaned and deduplicated each
    ''' time the pointer crosses the box, even while the box keeps focus.
    ''' </summary>
    Private Sub TextFilesTypes_Leave( sender As Object,  e As EventArgs) Handles TextFilesTypes.Leave, TextFilesTypes.MouseEnter, TextFilesTypes.MouseLeave

        With TextFilesTypes
            'getting cursor position and textLength..
            Dim curPos AS Integer = .SelectionStart
            ' Worked example: "jpg;JPG;png;" with upper case off and the cursor at 12 becomes
            ' "jpg;png;". The new cursor is 12 - (12 - 8) = 8. This assumes the removed characters
            ' sat before the cursor.
            Dim oldLen AS Integer = .Text.Length

            'calling validate function to eliminate not correct chars characteristics forlders or files names and verify uniqueness...
            .Text = validateFilesTypes( .Text,  CheckUpperTypes.Checked,  false )

            'calculating possible new cursor position...
            Dim newPos AS Integer = curPos - (oldLen - .Text.Length)
            'we cannot have negative cursor position (normally the enw position will be nearest the end of text or same of before)...
            If newPos < 0  Then newPos = 0
            'we place the calculated cursor position value on the text...
            .SelectionStart = newPos
            .SelectionLength = 0
        End With
    End Sub


    'function to validate and update (sort) files types of text files types (like  djvu;cbr;cbz;pdf;...;epub;azw), return the validated files types with or without upper case  and sorting if sort = true...
    Friend Function validateFilesTypes( filesTypes AS String,  upper AS Boolean,  sort AS Boolean ) AS String
        'we check and store into a list of strings all distinct files types splitted by ; char (and all to low chars and removing empity entries - like two ;; or ;; at end of string)...
        Dim verListStr as List(Of String) = Form1.ReplaceInvalidChars( filesTypes, false, "" ).ToLower.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries).ToList.Distinct.ToList

        'we sort the list if sort = true...
        If sort Then verListStr.Sort
        'we prepare the return filesTypes string...
        Dim verFileTypes as New System.Text.StringBuilder
        ' Entries are lower-cased before Distinct, so "JPG" and "jpg" collapse into one. Unless
        ' sorted, they keep first-seen order. Every entry gets a trailing ";". An empty list
        ' returns "".
        For Each fileType AS String in verListStr
            verFileTypes.Append(fileType)
            verFileTypes.Append(";")
        Next
        'we set the function to return string with or not upper case
        If upper Then
             ' Upper case is applied after sorting, so the order is that of the lower-case names.
             Return verFileTypes.ToString.ToUpper
        Else
             Return verFileTypes.ToString
        End If
    End Function

End Class

''' <summary>
''' Text node whose value is written as an entity reference instead of as escaped text.
''' </summary>
Friend Class XEntity
    Inherits XText
    Public Sub New( s As String)
        MyBase.New(s)
    End Sub
    Public Overrides Sub WriteTo( writer As XmlWriter)
        ' Value must be a bare entity name, without "&" or ";", since the writer adds them.
        writer.WriteEntityRef(Value)
    End Sub
End Class
