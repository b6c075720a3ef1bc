Option Explicit On

Imports System.Net.Sockets
Imports System.IO
Imports EASendMail
Imports System.Globalization
Imports System.Text.RegularExpressions
''' <summary>
''' Borderless dialog that emails the pattern file given to the constructor; the Title label serves
''' as the drag handle.
''' </summary>
Public Class EmailPattern
    Dim posX, posY As Integer
    Dim drag As Boolean

    Private Sub Header_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Title.MouseUp

        drag = False

    End Sub

    Private Sub Header_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Title.MouseMove

        If drag Then

            Me.Top = Windows.Forms.Cursor.Position.Y - posY
            Me.Left = Windows.Forms.Cursor.Position.X - posX

        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Header_HeaderMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Title.MouseDown

        drag = True

        ' Keep the cursor's offset from the form corner so the grab point stays under the cursor,
        ' e.g. a press 40 px right of Left puts Left at cursor X minus 40.
        posX = Windows.Forms.Cursor.Position.X - Me.Left
        posY = Windows.Forms.Cursor.Position.Y - Me.Top

    End Sub


    Private mPatternPath As String
    ''' <summary>
    ''' A second file sent with the first (SendEmail's program file); Nothing for a pattern.
    ''' </summary>
    Protected mSecondFilePath As String

    Public Sub New(PatternPath As String)

        ' This call is required by the designer.
        InitializeComponent()

        mPatternPath = PatternPath

        lblPattternPath.Text = mPatternPath

    End Sub

    ''' <summary>
    ''' Only a send that does not throw saves From, To and Subject to settings.
    ''' </summary>
    Private Sub SendFileByEmail(FilePath As String)

        Dim LicenseCode = "YOUR-EASENDMAIL-LICENSE-CODE"

        Dim oMail As EASendMail.SmtpMail = New EASendMail.SmtpMail(LicenseCode)

        Dim oSmtp As EASendMail.SmtpClient = New EASendMail.SmtpClient()

        ' Set sender email address
        oMail.From = My.Settings.SmtpUser

        ' Set recipient email address
        oMail.To = txtTo.Text

        If txtTo.Text = "" Then

            doBalloon("Must enter a To address", 4)

            Exit Sub

        End If


        If txtFrom.Text = "" Then

            doBalloon("Must enter a From address", 4)

            Exit Sub
        End If


        ' Your SMTP server address

        Dim oServer As EASendMail.SmtpServer = New EASendMail.SmtpServer("smtp.gmail.com")

        oServer.ConnectType = SmtpConnectType.ConnectSSLAuto

        ' User and password for ESMTP authentication

        oServer.User = My.Settings.SmtpUser

        oServer.Password = My.Settings.SmtpPassword

        'FilePath is the full path of the file that we are going to send
        oMail.AddAttachment(FilePath)
        If mSecondFilePath IsNot Nothing Then oMail.AddAttachment(mSecondFilePath)


        ' The prefix is always added, so an empty subject still sends "DO NOT REPLY ".
        oMail.Subject = "DO NOT REPLY " + txtSubject.Text

        ' The typed From address appears in the message only in this body text.
        oMail.TextBody = "From " + txtFrom.Text + ": " + txtBody.Text

        Try

            Dim enUS As CultureInfo
            enUS = New CultureInfo("en-US")

            ' zzz is the signed offset with a colon, which is removed, so UTC+5:30 gives +0530.
            Dim _NOW As String = DateTime.Now.ToString("ddd, dd MMM yyyy HH:mm:ss zzz", enUS)
            _NOW = _NOW.Remove(_NOW.LastIndexOf(":"c), 1)
            Dim TimestampVal As String = String.Format("from {0} ([127.0.0.1]) by {0} ([127.0.0.1]) with SMTPSVC;" & Chr(13) & Chr(10) & vbTab & " {1}", oServer.HeloDomain, _NOW)
            oMail.Headers.Insert(0, New HeaderItem("Received", TimestampVal))

            ' Send Mail
            oSmtp.SendMail(oServer, oMail)

        Catch ep As Exception

            ' Returning here skips the success balloon and the settings save, so the next open
            ' shows the earlier values.
            doBalloon("Possible No Internet Connection " + ep.Message, -1)
            Exit Sub

        End Try

        'custom balloon
        doBalloon("Email Sent", 4)

        My.Settings.FromAddress = txtFrom.Text
        My.Settings.ToAddress = txtTo.Text
        My.Settings.EmailSubject = txtSubject.Text


        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Set by DomainMapper inside Regex.Replace and reset at the start of each IsValidEmail call.
    ''' </summary>
    Dim invalid As Boolean
    ''' <summary>
    ''' Used to determine if a string is a reasonable pattern for an e-mail address. The local
    ''' domain is not tested.
    ''' </summary>
    ''' <param name="strIn">String to test</param>
    ''' <returns>True if the string is a reasonable pattern for an e-mail address; False otherwise.</returns>
    Public Function IsValidEmail(strIn As String) As Boolean
        invalid = False

        If [String].IsNullOrEmpty(strIn) Then
            Return False
        End If

        ' Return true if strIn is in valid e-mail format. 
        strIn = Regex.Replace(strIn, "(@)(.+)$", AddressOf Me.DomainMapper)

        If invalid Then
            Return False
        End If


        ' The local part is quoted, or starts and ends with a letter or digit with no double dots.
        ' The domain is a bracketed IPv4 literal or dotted labels ending in a 2 to 17 character
        ' label.
        Return Regex.IsMatch(strIn, "^(?("")(""[^""]+?""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))" & "(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9]{2,17}))$", RegexOptions.IgnoreCase)

    End Function


    ''' <summary>
    ''' Group 1 is "@" and group 2 the domain, converted to ASCII, e.g. "bücher.de" becomes
    ''' "xn--bcher-kva.de".
    ''' </summary>
    Private Function DomainMapper(match As Match) As String
        ' IdnMapping class with default property values.
        Dim idn As New IdnMapping()

        Dim domainName As String = match.Groups(2).Value
        Try
            domainName = idn.GetAscii(domainName)

        Catch ex As ArgumentException
            invalid = True

        End Try
        Return match.Groups(1).Value + domainName

    End Function


    Private Sub SendEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtFrom.Text = My.Settings.FromAddress

        txtTo.Text = My.Settings.ToAddress

        txtSubject.Text = My.Settings.EmailSubject

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' IsValidEmail rejects empty text, so empty fields fail here with the Invalid message.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click

        If Not IsValidEmail(txtTo.Text) Then

            doBalloon("Invalid To Email Address", 3)
            Exit Sub

        End If

        If Not IsValidEmail(txtFrom.Text) Then

            doBalloon("Invalid From Email Address", 3)
            Exit Sub

        End If

        SendFileByEmail(mPatternPath)

    End Sub

End Class
