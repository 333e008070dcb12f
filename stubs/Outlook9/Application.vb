' Stand-in for Outlook's object model (Outlook9), the host that loads the add-in, which can't be
' had here. The host's part builds the Application for a profile, makes mail items and sends them.
Public Class Application
    Public ReadOnly Property Version As String
    Public ReadOnly Property Session As [NameSpace]

    Public Event ItemSend(ByVal Item As Object, ByRef Cancel As Boolean)

    ''' <summary>
    ''' The profile of the user whose address is smtpAddress becomes the default MAPI profile.
    ''' </summary>
    Public Sub New(ByVal version As String, ByVal smtpAddress As String)
        Me.Version = version
        Session = New [NameSpace](New MAPIProfile(smtpAddress))
        MAPIProfile.DefaultProfile = Session.MAPIOBJECT
    End Sub

    ''' <summary>
    ''' Raises ItemSend as a send does. Like the COM boundary, what a handler throws is printed to
    ''' stderr. False when a handler cancelled the send.
    ''' </summary>
    Friend Function Send(ByVal item As MailItem) As Boolean
        Dim cancel As Boolean = False
        Try
            RaiseEvent ItemSend(item, cancel)
        Catch ex As Exception
            Console.Error.WriteLine("handler threw " & ex.GetType().ToString() & ": " & ex.Message)
        End Try
        Return Not cancel
    End Function
End Class

Public Class [NameSpace]
    Public ReadOnly Property MAPIOBJECT As MAPIProfile

    Friend Sub New(ByVal profile As MAPIProfile)
        MAPIOBJECT = profile
    End Sub
End Class

''' <summary>
''' The MAPI profile: the current user's SMTP address and the address book, whose entries map an
''' entry ID to an SMTP address.
''' </summary>
Public Class MAPIProfile
    Public Shared Property DefaultProfile As MAPIProfile
    Public ReadOnly Property SMTPAddress As String
    Public ReadOnly Property AddressBook As New Dictionary(Of String, String)

    Public Sub New(ByVal smtpAddress As String)
        Me.SMTPAddress = smtpAddress
    End Sub

    Public Function AddAddressEntry(ByVal smtpAddress As String) As AddressEntry
        Dim entry As New AddressEntry With {.ID = "EntryID" & (AddressBook.Count + 1)}
        AddressBook.Add(entry.ID, smtpAddress)
        Return entry
    End Function
End Class

Public Class MailItem
    Private ReadOnly application As Application

    Public Property MessageClass As String = "IPM.Note"
    ''' <summary>
    ''' 1 plain text, 2 HTML, 3 RTF.
    ''' </summary>
    Public Property BodyFormat As Integer = 1
    Public Property Body As String = ""
    Public Property HTMLBody As String = ""
    Public ReadOnly Property Recipients As New Recipients

    Public Sub New(ByVal application As Application)
        Me.application = application
    End Sub

    ''' <summary>
    ''' Items are kept in memory here, so there is nothing to write.
    ''' </summary>
    Public Sub Save()
    End Sub

    Public Function Send() As Boolean
        Return application.Send(Me)
    End Function
End Class

''' <summary>
''' Numbered from 1, as Outlook's collections are.
''' </summary>
Public Class Recipients
    Private ReadOnly list As New List(Of Recipient)

    Default Public ReadOnly Property Item(ByVal index As Integer) As Recipient
        Get
            Return list(index - 1)
        End Get
    End Property

    Public Function Add(ByVal address As String, Optional ByVal entry As AddressEntry = Nothing) As Recipient
        Dim recipient As New Recipient With {.Address = address, .AddressEntry = entry}
        list.Add(recipient)
        Return recipient
    End Function
End Class

Public Class Recipient
    Public Property Address As String
    Public Property AddressEntry As AddressEntry
End Class

Public Class AddressEntry
    Public Property ID As String
End Class
