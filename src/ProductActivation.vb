''' <summary>
''' Checks an entered email and product key through ProductValidator and, only on a match, enables
''' activate and disables validate. Activating writes the license file, fills the user and type
''' labels on Settings and enables four MainMenu items, using the validator built by the successful
''' validate click.
''' </summary>
Public Class ProductActivation
    Dim license As ProductValidator

    Private Sub ProductActivation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TopMost = True
    End Sub

    Private Sub validate_Click(sender As Object, e As EventArgs) Handles validate.Click
        ' The first argument names the server folder that the key's record is fetched from.
        license = New ProductValidator("pstc", email.Text, key.Text)
        If license.accessGranted Then
            activate.Enabled = True
            validate.Enabled = False
            customerName.Text = license.getName
        Else
            MsgBox("Please enter a valid email and product key.")
            customerName.Text = ""
        End If
    End Sub

    Private Sub activate_Click(sender As Object, e As EventArgs) Handles activate.Click
        license.writeLicense()
        Settings.lbl_user.Text = license.getName
        Settings.lbl_type.Text = license.getAccountType
        MainMenu.GR2A.Enabled = True
        MainMenu.GRL3.Enabled = True
        MainMenu.GRL2.Enabled = True
        MainMenu.GRE.Enabled = True
        MsgBox("Software license activated. Thank you for your purchase " + license.getName + "!")
        Close()
    End Sub
End Class
