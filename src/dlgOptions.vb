''' <summary>
''' An options dialog that loads the debug level and log folder from My.Settings when it opens and
''' lets the user edit them. ApplyChanges checks that the folder exists before it saves either value
''' and then passes them to frmMain. OK applies the changes and closes only if they succeed, Apply
''' saves without closing, and Cancel closes without saving. A clear-settings button appears only
''' when the debug level is above 1. It wipes the stored registration, key, EULA and logging
''' settings, refreshes frmMain's menus and closes the dialog.
''' </summary>
Public Class dlgOptions

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If the folder is rejected the dialog stays open, so the user can correct it without
        ' losing other edits.
        If ApplyChanges() = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.talnonias
        Me.Text = APP_NAME & " Program Options"

        txtDebugLevel.Text = My.Settings.DebugLevel
        txtLogFolder.Text = My.Settings.LogFileFolder
        dlgLogFolderBrowser.SelectedPath = My.Settings.LogFileFolder


        ' For example, a stored level of 2 shows the button, while 1 or lower hides it.
        If txtDebugLevel.Value > 1 Then
            btnClearSettings.Visible = True
        Else
            btnClearSettings.Visible = False
        End If

    End Sub

    Private Function ApplyChanges() As Boolean

        ' The result starts as True. Only a failed folder check sets False, and it returns before
        ' any setting is written, so nothing is partly saved.
        ApplyChanges = True
        ' check for valid log folder
        If My.Computer.FileSystem.DirectoryExists(txtLogFolder.Text) = False Then
            MsgBox("Log folder does not exist.", MsgBoxStyle.Critical)
            ApplyChanges = False
            Return ApplyChanges
        End If

        My.Settings.DebugLevel = txtDebugLevel.Value
        My.Settings.LogFileFolder = txtLogFolder.Text
        My.Settings.Save()
        frmMain.SetLogFile()
        frmMain.DEBUG_LEVEL = My.Settings.DebugLevel

    End Function

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' The result is ignored here because a failure has already shown a message and the dialog
        ' stays open either way.
        ApplyChanges()

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Help.HELP_LICENCE)
    End Sub

    Private Sub btnBrowseLogFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseLogFolder.Click

        If txtLogFolder.Text = "" Then dlgLogFolderBrowser.SelectedPath = "x:\"
        ' The text box changes only when the user confirms the browser, so cancelling keeps the
        ' previous folder.
        If dlgLogFolderBrowser.ShowDialog() = DialogResult.OK Then txtLogFolder.Text = dlgLogFolderBrowser.SelectedPath
    End Sub

    Private Sub dlgLogFolderBrowser_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlgLogFolderBrowser.HelpRequest
        txtLogFolder.Text = dlgLogFolderBrowser.SelectedPath
        MsgBox("here")
    End Sub

    Private Sub btnClearSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSettings.Click
        ' clear local settings
        My.Settings.RegisteredCompany = ""
        My.Settings.RegisteredEmail = ""
        My.Settings.Key = ""
        My.Settings.DebugLevel = 1
        My.Settings.LogFileFolder = ""
        My.Settings.EULA = False
        My.Settings.Save()

        ' The debug level is reset to 1, which is the level at which Load hides this button.
        frmMain.SetupMenus()
        frmMain.DEBUG_LEVEL = My.Settings.DebugLevel

        ' close options dialog as some items have been reset
        Me.Close()

    End Sub
End Class
