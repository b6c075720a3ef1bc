''' <summary>
''' Borderless splash screen without a control box; all label text and layout come from resources.
''' </summary>
Public Class Start
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
