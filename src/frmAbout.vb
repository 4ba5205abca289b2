' Shows an About dialog that fills its labels from shared application values when it loads. Its
' links pass the e-mail, website and download addresses to the system shell when clicked.
Imports System.Windows.Forms

Public Class frmAbout
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult lets a caller that opened the form with ShowDialog read OK as the
        ' outcome.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Public Sub SetAITVersionNumber()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.talnonias
        Me.Text = "About " & sysvars.APP_NAME
        ' The product line reads as the name, two spaces, v plus the version, then the build date
        ' in year-month-day form in parentheses, e.g. "(2015-03-09)".
        lblProduct.Text = sysvars.APP_NAME & "  v" & sysvars.APP_VERSION & " (" & CommonSysVars.BUILD_DATE.ToString("yyyy-MM-dd") & ")"
        lblEmail.Text = CommonSysVars.EMAIL
        lblWeb.Text = CommonSysVars.WEBSITE
        lblBaseVersion.Text = "Base Version: v" & CommonSysVars.BASE_VERSION
        lblCopyright.Text = "Copyright © Sam Sample 2007-" & Date.Now.Year.ToString()
    End Sub

    Private Sub lblEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmail.LinkClicked
        ' A mailto URI opens the default mail client with the subject set to the application name
        ' followed by "feedback".
        System.Diagnostics.Process.Start("mailto:" & CommonSysVars.EMAIL & "?subject=" & sysvars.APP_NAME & " feedback")
    End Sub

    Private Sub lblWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWeb.LinkClicked
        System.Diagnostics.Process.Start(CommonSysVars.WEBSITE)
    End Sub

    Private Sub lnkDownload_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownload.LinkClicked
        System.Diagnostics.Process.Start(Constants.DOWNLOAD_ADDRESS)
    End Sub
End Class
