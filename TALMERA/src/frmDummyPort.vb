''' <summary>
''' The form DesignerCP1L keeps in its mPort field; no member of it is used.
''' </summary>
Public Class frmDummyPort
    Inherits Form
End Class
