' Stand-in for the MAPI mail controls (namespace AxMSMAPI) and the default mail client behind them,
' which can't be had here. Send puts the composed message, as a standard .eml file, into the
' folder Outbox under the working directory.
Imports System.ComponentModel
Imports System.Net.Mail

Namespace AxMSMAPI

    Public Class AxMAPISession
        Inherits Control
        Implements ISupportInitialize

        Private Shared LastId As Integer

        Public Sub New()
            Visible = False
        End Sub

        Public Property OcxState As AxHost.State
        Public Property SessionID As Integer

        Public Sub SignOn()
            LastId += 1
            SessionID = LastId
        End Sub

        Public Sub SignOff()
            SessionID = 0
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class AxMAPIMessages
        Inherits Control
        Implements ISupportInitialize

        Public Sub New()
            Visible = False
        End Sub

        Public Property OcxState As AxHost.State
        Public Property SessionID As Integer
        Public Property RecipAddress As String = ""
        Public Property AddressResolveUI As Boolean
        Public Property MsgSubject As String = ""
        Public Property MsgNoteText As String = ""
        Public Property AttachmentPathName As String = ""

        Public Sub Compose()
            RecipAddress = "" : MsgSubject = "" : MsgNoteText = "" : AttachmentPathName = ""
        End Sub

        ''' <summary>
        ''' Only checks that RecipAddress parses as a mail address, throwing if it does not, and
        ''' ignores AddressResolveUI; MAPI resolves the name against the address book.
        ''' </summary>
        Public Sub ResolveName()
            Dim a As New MailAddress(RecipAddress)
        End Sub

        ''' <summary>
        ''' DialogFlag is ignored here, whereas the MAPI control shows the mail client's send dialog
        ''' when it is True.
        ''' </summary>
        Public Sub Send(Optional ByVal DialogFlag As Boolean = False)
            If SessionID = 0 Then Throw New InvalidOperationException("No mail session is signed on.")
            Dim outbox As String = IO.Path.Combine(Environment.CurrentDirectory, "Outbox")
            IO.Directory.CreateDirectory(outbox)
            Using msg As New MailMessage(New MailAddress("reconciliation@localhost"), New MailAddress(RecipAddress))
                msg.Subject = MsgSubject
                msg.Body = MsgNoteText
                If AttachmentPathName <> "" Then msg.Attachments.Add(New Attachment(AttachmentPathName))
                Dim client As New SmtpClient With {.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = outbox}
                client.Send(msg)
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
