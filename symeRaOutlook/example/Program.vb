' Does Outlook's part for the add-in, on the Outlook9 stand-in: builds the Application for a user,
' creates the add-in by its ProgId and connects it, sends one mail item, prints the item's body
' afterwards and disconnects the add-in.
Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length <> 6 Then
            Console.Error.WriteLine("usage: OutlookHost.exe VERSION USER-ADDRESS MESSAGE-CLASS FORMAT BODY RECIPIENT")
            Console.Error.WriteLine("  FORMAT: 1 plain, 2 HTML, 3 RTF; RECIPIENT: an address, or NAME=ADDRESS for an address-book entry")
            Return 2
        End If
        Dim outlook As New Outlook9.Application(args(0), args(1))
        Dim addIn As Extensibility.IDTExtensibility2 = CreateObject("symeRaOutlook.Connect")
        addIn.OnConnection(outlook, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, Nothing)

        Dim item As New Outlook9.MailItem(outlook) With {.MessageClass = args(2), .BodyFormat = CInt(args(3))}
        If item.BodyFormat = 2 Then item.HTMLBody = args(4) Else item.Body = args(4)
        Dim entry As String() = args(5).Split("="c)
        If entry.Length = 2 Then
            item.Recipients.Add(entry(0), outlook.Session.MAPIOBJECT.AddAddressEntry(entry(1)))
        Else
            item.Recipients.Add(args(5))
        End If
        item.Send()
        Console.WriteLine(If(item.BodyFormat = 2, item.HTMLBody, item.Body))

        Try
            addIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Nothing)
        Catch ex As Exception
            Console.Error.WriteLine("add-in threw " & ex.GetType().ToString() & ": " & ex.Message)
        End Try
        Return 0
    End Function
End Module
