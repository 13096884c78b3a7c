''' <summary>
''' Shows a folder chooser owned by the window hwnd: title at its top, a folder tree and under it a
''' text box where a path can also be typed or pasted. Returns the text box's text on OK, or ""
''' when cancelled.
''' </summary>
Public Class clsBrowseForFolderNet

    Public Function BrowseForFolder(hwnd As Integer, title As String) As String
        Dim tree As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
        Dim pathBox As New TextBox With {.Dock = DockStyle.Bottom}
        Dim ok As New Button With {.Text = My.Resources.WorldTexts.wttdUc_Ok, .DialogResult = DialogResult.OK}
        Dim cancel As New Button With {.Text = My.Resources.WorldTexts.wttdUc_Cancel, .DialogResult = DialogResult.Cancel}
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        buttons.Controls.AddRange({cancel, ok})
        Dim owner = Control.FromHandle(New IntPtr(hwnd))

        For Each drive In IO.Directory.GetLogicalDrives()
            tree.Nodes.Add(drive, drive).Nodes.Add("")
        Next
        ' A node's subfolders are read when it is first expanded, in place of its empty child.
        AddHandler tree.BeforeExpand, Sub(sender, e)
                                          If e.Node.Nodes.Count <> 1 OrElse e.Node.Nodes(0).Name <> "" Then Exit Sub
                                          e.Node.Nodes.Clear()
                                          Try
                                              For Each folder In IO.Directory.GetDirectories(e.Node.Name).OrderBy(Function(f) f)
                                                  e.Node.Nodes.Add(folder, IO.Path.GetFileName(folder)).Nodes.Add("")
                                              Next
                                          Catch ex As Exception
                                              ' An unreadable folder shows no subfolders.
                                          End Try
                                      End Sub
        AddHandler tree.AfterSelect, Sub(sender, e) pathBox.Text = e.Node.Name

        Using dialog As New Form With {.Text = owner.Text, .Size = New Size(380, 440), .StartPosition = FormStartPosition.CenterParent,
                                       .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False, .AcceptButton = ok, .CancelButton = cancel}
            dialog.Controls.AddRange({tree, pathBox, buttons, New Label With {.Text = title, .Dock = DockStyle.Top, .AutoSize = True, .Padding = New Padding(4)}})
            If dialog.ShowDialog(owner) = DialogResult.OK Then Return pathBox.Text
        End Using
        Return ""
    End Function

End Class
