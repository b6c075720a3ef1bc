''' <summary>
''' Turns clicks on its child buttons into events: the button named BCK raises DeleteChar, the one
''' named SPACE writes a space, and any other writes its text.
''' </summary>
Public Class SKeyboard
    Public Event WriteChar(ByVal sender As Object, ByVal c As Char)
    Public Event DeleteChar(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub ButtonsClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As NineRays.Windows.Forms.Magnetic.Shape3DButton
        btn = CType(sender, NineRays.Windows.Forms.Magnetic.Shape3DButton)
        ' Buttons are told apart by Name, so renaming BCK or SPACE makes them type their text
        ' instead.
        If btn.Name = "BCK" Then
            RaiseEvent DeleteChar(Me, New System.EventArgs)
        ElseIf btn.Name = "SPACE" Then
            RaiseEvent WriteChar(Me, " "c)
        Else
            ' CChar keeps only the first character, so a button labelled "ab" writes "a".
            RaiseEvent WriteChar(Me, CChar(btn.Text))
        End If

    End Sub

    Public Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        Dim c As NineRays.Windows.Forms.Magnetic.Shape3DButton
        ' Each direct child must be a Shape3DButton for this loop to wire it, and controls nested
        ' in panels get no handler.
        For Each c In Me.Controls
            AddHandler c.Click, AddressOf ButtonsClick
        Next
    End Sub
End Class
