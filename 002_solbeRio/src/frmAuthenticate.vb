''' <summary>
''' Drives a sign-in dialog with three actions against a remote SOAP service: login,
''' forgotten-password request and password change, plus a demo choice and quit. Each server action
''' first validates the boxes, then probes the website with websiteAvailable, then calls the service
''' with a five-second timeout and reports progress and results through setlabeltext on lblStatus. A
''' successful or fallback login, or the demo choice, sets the shared strAuthString and
''' boolDemoVersion values and hides the form so the caller can read them. The saved email in
''' MySettings prefills every email box on load and is rewritten after a successful login.
''' </summary>
Public Class frmAuthenticate
    Dim lastChecked As DateTime

    Private Sub frmAuthenticate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MySettings may be Nothing or hold an empty email, and in either case the boxes keep
        ' their designer text.
        If MySettings IsNot Nothing Then
            ' The same saved address goes into the login, change-password and forgot-password
            ' email boxes so the user need not retype it.
            If MySettings.myEmail <> "" Then
                txtEmail.Text = MySettings.myEmail
                txtEmailCP.Text = MySettings.myEmail
                txtEmailForgot.Text = MySettings.myEmail
            End If
        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        End
    End Sub

    Private Sub btnDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDemo.Click
        strAuthString = "Demo version"
        boolDemoVersion = True
        ' Hiding rather than closing keeps the form object alive, and the caller reads the demo
        ' flag and auth string set here.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, so the status label shows only one
    ''' message: empty email, then missing "@" or ".", then a MailAddress parse failure, then an
    ''' empty password.
    ''' </summary>
    Private Function checkEmailPwd(ByVal txtE As TextBox, ByVal txtP As TextBox) As Boolean
        Dim email As String = txtE.Text.Trim

        If email = "" Then
            setlabeltext(lblStatus, "Please enter your email address", Color.Red, Color.White)
            Return False
        End If
        ' Or evaluates both sides, and either missing character rejects the address, so "a@b"
        ' fails for lacking a dot and "a.b" fails for lacking an at sign.
        If Not email.Contains("@") Or Not email.Contains(".") Then
            setlabeltext(lblStatus, "Please enter a valid email address", Color.Red, Color.White)
            Return False
        End If
        Try
            ' The MailAddress constructor throws on malformed input such as "@x.com", which passes
            ' the character test above, so the instance is built only as a format check.
            Dim temp As New System.Net.Mail.MailAddress(email)
        Catch ex As Exception
            setlabeltext(lblStatus, "Please enter a valid email address", Color.Red, Color.White)
            Return False
        End Try
        If txtP.Text.Trim = "" Then
            setlabeltext(lblStatus, "Please enter your password", Color.Red, Color.White)
            Return False
        End If
        Return True

    End Function
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        If Not checkEmailPwd(txtEmail, txtPwd) Then
            Exit Sub
        End If
        emailAdd = txtEmail.Text.Trim
        ' The email is stored in emailAdd before any network work, because each login outcome
        ' below builds strAuthString from it.
        setlabeltext(lblStatus, "Connecting to server, please wait...", Color.Red, Color.Yellow)

        '' check to see if the website is live
        If websiteAvailable("http://www.licensing-portal.example") = False Then
            strAuthString = "Logged In as " & emailAdd & "**" '' does not check the authorisation
            boolDemoVersion = False
            Me.Hide()
            Exit Sub
        End If

        Dim answer As String
        Try
            Dim myClient As New renmeVex.renmeVexServiceSoapClient
            myClient.InnerChannel.OperationTimeout = New TimeSpan(0, 0, 5)  '' 5 second time out
            setlabeltext(lblStatus, "Logging in, please wait...", Color.Red, Color.Yellow)
            ' A timeout or any service fault throws here and lands in the Catch below.
            answer = myClient.login(txtEmail.Text.Trim, txtPwd.Text.Trim)
            myClient.Close()

            ' Only the exact reply "success" logs in; the settings are saved with the email so the
            ' next load prefills it.
            If answer = "success" Then
                strAuthString = "Logged In as " & emailAdd
                boolDemoVersion = False
                MySettings.myEmail = txtEmail.Text.Trim
                MySettings.save()

                Me.Hide()
                myClient.Close()

            Else
                ' Any other reply is treated as an error message and shown to the user as is.
                setlabeltext(lblStatus, answer, Color.Red, Color.Yellow)
            End If
        Catch ex As Exception
            ' When the service call throws, login still proceeds, and a single "*" suffix sets
            ' this path apart from the "**" website-probe path.
            strAuthString = "Logged In as " & emailAdd & "*"
            boolDemoVersion = False
            Me.Hide()
            Exit Sub
        End Try

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPwd.CheckedChanged
        If chkShowPwd.CheckState = CheckState.Checked Then
            ' ChrW(0) shows the password as typed, while "#" masks each character.
            txtPwd.PasswordChar = ChrW(0)
        Else
            txtPwd.PasswordChar = "#"c
        End If
    End Sub

    Private Sub btnForgot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForgot.Click
        ' Only an empty check is done here, not the full address validation used by login and
        ' change-password.
        If txtEmailForgot.Text.Trim = "" Then
            setlabeltext(lblStatus, "Please enter your email address", Color.DarkGreen, Color.White)
            Exit Sub
        End If
        setlabeltext(lblStatus, "Connecting to server, please wait...", Color.Red, Color.Yellow)
        '' check to see if the website is live
        If websiteAvailable("http://www.licensing-portal.example") = False Then
            setlabeltext(lblStatus, "Unable to request password by email.  Please contact support@licensing-portal.example for help", Color.LightGreen, Color.Black)
            Exit Sub
        End If
        Dim answer As String
        Try
            Dim myClient As New renmeVex.renmeVexServiceSoapClient
            myClient.InnerChannel.OperationTimeout = New TimeSpan(0, 0, 5) '' 5 second time out

            setlabeltext(lblStatus, "Requesting password, please wait...", Color.Red, Color.Yellow)

            answer = myClient.forgotPassword(txtEmailForgot.Text.Trim)
            myClient.Close()
            ' The server's reply is shown whether it reports success or failure.
            setlabeltext(lblStatus, answer, Color.LightGreen, Color.Black)
        Catch ex As Exception
            setlabeltext(lblStatus, "Unable to request password by email.  Please contact support@licensing-portal.example for help", Color.LightGreen, Color.Black)
        End Try

    End Sub

    Private Sub btnChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePwd.Click
        If Not checkEmailPwd(txtEmailCP, txtPwdCP) Then
            Exit Sub
        End If
        ' Both new boxes are compared after trimming, so "abc " and "abc" count as the same, and
        ' the trimmed value is what is sent.
        If txtNew1.Text.Trim = "" Or txtNew2.Text.Trim = "" Then
            setlabeltext(lblStatus, "Please enter the new password in both boxes", Color.Navy, Color.White)
            Exit Sub
        End If
        If txtNew1.Text.Trim <> txtNew2.Text.Trim Then
            setlabeltext(lblStatus, "Please type the same new password in both boxes", Color.Navy, Color.White)
            Exit Sub
        End If
        setlabeltext(lblStatus, "Connecting to server, please wait...", Color.Red, Color.Yellow)
        '' check to see if the website is live
        If websiteAvailable("http://www.licensing-portal.example") = False Then
            setlabeltext(lblStatus, "Unable to change password.  Please contact support@licensing-portal.example for help", Color.OrangeRed, Color.White)
            Exit Sub
        End If
        Dim answer As String
        Try
            Dim myClient As New renmeVex.renmeVexServiceSoapClient
            myClient.InnerChannel.OperationTimeout = New TimeSpan(0, 0, 5)  '' 5 second time out
            setlabeltext(lblStatus, "Changing password, please wait...", Color.Red, Color.Yellow)
            ' The current password is sent together with the new one, so the server can check it
            ' before making the change.
            answer = myClient.newPwd(txtEmailCP.Text.Trim, txtPwdCP.Text.Trim, txtNew1.Text.Trim)
            myClient.Close()
            setlabeltext(lblStatus, answer, Color.Cyan, Color.Black)
        Catch ex As Exception
            setlabeltext(lblStatus, "Unable to change password.  Please contact support@licensing-portal.example for help", Color.OrangeRed, Color.White)
        End Try
    End Sub

    Private Sub chkShowCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCP.CheckedChanged
        ' A single checkbox toggles masking on all three change-password boxes together.
        If chkShowCP.CheckState = CheckState.Checked Then
            txtPwdCP.PasswordChar = ChrW(0)
            txtNew1.PasswordChar = ChrW(0)
            txtNew2.PasswordChar = ChrW(0)
        Else
            txtPwdCP.PasswordChar = "#"c
            txtNew1.PasswordChar = "#"c
            txtNew2.PasswordChar = "#"c
        End If

    End Sub


    Private Sub txtEmail_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyUp
        ' Enter moves focus from the email box to the password box, and Enter there submits the
        ' login.
        If e.KeyCode = Keys.Enter Then txtPwd.Focus()
    End Sub


    Private Sub txtPwd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPwd.KeyUp
        If e.KeyCode = Keys.Enter Then btnLogin.PerformClick()
    End Sub

    Private Sub txtNew2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNew2.KeyUp
        ' Enter in the second new-password box triggers the change-password button, so it passes
        ' through the same validation as a mouse click.
        If e.KeyCode = Keys.Enter Then btnChangePwd.PerformClick()
    End Sub

    Private Sub txtEmailForgot_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmailForgot.KeyUp
        ' Enter in the forgot-password email box triggers the forgot button.
        If e.KeyCode = Keys.Enter Then btnForgot.PerformClick()
    End Sub
End Class
