''' <summary>
''' The roots of the machine's optical and removable drives, each ending with a backslash, where the
''' program looks for its manuals and videos.
''' </summary>
Public Class AutoCD

    Public Shared ReadOnly Property DriveLetter As String()
        Get
            Return (From d In IO.DriveInfo.GetDrives()
                    Where d.DriveType = IO.DriveType.CDRom OrElse d.DriveType = IO.DriveType.Removable
                    Select d.Name.TrimEnd("\"c, "/"c) & "\").ToArray()
        End Get
    End Property

End Class
