''' <summary>
''' Shows the saved registration company, email and key for editing, then stores them in application
''' settings and checks the key through frmMain's licence object. Load fills the fields from
''' settings. OK and Apply both run ApplyChanges, but only OK closes the dialog, and only after a
''' successful check. Cancel closes without saving. Settings are written before the check, so edits
''' persist even when the key fails.
''' </summary>
Public Class dlgLicence

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Button OK clicked
        If ApplyChanges() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'Button Cancel clicked
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ApplyChanges()
    End Sub

    Private Sub dlgLicence_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Icon and title
        Me.Icon = My.Resources.talnonias
        Me.Text = sysvars.APP_NAME & " Licence"

        'Display current settings
        txtRegisteredCompany.Text = My.Settings.RegisteredCompany
        txtRegisteredEmail.Text = My.Settings.RegisteredEmail
        txtKey.Text = My.Settings.Key
        txtRegisteredCompany.Select()
    End Sub

    Public Function ApplyChanges() As Boolean

        My.Settings.Key = txtKey.Text
        My.Settings.RegisteredCompany = txtRegisteredCompany.Text
        My.Settings.RegisteredEmail = txtRegisteredEmail.Text

        ' The key must be set before IsValidKey, which checks it against the company.
        frmMain.ApplicationLicence.KeyEncrypted = My.Settings.Key

        If Not frmMain.ApplicationLicence.IsValidKey(My.Settings.RegisteredCompany) Then
            MsgBox("Critical Error: Your " & sysvars.APP_NAME & " licence is invalid.", MsgBoxStyle.Critical)
            Return False
        End If

        ' Menus are rebuilt only after a valid key.
        frmMain.SetupMenus()

        Return True    'ok

    End Function

End Class
