''' <summary>
''' Drives the sign-in window through its named controls as a user would, then checks the label and
''' button states it leaves and the UserID value under HKEY_CURRENT_USER\Software\symeRa. Each test
''' signs in with a fresh address, so the account store kept between runs never already holds it.
''' Checks that need a fresh write first reset the stored id to 0.
''' </summary>
Public Class frmSignInTests

    ''' <summary>
    ''' Opens the sign-in window as the program does, types both fields and clicks Sign In.
    ''' </summary>
    Private Shared Function signIn(ByVal email As String, ByVal password As String) As frmSignIn
        Dim form As New frmSignIn()
        form.Show()
        form.Controls("txtEmail").Text = email
        form.Controls("txtPassword").Text = password
        CType(form.Controls("cmdSignIn"), Button).PerformClick()
        Return form
    End Function

    Private Shared Property savedUserID() As Integer
        Get
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\symeRa")
                ' A missing UserID value reads as 0 through CInt(Nothing), but the key itself must
                ' already exist.
                Return CInt(key.GetValue("UserID"))
            End Using
        End Get
        Set(ByVal value As Integer)
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\symeRa")
                key.SetValue("UserID", value)
            End Using
        End Set
    End Property

    Private Shared Function newEmail() As String
        ' Format "N" gives 32 hex digits with no hyphens, so each call yields an address with no
        ' account yet.
        Return Guid.NewGuid().ToString("N") & "@example.com"
    End Function

    <Fact>
    Public Sub NewEmailRegistersAndSavesItsId()
        Dim email As String = newEmail()
        Using form As frmSignIn = signIn(email, "secret")
            Assert.StartsWith("Registration successful", form.Controls("lblMessage").Text)
            Assert.False(form.Controls("cmdSignIn").Enabled)
            Assert.Equal("Close", form.Controls("cmdCancel").Text)
            Assert.True(savedUserID > 0)
            ' The id saved at registration must equal what the account store returns for the same
            ' email and password.
            Assert.Equal(savedUserID, New rewardTagGenerator.clsGenerator().validateUser(email, "secret"))
        End Using
    End Sub

    <Fact>
    Public Sub SameAccountSignsInWithTheSameId()
        Dim email As String = newEmail()
        Dim registeredID As Integer
        Using form As frmSignIn = signIn(email, "secret")
            registeredID = savedUserID
        End Using
        ' Clearing the id first means the equality below proves this second sign-in wrote it
        ' again.
        savedUserID = 0
        Using form As frmSignIn = signIn(email, "secret")
            Assert.StartsWith("You have successfully logged into", form.Controls("lblMessage").Text)
            Assert.Equal("Close", form.Controls("cmdCancel").Text)
            Assert.Equal(registeredID, savedUserID)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordGetsThePasswordMessageAndSavesNothing()
        Dim email As String = newEmail()
        signIn(email, "secret").Dispose()
        savedUserID = 0
        Using form As frmSignIn = signIn(email, "wrong")
            Assert.StartsWith("The password provided does not match", form.Controls("lblMessage").Text)
            Assert.True(form.Controls("cmdSignIn").Enabled)
            ' Still 0 from the reset above, so the rejected sign-in saved no id.
            Assert.Equal(0, savedUserID)
        End Using
    End Sub
End Class
