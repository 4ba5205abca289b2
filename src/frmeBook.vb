''' <summary>
''' Collects an ePUB publish folder plus two options (AIT CSS, include index) and either runs the
''' ePUB generation or shows an equivalent command line. Load seeds the controls from user settings.
''' Generate validates the typed folder, saves the choices back to settings, shows the progress form
''' and calls MobileHelp.Main. Get Command Line builds the argument string twice: once with a
''' placeholder folder for the dialog's arguments box, and once with the real folder for a line that
''' can be run from the shell.
''' </summary>
Public Class frmeBook

    Private Sub frmeBook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.talnonias
        ' The folder dialog and the text box both start from the same saved setting, so Browse
        ' opens at the last used folder.
        fldPublishFolder.SelectedPath = My.Settings.DefPublishFolder
        txtPublishFolder.Text = My.Settings.DefPublishFolder
        chkEPUBUseAITCSS.Checked = My.Settings.DefEPUBUseAITCSS
        chkIncludeIndex.Checked = My.Settings.DefEPUBIncludeIndex
        Me.Text = "Create ePUB eBook"

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        fldPublishFolder.ShowDialog()
        ' The dialog result is not checked, so on cancel SelectedPath keeps its previous value and
        ' that value is copied back into the text box.
        txtPublishFolder.Text = fldPublishFolder.SelectedPath
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        '*******************************************************************
        'GENERATE EPUB eBOOK
        '*******************************************************************
        'Save publish folder path for next run
        My.Settings.DefPublishFolder = fldPublishFolder.SelectedPath
        'Check that the publish folder exists
        If My.Computer.FileSystem.DirectoryExists(txtPublishFolder.Text) = False Then
            ' Only the typed text box path is checked; a missing folder stops here before anything
            ' is written to disk by Settings.Save.
            MsgBox(AIT_NAME & " Publish Folder does not exist.", vbExclamation, APP_NAME)
            Exit Sub
        End If
        'Save the Publish Folder for next time
        My.Settings.DefPublishFolder = txtPublishFolder.Text
        My.Settings.DefEPUBUseAITCSS = chkEPUBUseAITCSS.Checked
        My.Settings.DefEPUBIncludeIndex = chkIncludeIndex.Checked
        ' The earlier assignment from the dialog path is replaced by the text box value above, so
        ' the typed path is what gets persisted.
        My.Settings.Save()
        'Show Progress screen
        frmProgress.btnClose.Enabled = True
        ' The close button is enabled and the form shown before the script call; Main receives the
        ' folder, True, False, then the two checkbox states in that order.
        frmProgress.Show()
        '*******************************************************************
        'Run the script
        '*******************************************************************
        Call MobileHelp.Main(txtPublishFolder.Text, True, False, _
                  chkEPUBUseAITCSS.Checked, chkIncludeIndex.Checked)
        '*******************************************************************
        'End of script
        '*******************************************************************
        MsgBox("Job Complete.", vbInformation, APP_NAME)

    End Sub

    Private Sub btnGetCommandLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCommandLine.Click
        '===================================================================
        'Get the Command Line String
        '===================================================================
        Dim cDOSArguments As String
        ' Quotes keep spaces in the install path intact, e.g. C:\My Tools\App.exe becomes "C:\My
        ' Tools\App.exe".
        Dim cFullPath As String = Chr(34) & My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe" & Chr(34)
        '-------------------------------------------------------------------
        'Build BAT string
        '-------------------------------------------------------------------
        cDOSArguments = "/pf " & Chr(34) & "<SYS_PUBLISH_FOLDER>" & Chr(34)
        ' /epub is always added; /css is added only when the AIT CSS box is ticked, and the
        ' include index option is not written into the arguments.
        cDOSArguments = cDOSArguments & " /epub"
        If chkEPUBUseAITCSS.Checked = True Then
            cDOSArguments = cDOSArguments & " /css"
        End If
        '-------------------------------------------------------------------
        'Show Dialog box with string
        '-------------------------------------------------------------------
        With dlgCommandLine
            .txtCommand.Text = cFullPath
            .txtArguments.Text = cDOSArguments
        End With
        '-------------------------------------------------------------------
        'Add DOS specific command line section
        'so the script can be run from the DOS shell
        '-------------------------------------------------------------------
        cDOSArguments = "/pf " & Chr(34) & txtPublishFolder.Text & Chr(34)
        ' Same arguments rebuilt with the real folder, e.g. D:\Out with CSS ticked gives /pf
        ' "D:\Out" /epub /css.
        cDOSArguments = cDOSArguments & " /epub"
        If chkEPUBUseAITCSS.Checked = True Then
            cDOSArguments = cDOSArguments & " /css"
        End If
        With dlgCommandLine
            ' Trim only strips outer spaces; ShowDialog is modal, so this method waits until the
            ' dialog closes.
            .txtDOSCommandLine.Text = Trim(cFullPath & " " & cDOSArguments)
            .ShowDialog()
        End With

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        '===================================================================
        'Show CSS Help
        '===================================================================
        Help.ShowHelp(HELP_EPUB_CSS)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        '===================================================================
        'Show HELP
        '===================================================================
        Help.ShowHelp(HELP_EPUB)

    End Sub
End Class
