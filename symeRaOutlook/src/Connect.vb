Imports Extensibility
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Redemption
Imports rewardTagGenerator

''' <summary>
''' COM registration and Outlook's add-in list refer to this GUID and ProgId. Changing either makes
''' the add-in a different registered component.
''' </summary>
<GuidAttribute("5D67A8E0-615D-499d-8910-C7828CA5F71F"), _
ProgIdAttribute("symeRaOutlook.Connect")> _
Public Class Connect

    Implements Extensibility.IDTExtensibility2

    ''' <summary>
    ''' WithEvents hooks ItemSend as soon as OnConnection assigns the application object.
    ''' </summary>
    Public WithEvents m_olOutlook As Outlook9.Application
    Dim addInInstance As Object
    ''' <summary>
    ''' A Declare without Unicode or Auto marshals the string as ANSI, which matches the A entry
    ''' point.
    ''' </summary>
    Public Declare Sub OutputDebugStringAPI Lib "kernel32" Alias "OutputDebugStringA" (ByVal lpOutputString As String)
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown

    End Sub
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate

    End Sub
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

    End Sub
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection

        '*******************************************************************************************
        'COMPLETE DISCONNECT... WHEN OUTLOOK IS READY TO REMOVE AN ADD-IN TO THE APPLICATION
        '*******************************************************************************************
        writeDebug("Outlook Disconnect Start 1")
        'DISPOSE OF OBJECTS
        Marshal.ReleaseComObject(addInInstance)


        'DISPOSE OBJECTS
        writeDebug("Outlook Disconnect Start 2")
        Marshal.ReleaseComObject(m_olOutlook)

        'COLLECT OBJECTS
        writeDebug("Outlook Disconnect Start 3")
        ' Collecting and then waiting for finalizers lets leftover runtime wrappers release their
        ' COM references before Outlook finishes unloading the add-in.
        GC.Collect()

        'FINALIZE OBJECTS
        writeDebug("Outlook Disconnect Start 4")
        GC.WaitForPendingFinalizers()

        writeDebug("Outlook Disconnect Complete")

    End Sub
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        writeDebug("Outlook Connect Start")
        '***************************************************************************************
        'THIS NEEDS TO HAPPEN, CONNECTION MADE, ON STARTUP
        '******************************************************
        'instantiate the outlook session... the application is the outlook object
        '******************************************************
        m_olOutlook = CType(application, Outlook9.Application)
        '*****************************************************************************************
        'PROPERLY DISPOSE OF OBJECT WHEN NOT NEEDED
        '*****************************************************************************************
        addInInstance = addInInst
        writeDebug("Outlook Connect Complete")

    End Sub
    ''' <summary>
    ''' Cancel is never set here, so the send always goes ahead whether or not a tag was added.
    ''' </summary>
    Private Sub m_olOutlook_ItemSend(ByVal Item As Object, ByRef Cancel As Boolean) Handles m_olOutlook.ItemSend
        Dim objMessage As SafeMailItem = New SafeMailItem
        Dim rewardTagCreator As New clsGenerator
        ' If reading BodyFormat below fails, this default of 1 sends the message down the
        ' plain-text branch.
        Dim intFormat As Integer = 1

        writeDebug("Got Item Send")
        ' This is an exact string match, so any other message class is sent unchanged with no tag.
        If Item.MessageClass = "IPM.Note" Then
            'SET THE OBJECT TO THE SEND OBJECT
            objMessage.Item = Item
            writeDebug("Item Class is: " & objMessage.MessageClass)
            Try
                intFormat = objMessage.BodyFormat
                writeDebug("Format Class is : " & intFormat)
            Catch ex As Exception
                writeDebug("Cant determine Format Class")
            End Try

            If intFormat = 2 Then
                Dim strNewBody As String
                Dim rewardTag As String
                rewardTag = rewardTagCreator.generaterewardTag(getFromAddress, getToAddress(Item), objMessage.HTMLBody, "html", "1")

                'Remove the last two characters at the end to allow for additional HTML to be added
                strNewBody = objMessage.HTMLBody.Substring(0, Len(objMessage.HTMLBody) - 2)
                ' The new body is written to the Outlook item itself. The SafeMailItem is only
                ' ever read from.
                Item.HTMLBody = strNewBody & rewardTag
            ElseIf intFormat = 3 Then
                'We have a RTF email... do nothing
            ElseIf intFormat = 1 Then
                Dim rewardTag As String
                ' For example, a body of "Hi" becomes "Hi", two CRLF pairs, then the tag.
                rewardTag = rewardTagCreator.generaterewardTag(getFromAddress, getToAddress(objMessage), objMessage.Body, "text", "1")


                'I dont believe you can read the HTML value when the email is 
                ' a text format... it is what it is  TO error out UNLESS its zero length
                Item.Body = objMessage.Body & vbCrLf & vbCrLf & rewardTag

            Else
                'We have an unknown format... do nothing
            End If

        End If
        Marshal.ReleaseComObject(objMessage)
        objMessage = Nothing

    End Sub
    Public Function getFromAddress() As String
        Try
            '****************************************************************************************
            'GRAB THE FROM ADDRESS
            '****************************************************************************************
            'GRAB THE REDEMPTION OBJECT TO GET THE FROM ADDRESS
            Dim objSession As RDOSession = New RDOSession
            writeDebug("from: getting mapi object")
            '*********************************************************************************************
            ' MAKE SURE RDO USES THE SAME IMPLEMENTATION AS THIS OUTLOOK PROFILE
            ' IF RDO IS ENABLED... ITS UN BEKNOWN WHY THIS DOESNT ALWAYS WORK... BUT IT APPEARS SOME TIMES
            'THAT IT DOES NOT.... A HACK IS TO AUTO LOGON
            '********************************************************************************************
            If Left(m_olOutlook.Version, 2) = "9." Then
                objSession.Logon()
            Else
                '********************************************************************************************
                'SET REDEMPTION LINK
                '********************************************************************************************
                objSession.MAPIOBJECT = m_olOutlook.Session.MAPIOBJECT
            End If
            '******************************************************************************************
            'GRAB THE FROM ADDRESS
            '******************************************************************************************
            writeDebug("from: getting smtp address")
            Dim strFromAddress As String = objSession.CurrentUser.smtpaddress
            writeDebug("from: smtp address is " & strFromAddress)
            If Left(m_olOutlook.Version, 2) = "9." Then objSession.Logoff()
            Marshal.ReleaseComObject(objSession)
            objSession = Nothing
            getFromAddress = strFromAddress
            '*******************************************************************************************

            '*******************************************************************************************
        Catch ex As Exception
            ' On any failure the function returns Nothing, and the tag generator receives that as
            ' the from address.
            writeDebug("error getting from " & ex.ToString)
        End Try
    End Function
    Public Function getToAddress(ByVal objMsg As Object) As String
        Dim objSession As RDOSession = Nothing
        Dim objMessage As SafeMailItem = Nothing
        Try

            '*************************************************************************************************
            'CHECK MAILCLASS
            '*************************************************************************************************
            'SET REDMPTION MODULES
            '**************************************************************************************************
            objSession = New RDOSession
            objMessage = New SafeMailItem
            '***************************************************************************************************
            'GRAB OUTLOOK OBJECT SO "TO" INFORMATION CHANGED IN THE TO ADDRESS
            ' CAN BE
            '****************************************************************************************************
            objMsg.save()
            ' The save above must come first so the wrapper reads the recipients as they stand in
            ' the compose window.
            objMessage.Item = objMsg
            '******************************************************************************************************
            'GRAB THE TO ADDRESS
            '******************************************************************************************************
            writeDebug("get from address")
            ' Only the first recipient is used, and the collection is 1-based. With no recipients
            ' this throws, and the function returns Nothing through the catch below.
            Dim strToAddress As String = objMessage.Recipients(1).Address
            writeDebug("got to address: " & strToAddress)
            '*******************************************************************************************************
            ' IF TO ADDRESS IS NOT AN SMTP ADDRESS... TRY TO RESOLVE IT
            '*******************************************************************************************************
            If strToAddress = "" Or IsNothing(strToAddress) Or InStr(strToAddress, "@") < 1 Then
                '*********************************************************************************
                'LOGON TO MAPI
                '*********************************************************************************
                'IF ROLL BACK IS ENABLED, MUST HAVE A SESSION OBJECT READY
                '********************************************************************************
                If Left(m_olOutlook.Version, 2) = "9." Then objSession.Logon()
                '********************************************************************************
                'SET REDEMPTION LINK
                '*********************************************************************************
                objSession.MAPIOBJECT = m_olOutlook.Session.MAPIOBJECT
                '*************************************************************************************
                'GRAB EMAIL ADDRESS
                '*************************************************************************************
                writeDebug("TRYING TO RESOLVE ADDRESS")
                ' This path is taken only when the first recipient's address is empty or has no
                ' "@". The value is then read from a property of that recipient's address entry.
                strToAddress = objSession.GetAddressEntryFromID(objMessage.Recipients(1).AddressEntry.ID).fields(972947486)
                writeDebug("RESOLVED ADDRESS is : " & strToAddress)
                '****************************************************************************
                ' LOG OFF
                '****************************************************************************
                If Left(m_olOutlook.Version, 2) = "9." Then objSession.Logoff()
            End If
            If Not IsNothing(objMessage) Then
                writeDebug("Releasing object info getToAddress")
                Marshal.ReleaseComObject(objMessage)
            End If
            If Not IsNothing(objSession) Then
                writeDebug("Releasing object info getToAddress")
                Marshal.ReleaseComObject(objSession)
            End If

            'FUNCTION RETURN CLAUSE
            '******************************************************************************
            getToAddress = strToAddress
            '******************************************************************************


            '****************************************************************************

        Catch ex As Exception
            ' Any failure here leaves the result as Nothing, which is passed on as the to address.
            writeDebug(ex.ToString)
            ' The failure skipped the log off and the releases above.
            If Not IsNothing(objSession) AndAlso objSession.LoggedOn AndAlso Left(m_olOutlook.Version, 2) = "9." Then objSession.Logoff()
            If Not IsNothing(objMessage) AndAlso Marshal.IsComObject(objMessage) Then Marshal.ReleaseComObject(objMessage)
            If Not IsNothing(objSession) AndAlso Marshal.IsComObject(objSession) Then Marshal.ReleaseComObject(objSession)
        End Try
    End Function
    ''' <summary>
    ''' The registry is read on every call, so turning Debug on or off takes effect without
    ''' restarting Outlook.
    ''' </summary>
    Function writeDebug(ByVal strMessage As String)
        '*********************************************************************************
        'GRAB LOGGING FROM REGISTRY  to WRITE TO LOGFILE
        '*********************************************************************************
        If getRegSetting("Debug") <> "" Then
            '****************************************************************************
            ' OUTPUT MESSAGE STRING
            OutputDebugStringAPI(strMessage)
        End If
    End Function
    ''' <summary>
    ''' The result is an untyped Object. A missing key or value, or any registry error, leaves it
    ''' Nothing, which counts as empty in writeDebug, so debug output stays off.
    ''' </summary>
    Function getRegSetting(ByVal strName As String)
        Try
            Dim RegKey As RegistryKey = Registry.CurrentUser
            RegKey = RegKey.OpenSubKey("Software\symeRa", True)
            getRegSetting = RegKey.GetValue(strName)
            RegKey.Close()
        Catch ex As Exception
        End Try
    End Function
End Class
