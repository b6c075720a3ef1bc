' Stand-in helper for OpenNETCF: where the stand-ins find their host and device folder.
Imports System.Configuration

Namespace OpenNETCF
    Friend Module StandInSettings
        ''' <summary>The environment variable if set, else the appSettings key of the running program's config, else the default.</summary>
        Friend Function Setting(key As String, variable As String, [default] As String) As String
            Dim value = Environment.GetEnvironmentVariable(variable)
            If String.IsNullOrEmpty(value) Then value = ConfigurationManager.AppSettings(key)
            Return If(String.IsNullOrEmpty(value), [default], value)
        End Function
    End Module
End Namespace
