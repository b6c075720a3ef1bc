' Shows a custom message dialog built from the arguments and, when a non-blank suppress code is
' given, offers a checkbox to stop showing that code. Suppressed codes stay in a static table for
' the rest of the process, and a suppressed call returns DialogResult.None without showing
' anything.
Option Strict On

Public Class MessageBoxEx

  Public Shared TimeOut As Integer = -1

  Public Shared Function Show(pMessage As String, pTitle As String, pButtons As MessageBoxButtons, pIcon As MessageBoxIcon, _
                              pDefault As MessageBoxDefaultButton, pLanguage As fMessageBox.enuLanguage, pTimeOut As Integer, pDontShowCode As String) As DialogResult

    Static dontShowCodes As Hashtable = New Hashtable()
    Dim YesShow As Boolean

    If pDontShowCode.Trim.Length = 0 Then
      YesShow = True
    Else
      If dontShowCodes.Contains(pDontShowCode) Then
        YesShow = False
      Else
        YesShow = True
      End If
    End If

    If YesShow = False Then
      Return DialogResult.None
    End If

    Dim oMsg As fMessageBox = New fMessageBox()
    With oMsg
      .Message = pMessage
      .Text = pTitle
      .Language = pLanguage
      .Buttons = pButtons
      .Icon = pIcon
      .DefaultButton = pDefault
      .ShowCheckBox = pDontShowCode.Trim.Length > 0
      .TimeOut = pTimeOut
    End With

    Dim mReturn As DialogResult = oMsg.ShowDialog()
    ' Hashtable.Add throws on a repeated key, but a code already stored never gets this far
    ' because of the early return above.
    If oMsg.chkDontShowAgain.Checked = True Then
      dontShowCodes.Add(pDontShowCode, pDontShowCode)
    End If
    Return mReturn
  End Function

End Class
