' Stand-in for the GemBox.Email library (outside library, not served): the message, address,
' attachment, header and SMTP client members 004 calls, sending through MailKit/MimeKit to the
' SMTP server the caller names.
Imports System.Collections.ObjectModel
Imports System.Security.Authentication
Imports MailKit.Security
Imports MimeKit

Namespace GemBox.Email

    ''' <summary>The library's own key registration. The stand-in has nothing to unlock: the key is
    ''' accepted and not kept.</summary>
    Public NotInheritable Class ComponentInfo
        Public Shared Sub SetLicense(serialKey As String)
        End Sub
    End Class

    Public Class MailAddress
        Public ReadOnly Property Address As String
        Public ReadOnly Property DisplayName As String
        Public Sub New(address As String, Optional displayName As String = Nothing)
            Me.Address = address : Me.DisplayName = If(displayName, "")
        End Sub
        Friend Function ToMailbox() As MailboxAddress
            Return New MailboxAddress(DisplayName, Address)
        End Function
        Public Overrides Function ToString() As String
            Return If(DisplayName = "", Address, DisplayName & " <" & Address & ">")
        End Function
    End Class

    Public Class MailAddressCollection
        Inherits Collection(Of MailAddress)
    End Class

    Public Class Attachment
        Public ReadOnly Property FileName As String
        ''' <summary>The file is read when the message is sent.</summary>
        Public Sub New(fileName As String)
            Me.FileName = fileName
        End Sub
    End Class

    Public Class AttachmentCollection
        Inherits Collection(Of Attachment)
    End Class

    Public Class MimeEntity
        Public ReadOnly Property Headers As New Mime.HeaderCollection
    End Class

    Public Class MailMessage
        Public ReadOnly Property From As New MailAddressCollection
        Public ReadOnly Property [To] As New MailAddressCollection
        Public ReadOnly Property Cc As New MailAddressCollection
        Public ReadOnly Property Bcc As New MailAddressCollection
        Public ReadOnly Property ReplyTo As New MailAddressCollection
        Public ReadOnly Property Attachments As New AttachmentCollection
        Public ReadOnly Property MimeEntity As New MimeEntity
        Public Property Sender As MailAddress
        Public Property Subject As String
        Public Property BodyText As String
        Public Property BodyHtml As String
        ''' <summary>Message-ID, made when the message is created.</summary>
        Public Property Id As String = MimeKit.Utils.MimeUtils.GenerateMessageId()

        Public Sub New()
        End Sub
        Public Sub New(from As MailAddress, ParamArray [to] As MailAddress())
            Me.From.Add(from)
            For Each a In [to]
                Me.To.Add(a)
            Next
        End Sub

        Friend Function ToMime() As MimeMessage
            Dim m As New MimeMessage
            m.From.AddRange(From.Select(Function(a) a.ToMailbox()))
            m.To.AddRange([To].Select(Function(a) a.ToMailbox()))
            m.Cc.AddRange(Cc.Select(Function(a) a.ToMailbox()))
            m.Bcc.AddRange(Bcc.Select(Function(a) a.ToMailbox()))
            m.ReplyTo.AddRange(ReplyTo.Select(Function(a) a.ToMailbox()))
            If Sender IsNot Nothing Then m.Sender = Sender.ToMailbox()
            m.Subject = If(Subject, "")
            m.MessageId = Id
            Dim body As New BodyBuilder With {.TextBody = BodyText, .HtmlBody = BodyHtml}
            For Each a In Attachments
                body.Attachments.Add(a.FileName)
            Next
            m.Body = body.ToMessageBody()
            For Each h In MimeEntity.Headers
                m.Headers.Add(h.Name, h.Body)
            Next
            Return m
        End Function
    End Class

    Namespace Mime
        Public Class Header
            Public ReadOnly Property Name As String
            Public ReadOnly Property Body As String
            Public Sub New(name As String, body As String)
                Me.Name = name : Me.Body = body
            End Sub
        End Class

        Public Class HeaderCollection
            Inherits Collection(Of Header)
        End Class
    End Namespace

    Namespace Smtp
        ''' <summary>SMTP client on MailKit. Connect picks SSL on port 465 and STARTTLS where the
        ''' server offers it.</summary>
        Public Class SmtpClient
            Implements IDisposable
            Private ReadOnly client As New MailKit.Net.Smtp.SmtpClient
            Public ReadOnly Property Host As String
            Public ReadOnly Property Port As Integer
            Public Property ReadTimeout As TimeSpan = TimeSpan.FromSeconds(100)

            Public Sub New(host As String, Optional port As Integer = 25)
                Me.Host = host : Me.Port = port
            End Sub
            Public Sub Connect(Optional sslProtocols As SslProtocols = SslProtocols.None)
                If sslProtocols <> SslProtocols.None Then client.SslProtocols = sslProtocols
                client.Timeout = CInt(ReadTimeout.TotalMilliseconds)
                client.Connect(Host, Port, SecureSocketOptions.Auto)
            End Sub
            Public Sub Authenticate(userName As String, password As String)
                client.Authenticate(userName, password)
            End Sub
            Public Sub SendMessage(message As MailMessage)
                client.Timeout = CInt(ReadTimeout.TotalMilliseconds)
                client.Send(message.ToMime())
            End Sub
            Public Sub Disconnect()
                If client.IsConnected Then client.Disconnect(True)
            End Sub
            Public Sub Dispose() Implements IDisposable.Dispose
                Try
                    Disconnect()
                Catch ex As Exception ' the connection is gone anyway
                End Try
                client.Dispose()
            End Sub
        End Class
    End Namespace

End Namespace
