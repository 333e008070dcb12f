Public Class ConnectTests

    ''' <summary>
    ''' Connects the add-in as Outlook does, then sends one mail item to bob@example.com.
    ''' </summary>
    Private Shared Function send(ByVal messageClass As String, ByVal format As Integer, ByVal body As String) As Outlook9.MailItem
        Dim outlook As New Outlook9.Application("12.0", "alice@example.com")
        Dim addIn As New symeRaOutlook.Connect()
        addIn.OnConnection(outlook, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, Nothing)
        Dim item As New Outlook9.MailItem(outlook) With {.MessageClass = messageClass, .BodyFormat = format}
        If format = 2 Then item.HTMLBody = body Else item.Body = body
        item.Recipients.Add("bob@example.com")
        item.Send()
        Return item
    End Function

    ''' <summary>
    ''' Under Mono the add-in's address look-ups end in their Catch (Marshal.ReleaseComObject refuses
    ''' plain objects), so the tag carries no addresses.
    ''' </summary>
    Private Shared Function tag(ByVal format As String) As String
        Return New rewardTagGenerator.clsGenerator().generaterewardTag(Nothing, Nothing, "", format, "1")
    End Function

    <Fact>
    Public Sub HtmlMailLosesItsLastTwoCharactersThenGetsTheTag()
        Assert.Equal("<p>Hi</p>" & tag("html"), send("IPM.Note", 2, "<p>Hi</p>" & vbCrLf).HTMLBody)
    End Sub

    <Fact>
    Public Sub PlainMailGetsTwoLineBreaksThenTheTag()
        Assert.Equal("Hi" & vbCrLf & vbCrLf & tag("text"), send("IPM.Note", 1, "Hi").Body)
    End Sub

    ''' <summary>
    ''' The key is named as the add-in names it: under Mono, a key opened by another name is a copy of
    ''' its own in this process, which doesn't see what the other wrote.
    ''' </summary>
    <Fact>
    Public Sub WithDebugSetTheMailIsStillTagged()
        Using settings As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\symeRa")
            settings.SetValue("Debug", "1")
        End Using
        Try
            Assert.Equal("<p>Hi</p>" & tag("html"), send("IPM.Note", 2, "<p>Hi</p>" & vbCrLf).HTMLBody)
        Finally
            Using settings As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\symeRa")
                settings.DeleteValue("Debug")
            End Using
        End Try
    End Sub

    <Theory>
    <InlineData("IPM.Note", 3)>
    <InlineData("IPM.Appointment", 1)>
    Public Sub RtfMailAndOtherMessageClassesAreSentUnchanged(ByVal messageClass As String, ByVal format As Integer)
        Assert.Equal("Hi", send(messageClass, format, "Hi").Body)
    End Sub
End Class
