' Stand-in for the Windows Script Host's WScript.Shell COM object, which Linux lacks: VB's
' CreateObject("WScript.Shell") makes this class here. It holds only what the program calls,
' CreateShortcut(path).TargetPath, read from the .lnk file (Shell Link format): the local base path
' of its LinkInfo, or "" when it has none.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WScriptShell

    Public Function CreateShortcut(path As String) As WshShortcut
        Return New WshShortcut(path)
    End Function

End Class

Public Class WshShortcut

    Public ReadOnly Property TargetPath As String = ""

    Public Sub New(path As String)
        Dim data = IO.File.ReadAllBytes(path)
        Dim linkFlags = BitConverter.ToInt32(data, &H14)
        Dim linkInfo = &H4C
        ' HasLinkTargetIDList: the ID list, after its two-byte size, comes before the LinkInfo.
        If (linkFlags And 1) <> 0 Then linkInfo += 2 + BitConverter.ToUInt16(data, linkInfo)
        ' HasLinkInfo, and in it VolumeIDAndLocalBasePath.
        If (linkFlags And 2) = 0 OrElse (BitConverter.ToInt32(data, linkInfo + 8) And 1) = 0 Then Return
        Dim basePath = linkInfo + BitConverter.ToInt32(data, linkInfo + 16)
        TargetPath = Text.Encoding.Default.GetString(data, basePath, Array.IndexOf(data, CByte(0), basePath) - basePath)
    End Sub

End Class
