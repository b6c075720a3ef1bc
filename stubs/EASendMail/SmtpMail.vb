' Stands in for EASendMail (SmtpMail, SmtpServer, SmtpClient, HeaderItem, SmtpConnectType), handing
' the mail on to System.Net.Mail. The server is not the one the program names: it is the host and
' port of the "SmtpHost" and "SmtpPort" settings (appSettings keys of the program's config, else
' environment variables of those names; defaults localhost and 25), so no run here mails outside.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Namespace EASendMail

    Public Enum SmtpConnectType
        ''' <summary>STARTTLS when the server offers it, otherwise a plain connection.</summary>
        ConnectSSLAuto
    End Enum

    Public Class HeaderItem
        Public Sub New(name As String, value As String)
            Me.Name = name
            Me.Value = value
        End Sub

        Friend ReadOnly Property Name As String
        Friend ReadOnly Property Value As String
    End Class

    Public Class SmtpMail
        ''' <summary>The licence code is kept as given; it is neither checked nor needed here.</summary>
        Public Sub New(licenseCode As String)
        End Sub

        Public Property From As String
        ''' <summary>One address or several separated by commas or semicolons.</summary>
        Public Property [To] As String
        Public Property Subject As String
        Public Property TextBody As String
        Public ReadOnly Property Headers As New List(Of HeaderItem)
        Friend ReadOnly Property Attachments As New List(Of String)

        ''' <summary>The file is read when the mail is sent.</summary>
        Public Sub AddAttachment(fileName As String)
            Attachments.Add(fileName)
        End Sub
    End Class

    Public Class SmtpServer
        ''' <summary>The server the program names is not used: mail goes to the SmtpHost setting.</summary>
        Public Sub New(server As String)
        End Sub

        Public Property User As String
        Public Property Password As String
        Public Property ConnectType As SmtpConnectType

        ''' <summary>The name this machine greets the server with (System.Net.Mail uses the host name).</summary>
        Public ReadOnly Property HeloDomain As String
            Get
                Return Dns.GetHostName()
            End Get
        End Property
    End Class

    Public Class SmtpClient
        Private Shared Function Setting(name As String, fallback As String) As String
            Dim v As String = ConfigurationManager.AppSettings(name)
            If String.IsNullOrEmpty(v) Then v = Environment.GetEnvironmentVariable(name)
            Return If(String.IsNullOrEmpty(v), fallback, v)
        End Function

        ''' <summary>Sends the mail; any failure throws.</summary>
        Public Sub SendMail(server As SmtpServer, mail As SmtpMail)
            Dim host As String = Setting("SmtpHost", "localhost")
            Dim port As Integer = Integer.Parse(Setting("SmtpPort", "25"))
            Using msg As New Mail.MailMessage(), client As New Mail.SmtpClient(host, port)
                msg.From = New Mail.MailAddress(mail.From)
                msg.To.Add(mail.To.Replace(";"c, ","c))
                msg.Subject = mail.Subject
                msg.Body = mail.TextBody
                ' A folded header value (CRLF + blank) is unfolded: System.Net.Mail folds it itself.
                For Each h As HeaderItem In mail.Headers
                    msg.Headers.Add(h.Name, h.Value.Replace(vbCrLf, ""))
                Next
                For Each a As String In mail.Attachments
                    msg.Attachments.Add(New Mail.Attachment(a))
                Next
                client.EnableSsl = OffersStartTls(host, port, server.HeloDomain)
                If Not String.IsNullOrEmpty(server.User) Then client.Credentials = New NetworkCredential(server.User, server.Password)
                client.Send(msg)
            End Using
        End Sub

        ''' <summary>Asks the server (EHLO) whether it offers STARTTLS.</summary>
        Private Shared Function OffersStartTls(host As String, port As Integer, helo As String) As Boolean
            Using tcp As New TcpClient(host, port), reader As New StreamReader(tcp.GetStream()), writer As New StreamWriter(tcp.GetStream())
                tcp.ReceiveTimeout = 10000
                Dim line As String = ReadReply(reader)
                writer.Write("EHLO " & helo & vbCrLf)
                writer.Flush()
                line = ReadReply(reader)
                writer.Write("QUIT" & vbCrLf)
                writer.Flush()
                Return line.ToUpperInvariant().Contains("STARTTLS")
            End Using
        End Function

        ''' <summary>Reads one (multi-line) SMTP reply.</summary>
        Private Shared Function ReadReply(reader As StreamReader) As String
            Dim all As String = ""
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Throw New IOException("The SMTP server closed the connection.")
                all &= line & vbLf
                If line.Length < 4 OrElse line(3) <> "-"c Then Return all
            Loop
        End Function
    End Class

End Namespace
