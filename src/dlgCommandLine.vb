''' <summary>
''' Closes the dialog with a DialogResult of OK or Cancel, so a caller that shows it with ShowDialog
''' can read which choice ended it. The Cancel routine is bound to Cancel_Button's Click event
''' through its Handles clause.
''' </summary>
Public Class dlgCommandLine

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgCommandLine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
