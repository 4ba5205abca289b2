''' <summary>
''' Dialog that builds Mobile Help from a publish folder, restoring and saving the folder through
''' My.Settings.
''' </summary>
Public Class frmMobileHelp

    ''' <summary>
    ''' The saved default folder fills both the browse dialog, so that it opens there, and the text
    ''' box, which is what Generate reads.
    ''' </summary>
    Private Sub frmMobileHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.talnonias
        fldPublishFolder.SelectedPath = My.Settings.DefPublishFolder
        txtPublishFolder.Text = My.Settings.DefPublishFolder
        Me.Text = "Create Mobile Help"
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        fldPublishFolder.ShowDialog()
        ' The dialog's result is not checked, so the box takes SelectedPath whether the user
        ' confirmed or cancelled.
        txtPublishFolder.Text = fldPublishFolder.SelectedPath
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        If My.Computer.FileSystem.DirectoryExists(txtPublishFolder.Text) = False Then
            MsgBox(AIT_NAME & " Publish Folder does not exist.", vbExclamation, APP_NAME)
            Exit Sub
        End If
        ' The folder is checked before it is saved, so a folder that does not exist never replaces
        ' the stored default.
        My.Settings.DefPublishFolder = txtPublishFolder.Text
        My.Settings.Save()
        ' The progress window is shown before the job starts, so that WriteLog finds it among the
        ' open forms and copies each line into it.
        frmProgress.btnClose.Enabled = True
        frmProgress.Show()
        ' The same call as the /mh command line.
        Call MobileHelp.Main(txtPublishFolder.Text, False, True, False, False)
        MsgBox("Job Complete.", vbInformation, APP_NAME)
    End Sub

End Class
