' Stand-in for the Redemption library, which reads Outlook items and the MAPI profile behind
' Outlook's back and can't be had here. It reads them from the Outlook9 stand-in.
Public Class SafeMailItem
    ''' <summary>
    ''' The Outlook item that the other members read.
    ''' </summary>
    Public Property Item As Object

    Public ReadOnly Property MessageClass As String
        Get
            Return Item.MessageClass
        End Get
    End Property

    Public ReadOnly Property BodyFormat As Integer
        Get
            Return Item.BodyFormat
        End Get
    End Property

    Public ReadOnly Property Body As String
        Get
            Return Item.Body
        End Get
    End Property

    Public ReadOnly Property HTMLBody As String
        Get
            Return Item.HTMLBody
        End Get
    End Property

    ''' <summary>
    ''' Numbered from 1; each recipient has Address and AddressEntry.ID.
    ''' </summary>
    Public ReadOnly Property Recipients As Object
        Get
            Return Item.Recipients
        End Get
    End Property

    ''' <summary>
    ''' Saves the wrapped item.
    ''' </summary>
    Public Sub Save()
        Item.Save()
    End Sub
End Class

Public Class RDOSession
    ''' <summary>
    ''' The MAPI profile the session works in.
    ''' </summary>
    Public Property MAPIOBJECT As Object

    ''' <summary>
    ''' Logs on to the default profile.
    ''' </summary>
    Public Sub Logon()
        MAPIOBJECT = Outlook9.MAPIProfile.DefaultProfile
    End Sub

    Public Sub Logoff()
        MAPIOBJECT = Nothing
    End Sub

    Public ReadOnly Property LoggedOn As Boolean
        Get
            Return MAPIOBJECT IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CurrentUser As RDOAddressEntry
        Get
            Return New RDOAddressEntry(CType(MAPIOBJECT, Outlook9.MAPIProfile).SMTPAddress)
        End Get
    End Property

    Public Function GetAddressEntryFromID(ByVal id As String) As RDOAddressEntry
        Return New RDOAddressEntry(CType(MAPIOBJECT, Outlook9.MAPIProfile).AddressBook(id))
    End Function
End Class

Public Class RDOAddressEntry
    ''' <summary>
    ''' PR_SMTP_ADDRESS, the MAPI property that holds the entry's SMTP address.
    ''' </summary>
    Private Const PR_SMTP_ADDRESS As Integer = &H39FE001E

    Public ReadOnly Property SMTPAddress As String

    Friend Sub New(ByVal smtpAddress As String)
        Me.SMTPAddress = smtpAddress
    End Sub

    ''' <summary>
    ''' The value of the MAPI property propTag; only PR_SMTP_ADDRESS is held.
    ''' </summary>
    Public Function Fields(ByVal propTag As Integer) As Object
        If propTag = PR_SMTP_ADDRESS Then Return SMTPAddress
        Return Nothing
    End Function
End Class
