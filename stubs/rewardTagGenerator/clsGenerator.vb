' Stand-in for the client of the account and tag service, which can't be had here. Accounts are
' kept between runs in accounts.txt under the user's application-data folder, one
' "id<TAB>email<TAB>password hash" line each; tags are built from the UserID that sign-in saved.
Public Class clsGenerator

    Private ReadOnly accountsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "symeRa", "accounts.txt")

    ''' <summary>
    ''' -1 for an unknown email, -2 for a wrong password, else the account's user id.
    ''' </summary>
    Public Function validateUser(ByVal email As String, ByVal password As String) As Integer
        For Each account As String() In readAccounts()
            If String.Equals(account(1), email, StringComparison.OrdinalIgnoreCase) Then
                If account(2) = hashPassword(password) Then Return CInt(account(0))
                Return -2
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' A new user id for a new email; 0 when the email already has an account.
    ''' </summary>
    Public Function registerUser(ByVal email As String, ByVal password As String) As Integer
        Dim lastID As Integer = 0
        For Each account As String() In readAccounts()
            If String.Equals(account(1), email, StringComparison.OrdinalIgnoreCase) Then Return 0
            lastID = Math.Max(lastID, CInt(account(0)))
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(accountsFile))
        File.AppendAllText(accountsFile, (lastID + 1) & vbTab & email & vbTab & hashPassword(password) & vbLf)
        Return lastID + 1
    End Function

    ''' <summary>
    ''' source is "1" from the Outlook add-in and "2" from the Outlook Express plug-in.
    ''' </summary>
    Public Function generaterewardTag(ByVal fromAddress As String, ByVal toAddress As String, ByVal body As String, ByVal format As String, ByVal source As String) As String
        Dim userKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\symeRa")
        Dim userID As Object = Nothing
        If userKey IsNot Nothing Then userID = userKey.GetValue("UserID")
        Dim line As String = "SymeRa reward tag: user " & userID & ", from " & fromAddress & " to " & toAddress & ", source " & source
        If format = "html" Then Return "<p class=""symeRaTag"">" & Net.WebUtility.HtmlEncode(line) & "</p>"
        Return line
    End Function

    Private Function readAccounts() As List(Of String())
        Dim accounts As New List(Of String())
        If File.Exists(accountsFile) Then
            For Each line As String In File.ReadAllLines(accountsFile)
                If line <> "" Then accounts.Add(line.Split(ControlChars.Tab))
            Next
        End If
        Return accounts
    End Function

    Private Shared Function hashPassword(ByVal password As String) As String
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(password)))
        End Using
    End Function
End Class
