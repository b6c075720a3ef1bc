''' <summary>
''' Dialog that turns a typed name into an XML file name with a direction suffix, read back through
''' FileName. An empty FileName after closing means cancel or no name.
''' </summary>
Public Class SaveBox
    Dim mFileName As String = ""
    Dim mIsLeftToRight As Boolean = False

    Public Sub New(ByVal IsLeftToRight As Boolean)
        InitializeComponent()
        mIsLeftToRight = IsLeftToRight
    End Sub

    Public Property FileName() As String
        Get
            Return mFileName
        End Get
        Set(ByVal value As String)
            mFileName = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim newName As String

        newName = Trim(Me.txtFileName.Text)

        ' Blank or all-space input leaves the form open with FileName unchanged.
        If newName <> "" Then

            ' Slashes, dots and asterisks are removed, so the name cannot carry a path or its own
            ' extension; e.g. " my.v2 " becomes "myv2_LR.xml" when left-to-right.
            newName = newName.Replace("\", "")
            newName = newName.Replace("/", "")
            newName = newName.Replace(".", "")
            newName = newName.Replace("*", "")

            If mIsLeftToRight Then
                Me.FileName = newName & "_LR.xml"
            Else
                Me.FileName = newName & "_RL.xml"
            End If

            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.FileName = ""
        Me.Close()
    End Sub
End Class
