''' <summary>
''' Shows the licence agreement. Agreeing stores and logs it; Close leaves it unagreed, so it is
''' shown again at the next start.
''' </summary>
Public Class frmWelcome

    Private Sub frmWelcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.talnonias
        Me.Text = sysvars.APP_NAME & " Licence Agreement"
    End Sub

    Private Sub btnAgree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgree.Click
        My.Settings.EULA = True
        My.Settings.Save()
        Logs.WriteLog("User agreed to the " & sysvars.APP_NAME & " licence agreement.")
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
