''' <summary>
''' Shows an on-screen keyboard dialog for editing a pattern name, starting from the trimmed name
''' passed in. SKeyboard1 events add or remove a character at the end of the text. nChar shows the
''' current length and the caret stays at the end. OK copies the text into KeyBoardVal and Cancel
''' clears it, so the caller reads KeyBoardVal after the dialog closes.
''' </summary>
Public Class Keyboard
    ''' <summary>
    ''' Only OK sets a value, so closing the dialog any other way leaves this empty, the same as
    ''' Cancel.
    ''' </summary>
    Public KeyBoardVal As String = ""
    Public Sub New(ByVal PatternName As String)
        InitializeComponent()
        txt.Text = Trim(PatternName)
    End Sub

    Private Sub Keyboard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        nChar.Text = txt.TextLength
        txt.Focus()
        txt.SelectionStart = txt.TextLength
        txt.SelectionLength = 0

    End Sub

    Private Sub btnOK_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        KeyBoardVal = txt.Text
        Me.Close()

    End Sub

    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        KeyBoardVal = ""
        Me.Close()
    End Sub

    Private Sub SKeyboard1_DeleteChar(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles SKeyboard1.DeleteChar

        'remove last char from textbox
        If txt.Text.Length > 0 Then
            ' Only the last character is removed, whatever the caret position is.
            txt.Text = txt.Text.Substring(0, txt.Text.Length - 1)
            txt.Focus()
            txt.SelectionStart = txt.TextLength
            txt.SelectionLength = 0
            nChar.Text = txt.TextLength
        End If

    End Sub

    Private Sub SKeyboard1_WriteChar(ByVal sender As System.Object, _
        ByVal c As Char) Handles SKeyboard1.WriteChar

        'add char to textbox
        If txt.TextLength <> 20 Then
            txt.Text += c
            txt.Focus()
            ' Assigning Text resets the caret, so it is moved back to the end after each edit.
            txt.SelectionStart = txt.TextLength
            txt.SelectionLength = 0
            nChar.Text = txt.TextLength
        End If

    End Sub

End Class
