' STAND-IN for Microsoft Outlook's interop assembly (Microsoft.Office.Interop.Outlook). There is no
' Outlook and no COM on these machines: Send writes a real .eml message, attachment included,
' through System.Net.Mail's pickup directory into the outbox folder named below. Only the members
' that the program calls exist.
Imports System.IO
Imports System.Net.Mail

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum
    Public Enum OlMailRecipientType
        olTo = 1
    End Enum
    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    Public Class Application
        ''' <summary>The outbox: each sent mail lands here as an .eml file.</summary>
        Public Shared OutboxFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "simplifY outbox")

        Public ReadOnly Property Session As New [NameSpace]

        ''' <summary>
        ''' ItemType is ignored and a MailItem always comes back, unlike Outlook, which creates an
        ''' item of the requested type.
        ''' </summary>
        Public Function CreateItem(ItemType As OlItemType) As Object
            Return New MailItem
        End Function
    End Class

    Public Class [NameSpace]
        Public ReadOnly Property Accounts As New Accounts
    End Class

    Public Class Accounts
        ''' <summary>This machine's one mail account.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Account
            Get
                ' Every index gives a new account with the same address, unlike Outlook, where the
                ' index picks one of the profile's accounts and an index out of range throws.
                Return New Account With {.SmtpAddress = Environment.UserName & "@localhost"}
            End Get
        End Property
    End Class

    Public Class Account
        Public Property SmtpAddress As String
    End Class

    Public Class Recipient
        Public Property Address As String
        Public Property Type As OlMailRecipientType = OlMailRecipientType.olTo
    End Class

    Public Class Recipients
        Friend List As New List(Of Recipient)
        Public Function Add(Name As String) As Recipient
            Dim r As New Recipient With {.Address = Name}
            List.Add(r)
            Return r
        End Function
    End Class

    Public Class Attachments
        Friend Files As New List(Of String)
        Public Function Add(Source As Object) As Object
            Files.Add(CStr(Source))
            Return Source
        End Function
    End Class

    Public Class MailItem
        Public Property Subject As String
        Public Property Body As String
        Public Property Importance As OlImportance = OlImportance.olImportanceNormal
        Public Property SendUsingAccount As Account
        Public ReadOnly Property Recipients As New Recipients
        Public ReadOnly Property Attachments As New Attachments

        Public Sub Send()
            Using m As New MailMessage()
                m.From = New MailAddress(If(SendUsingAccount?.SmtpAddress, Environment.UserName & "@localhost"))
                For Each r In Recipients.List
                    m.To.Add(r.Address)
                Next
                m.Subject = Subject
                m.Body = If(Body, "")
                m.Priority = If(Importance = OlImportance.olImportanceHigh, MailPriority.High, If(Importance = OlImportance.olImportanceLow, MailPriority.Low, MailPriority.Normal))
                For Each f In Attachments.Files
                    m.Attachments.Add(New Attachment(f))
                Next
                Directory.CreateDirectory(Application.OutboxFolder)
                Using c As New SmtpClient("localhost") With {.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = Application.OutboxFolder}
                    c.Send(m)
                End Using
            End Using
        End Sub
    End Class
End Namespace
