' Stand-in for OpenNETCF.Desktop.Communication (RAPI to a Windows CE device over ActiveSync): the device's
' storage is a folder on this machine, OpenNETCF.RAPI.DeviceFolder (appSettings key, or
' OPENNETCF_RAPI_DEVICEFOLDER; default "RAPIDevice" in the user's local application data). The device is
' present while that folder exists; a device path such as "\SD Card\Patterns\a.txt" is a path inside it.
Imports System.Collections.Generic
Imports System.IO

Namespace OpenNETCF.Desktop.Communication
    Public Class FileInformation
        Friend Sub New(fileName As String)
            Me.FileName = fileName
        End Sub

        ''' <summary>The file's name without its folder.</summary>
        Public ReadOnly Property FileName As String
    End Class

    Public Class FileList
        Inherits List(Of FileInformation)
    End Class

    Public Class RAPI
        Implements IDisposable

        Private mConnected As Boolean

        ''' <summary>Raised when a connected device is found gone.</summary>
        Public Event RAPIDisconnected()

        Private ReadOnly Property DeviceFolder As String
            Get
                Return Setting("OpenNETCF.RAPI.DeviceFolder", "OPENNETCF_RAPI_DEVICEFOLDER",
                               Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "RAPIDevice"))
            End Get
        End Property

        Public ReadOnly Property DevicePresent As Boolean
            Get
                Return Directory.Exists(DeviceFolder)
            End Get
        End Property

        Public ReadOnly Property Connected As Boolean
            Get
                Return mConnected
            End Get
        End Property

        ''' <summary>Connects when the device is present; Connected tells.</summary>
        Public Sub Connect()
            mConnected = DevicePresent
        End Sub

        Public Sub CopyFileToDevice(localFileName As String, remoteFileName As String, overwrite As Boolean)
            File.Copy(localFileName, DevicePath(remoteFileName), overwrite)
        End Sub

        Public Sub CopyFileFromDevice(localFileName As String, remoteFileName As String, overwrite As Boolean)
            File.Copy(DevicePath(remoteFileName), localFileName, overwrite)
        End Sub

        ''' <summary>The device files matching a path with wildcards in its last part, e.g. "\SD Card\Patterns\*.txt"; throws DirectoryNotFoundException when the folder is not there.</summary>
        Public Function EnumFiles(fileName As String) As FileList
            Dim full = DevicePath(fileName)
            Dim list As New FileList
            For Each f In Directory.GetFiles(Path.GetDirectoryName(full), Path.GetFileName(full))
                list.Add(New FileInformation(Path.GetFileName(f)))
            Next
            Return list
        End Function

        ''' <summary>Where a device path lies in the device folder; checks the connection first.</summary>
        Private Function DevicePath(remoteFileName As String) As String
            If Not mConnected Then Throw New InvalidOperationException("No device is connected")
            If Not DevicePresent Then
                mConnected = False
                RaiseEvent RAPIDisconnected()
                Throw New IOException("The device was disconnected")
            End If
            Return Path.Combine(DeviceFolder, remoteFileName.TrimStart("\"c).Replace("\"c, Path.DirectorySeparatorChar))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mConnected = False
        End Sub
    End Class
End Namespace
