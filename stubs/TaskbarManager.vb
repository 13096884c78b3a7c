' Stand-in for the Windows API Code Pack's taskbar (Microsoft.WindowsAPICodePack.Taskbar), which is
' not to be had here: the Windows taskbar is a host. It holds only the members the program calls,
' and writes each progress state or value to standard error as one line, for example "taskbar: 3/8".
Namespace Global.Microsoft.WindowsAPICodePack.Taskbar

    Public Enum TaskbarProgressBarState
        NoProgress
        Normal
    End Enum

    Public Class TaskbarManager

        Public Shared ReadOnly Property IsPlatformSupported As Boolean = True
        Public Shared ReadOnly Property Instance As New TaskbarManager

        Public Sub SetProgressState(state As TaskbarProgressBarState)
            Console.Error.WriteLine("taskbar: " & state.ToString)
        End Sub

        Public Sub SetProgressValue(currentValue As Integer, maximumValue As Integer)
            Console.Error.WriteLine("taskbar: " & currentValue & "/" & maximumValue)
        End Sub

    End Class

End Namespace
