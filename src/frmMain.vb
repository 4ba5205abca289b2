''' <summary>
''' Main window that prepares the application on load and then opens the program's other forms and
''' dialogs from its menus and clickable controls. Load runs in order: it migrates settings,
''' requires a usable log folder, requires a valid licence, builds the menus, shows the agreement,
''' and finally handles command-line work. The log folder and licence checks each allow one fix
''' through a dialog and close the form if still invalid. ApplicationLicence is assigned partway
''' through Load and is read by SetupMenus and SetupFormElements, so those must run after it is set.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Built in Load from the stored key and the application folder; it is Nothing until then, so
    ''' menu setup cannot run earlier.
    ''' </summary>
    Public ApplicationLicence As Licence
    Public DEBUG_LEVEL As Integer

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Check program settings exist (i.e have they been upgraded?)
        If My.Settings.UpgradeSettings Then
            ' Upgrade pulls user settings forward from a previous install; clearing and saving the
            ' flag afterwards makes later starts skip this block.
            My.Settings.Upgrade()
            My.Settings.Reload()
            My.Settings.UpgradeSettings = False
            My.Settings.Save()
        End If

        Me.Icon = My.Resources.talnonias
        Me.Text = sysvars.APP_NAME

        ' Read once here, so a debug level changed in the options dialog below is not picked up by
        ' this field until the next start.
        DEBUG_LEVEL = My.Settings.DebugLevel

        ' The options dialog gives the user one chance to supply a folder; the identical test that
        ' follows decides whether to continue.
        If My.Settings.LogFileFolder = "" Or Not My.Computer.FileSystem.DirectoryExists(My.Settings.LogFileFolder) Then
            MsgBox("Please set up program options, including the log folder.", vbCritical, sysvars.APP_NAME)
            dlgOptions.ShowDialog()
        End If
        ' Closing and returning here stops the rest of Load, so SetLogFile never sees an empty
        ' folder, which its Mid call cannot handle.
        If My.Settings.LogFileFolder = "" Or Not My.Computer.FileSystem.DirectoryExists(My.Settings.LogFileFolder) Then
            MsgBox("Critical Error: invalid log file folder. Exiting Application.", vbCritical, sysvars.APP_NAME)
            Me.Close()
            Return
        End If
        SetLogFile()

        'Check licence is OK
        ApplicationLicence = New Licence(My.Settings.Key, My.Application.Info.DirectoryPath)

        ' Same one-retry pattern as the log folder; the second test reuses the Licence object
        ' built above but rereads RegisteredCompany from settings after the licence dialog.
        If Not ApplicationLicence.IsValidKey(My.Settings.RegisteredCompany) Then
            MsgBox("Critical Error: Your " & sysvars.APP_NAME & " licence is invalid.", vbCritical, sysvars.APP_NAME)
            dlgLicence.ShowDialog()
        End If
        If Not ApplicationLicence.IsValidKey(My.Settings.RegisteredCompany) Then
            MsgBox("Critical Error: Your " & sysvars.APP_NAME & " licence is invalid. Exiting Application.", vbCritical, sysvars.APP_NAME)
            Me.Close()
            Return
        End If
        Me.Text = sysvars.APP_NAME

        ' Must follow the licence check because every visibility decision reads
        ' ApplicationLicence.FunctionMatrix.
        SetupMenus()

        'Diplay Start up message (EULA)
        If My.Settings.EULA = False Then
            GetAgreement()
        End If

        ' In command-line mode the job runs and the form closes, so the window is never left open
        ' for the user; an unaccepted agreement is still shown first.
        If My.Application.CommandLineArgs.Count > 0 Then
            'Process command line arguments if any were supplied
            ProcessCommandLineOptions()
            Me.Close()
            Return
        End If
    End Sub

    ''' <summary>
    ''' Builds the log file name so that it joins the log folder with exactly one backslash. For
    ''' example, "C:\Logs\" gives "renvotor.log" and "C:\Logs" gives "\renvotor.log". The
    ''' folder must not be empty, because Mid throws when its start position is 0.
    ''' </summary>
    Public Sub SetLogFile()
        Logs.LogDir = My.Settings.LogFileFolder
        If Mid(Logs.LogDir, Len(Logs.LogDir), 1) = ("\") Then
           Logs.strLogFileName = "renvotor.log"
        Else
           Logs.strLogFileName = "\renvotor.log"
        End If
    End Sub

    ''' <summary>
    ''' Sets menu visibility from licence functions. Every File and Tools drop-down item is visible
    ''' only with SuperUser. The Tools menu itself is hidden without SuperUser but shown again if
    ''' MobileHelp or Ebooks is held. For example, an Ebooks-only licence shows Tools and the eBook
    ''' item, while the loops hide the other items.
    ''' </summary>
    Public Sub SetupMenus()
        'Files menu
        FileToolStripMenuItem.Visible = True
        For Each MenuItem As ToolStripDropDownItem In FileToolStripMenuItem.DropDownItems
            MenuItem.Visible = ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.SuperUser)
        Next
        'Tools menu
        For Each MenuItem As ToolStripDropDownItem In ToolsStripMenuItem.DropDownItems
            MenuItem.Visible = ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.SuperUser)
        Next

        ProgramOptionsToolStripMenuItem.Visible = True
        LicenceToolStripMenuItem.Visible = True
        ExitToolStripMenuItem.Visible = True

        If Not ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.SuperUser) Then
            ToolsStripMenuItem.Visible = False
        End If
        If ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.MobileHelp) Or _
           ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.Ebooks) Or _
           ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.SuperUser) Then
            ToolsStripMenuItem.Visible = True
        End If

        ' These two items are set after the loops, so the values assigned here are final whatever
        ' the loops gave them.
        If ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.Ebooks) Or _
           ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.SuperUser) Then
            'Standard licences
            CreateEBookToolStripMenuItem.Visible = True
        Else
            CreateEBookToolStripMenuItem.Visible = False
        End If
        ' Unlike the eBook item, SuperUser alone does not show this one; only MobileHelp does.
        If ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.MobileHelp) Then
            'Standard licences
            CreateMobileHelpToolStripMenuItem.Visible = True
        Else
            CreateMobileHelpToolStripMenuItem.Visible = False
        End If
        SetupFormElements()
    End Sub
    ''' <summary>
    ''' pnlCreateEPub appears only when the licence has Ebooks and lacks Jobs; for example, a
    ''' licence with both Ebooks and Jobs hides it.
    ''' </summary>
    Private Sub SetupFormElements()

        'If not authorIT version - remove elements on form that are not needed

            Dim AuthIT As Boolean = ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.Jobs)
            'Main Form
            If Not AuthIT And ApplicationLicence.AccessToFunction(ApplicationLicence.FunctionMatrix, sysvars.AvailFunctions.Ebooks) Then
                'Standard licences
                pnlCreateEPub.Visible = True
            Else
                pnlCreateEPub.Visible = False
            End If

    End Sub

    ''' <summary>
    ''' Called from Load only while the EULA setting is False; ShowDialog blocks until the welcome
    ''' form closes.
    ''' </summary>
    Private Sub GetAgreement()
        'Display and log the user agreeing to the term of the EULA.
        frmWelcome.ShowDialog()
        frmWelcome.Focus()
    End Sub
    Private Sub ViewAgreementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAgreementToolStripMenuItem.Click
        'Re-display the agreement that the user agreed to
        frmWelcome.ShowDialog()
        frmWelcome.Focus()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
        frmAbout.Focus()
    End Sub

    ''' <summary>
    ''' Acts only if the mobile help or ePub option is present; other arguments alone do nothing
    ''' here, yet Load still closes the form afterwards.
    ''' </summary>
    Private Sub ProcessCommandLineOptions()
        'Need to examine the command line and see what tasks we are to do
        Logs.WriteLogDebug(1, "Processing Command Line Options...")

        If General.CommandLineOptionExists(Constants.CLO_MOBILE_HELP) _
            Or General.CommandLineOptionExists(Constants.CLO_EPUB) _
        Then 'Either
            If General.CommandLineOptionExists(Constants.CLO_MOBILE_HELP) Then Logs.WriteLogDebug(1, "    ... Option: /mh")
            If General.CommandLineOptionExists(Constants.CLO_EPUB) Then Logs.WriteLogDebug(1, "    ... Option: /epub")
            If General.CommandLineOptionExists(Constants.CLO_EPUB_CSS) Then Logs.WriteLogDebug(1, "    ... Option: /css")

            Dim PublishingFolder As String = General.GetCommandLineOption(Constants.CLO_PUBLISHING_FOLDER)
            Logs.WriteLogDebug(1, "    ... Publishing Folder: " & PublishingFolder)
            ' The three option flags are passed straight through as Booleans, with the last
            ' argument fixed at False for this path.
            MobileHelp.Main(PublishingFolder _
                            , General.CommandLineOptionExists(Constants.CLO_EPUB) _
                            , General.CommandLineOptionExists(Constants.CLO_MOBILE_HELP) _
                            , General.CommandLineOptionExists(Constants.CLO_EPUB_CSS) _
                            , False)
        End If

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        'Exit
        Me.Close()
    End Sub
    Private Sub AuthoiITKBweblinkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuthoiITKBweblinkToolStripMenuItem.Click
        ' Process.Start with an address opens it in the system's default handler.
        System.Diagnostics.Process.Start(Constants.HELP_ADDRESS)
    End Sub

    Private Sub ProgramOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgramOptionsToolStripMenuItem.Click
        'Display program options form
        dlgOptions.ShowDialog()
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Help.HELP_MAIN)
    End Sub

    Private Sub CreateEBookToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateEBookToolStripMenuItem.Click
        ' Show is modeless, so the main window stays usable, unlike the dialogs opened with
        ' ShowDialog.
        frmeBook.Show()
    End Sub

    ''' <summary>
    ''' The panel, its picture and its label each open the same eBook form, so a click anywhere on
    ''' the panel area works.
    ''' </summary>
    Private Sub pnlCreateEPub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlCreateEPub.Click
        frmeBook.Show()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        frmeBook.Show()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        frmeBook.Show()
    End Sub

    Private Sub CreateMobileHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateMobileHelpToolStripMenuItem.Click
        frmMobileHelp.Show()
    End Sub

    Private Sub FindLogFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindLogFileToolStripMenuItem.Click
        ' The /select switch makes Explorer open the log folder with the file highlighted; the
        ' quotes keep paths containing spaces intact.
        System.Diagnostics.Process.Start("explorer.exe", "/select,""" & Logs.FullLogFileName(Logs.strLogFileName) & """")
    End Sub

    Private Sub LicenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenceToolStripMenuItem.Click
        ' SetupMenus is not called again after this dialog, so menu visibility stays as computed
        ' during Load.
        dlgLicence.ShowDialog()
    End Sub
End Class
