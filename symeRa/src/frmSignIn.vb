' Signs a user in, or registers them, by sending the typed email and password to a generator
' object. The returned code decides the message, and a valid ID is stored with saveRegSetting.
' After success, sign-in is disabled and Cancel becomes Close, so the dialog can only be
' dismissed.
Partial Public Class frmSignIn
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdSignIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSignIn.Click
        Try
            Dim ReturnedID As Integer
            Dim generator As New rewardTagGenerator.clsGenerator()

            ' Both fields need at least four characters before anything is sent; focus returns to
            ' the email box.
            If Me.txtEmail.Text.Length < 4 Or Me.txtPassword.Text.Length < 4 Then
                MsgBox("Email address and password must both be at least 4 characters long.  Please fix before signing in.")
                Me.txtEmail.Focus()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The branches below read -1 as an unknown email, -2 as a wrong password, and every
            ' other value as the user's ID.
            ReturnedID = CInt(generator.validateUser(Me.txtEmail.Text, Me.txtPassword.Text))

            If ReturnedID = -1 Then
                'this user is new, register them
                ReturnedID = CInt(generator.registerUser(Me.txtEmail.Text, Me.txtPassword.Text))
                ' A registration result of zero or below counts as failure, so nothing is saved
                ' and sign-in stays enabled for a retry.
                If ReturnedID <= 0 Then
                    Me.lblMessage.Text = "Unable to register at this time.  Please try again later or contact support."
                Else
                    Call saveRegSetting("UserID", ReturnedID)
                    Me.lblMessage.Text = "Registration successful. You are now ready to start using SymeRa."
                    Me.cmdCancel.Text = "Close"
                    Me.cmdSignIn.Enabled = False
                End If
            ElseIf ReturnedID = -2 Then
                Me.lblMessage.Text = "The password provided does not match the one we have on file. If you forgot your password, click the link above to have it emailed to you."
            Else
                Call saveRegSetting("UserID", ReturnedID)
                Me.lblMessage.Text = "You have successfully logged into your SymeRa account. You are now ready to start using SymeRa."
                Me.cmdCancel.Text = "Close"
                Me.cmdSignIn.Enabled = False
            End If

            ' The cursor is reset here and in the Catch, so an exception never leaves the wait
            ' cursor showing.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.lblMessage.Text = "There was an error while registering.  Please try again later or contact support: " & ex.ToString
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lnkForgot_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkForgot.LinkClicked
        System.Diagnostics.Process.Start("http://www.symera.com/forgot")
    End Sub

    Private Sub frmSignIn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With this set, pressing Enter in either text box runs the sign-in handler.
        Me.AcceptButton = Me.cmdSignIn
    End Sub
End Class
