' Stands in for AppLife Update's UpdateController (Kjs.AppLife.Update.Controller). Updates are not
' fetched from UpdateLocation: the check looks in a folder on this machine, named by the
' "UpdateFolder" setting (appSettings key of the program's config, else the environment variable
' of that name; default the "Updates" folder beside the program). Each file or folder there named
' by a version number (e.g. "2.1.0.0" or "2.1.0.0.zip") offers that version. Nothing is installed
' and no package signature is checked.
Imports System.ComponentModel
Imports System.Configuration
Imports System.IO
Imports System.Windows.Forms

Namespace Kjs.AppLife.Update.Controller

    Public Class UpdateController
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ApplicationId As Guid
        ''' <summary>Kept as given; this stand-in installs nothing, so nothing is verified with it.</summary>
        Public Property PublicKeyToken As String
        ''' <summary>The vendor's update server; not contacted here (see UpdateFolder).</summary>
        Public Property UpdateLocation As String
        ''' <summary>True compares with the version of the program (entry assembly), False with this library's.</summary>
        Public Property UseHostAssemblyVersion As Boolean = True
        Public Property BypassProxyOnLocal As Boolean

        ''' <summary>The folder checked for updates.</summary>
        Private Shared ReadOnly Property UpdateFolder As String
            Get
                Dim folder As String = ConfigurationManager.AppSettings("UpdateFolder")
                If String.IsNullOrEmpty(folder) Then folder = Environment.GetEnvironmentVariable("UpdateFolder")
                If String.IsNullOrEmpty(folder) Then folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Updates")
                Return folder
            End Get
        End Property

        Private ReadOnly Property CurrentVersion As Version
            Get
                Dim a As Reflection.Assembly = If(UseHostAssemblyVersion, Reflection.Assembly.GetEntryAssembly(), Nothing)
                Return If(a, GetType(UpdateController).Assembly).GetName().Version
            End Get
        End Property

        ''' <summary>The newest version offered in the update folder above the current one, or Nothing.</summary>
        Private Function CheckForUpdate() As Version
            Dim newest As Version = CurrentVersion
            If Not Directory.Exists(UpdateFolder) Then Return Nothing
            For Each entry As String In Directory.GetFileSystemEntries(UpdateFolder)
                Dim name As String = Path.GetFileName(entry), v As Version = Nothing
                If (Version.TryParse(name, v) OrElse Version.TryParse(Path.GetFileNameWithoutExtension(name), v)) AndAlso v > newest Then newest = v
            Next
            Return If(newest > CurrentVersion, newest, Nothing)
        End Function

        ''' <summary>Checks for an update and tells the user what was found. True when a newer version is there.</summary>
        Public Function UpdateInteractive(owner As IWin32Window) As Boolean
            Dim found As Version
            Try
                found = CheckForUpdate()
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                MessageBox.Show(owner, "The update folder " & UpdateFolder & " cannot be read: " & ex.Message, "Updates", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
            If found Is Nothing Then
                MessageBox.Show(owner, "No newer version than " & CurrentVersion.ToString() & " is available.", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            MessageBox.Show(owner, "Version " & found.ToString() & " is available in " & UpdateFolder & " (this is " & CurrentVersion.ToString() & ").", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End Function
    End Class

End Namespace
