''' <summary>
''' Shows a folder chooser owned by the window hwnd, with title as its text. Returns the chosen
''' folder's path, or "" when cancelled.
''' </summary>
Public Class clsBrowseForFolderNet

    Public Function BrowseForFolder(hwnd As Integer, title As String) As String
        Using dialog As New FolderBrowserDialog With {.Description = title}
            If dialog.ShowDialog(Control.FromHandle(New IntPtr(hwnd))) = DialogResult.OK Then Return dialog.SelectedPath
        End Using
        Return ""
    End Function

End Class
