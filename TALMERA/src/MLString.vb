' Resolves localized strings by numeric ID from one resource set, whose name is derived from the
' executing assembly and which is loaded once with the module.
Option Strict On

Imports System.Reflection
Imports System.Resources

Module MLString
#Region "Language strings"
  Public ResMgr As New Resources.ResourceManager(ml_resource_name(), System.Reflection.Assembly.GetExecutingAssembly())

#End Region

  Private Function ml_resource_name() As String
    ' utworzenie nazwy pliku resource
    Return Assembly.GetExecutingAssembly.GetName.Name.Replace(" "c, "_"c) & ".MultiLang"
  End Function

  ''' <summary>
  ''' The key is an underscore followed by the ID's digits, so ID 1425 looks up "_1425"; ml_resource
  ''' builds the same key.
  ''' </summary>
  Function ml_string(ByVal StringID As Integer, Optional ByVal Text As String = "") As String
    Return ResMgr.GetString("_" & StringID.ToString)
  End Function

  Function ml_resource(ByVal StringID As Integer) As String
    Return ResMgr.GetString("_" & StringID.ToString)
  End Function

#Region "Multiple languages support"
  Public SupportedCultures() As String = {"en", "es", "de"}
  Private RootNamespace As String = "TALMERA"
#End Region

End Module
