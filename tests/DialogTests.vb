''' <summary>
''' The jobs run from the program's dialogs: program options, licence, agreement, the eBook and
''' Mobile Help windows and the command line that the eBook window gives.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub OptionsRefuseAMissingLogFolderAndApplyAnExistingOne()
        Dim Options As New dlgOptions
        Options.Show()
        Options.txtLogFolder.Text = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Answer runs the click and returns the text of each modal window it closed. A single
        ' message and a form that is still open mean the folder was refused.
        Assert.Equal({"Log folder does not exist."}, Dialogs.Answer(Sub() Options.OK_Button.PerformClick()))
        Assert.True(Options.Visible)

        ' FullLogFileName joins the folder and the file name with no separator of its own, so the
        ' expected log path below is the folder text followed directly by the log name.
        Dim Folder As String = Path.GetTempPath() & "\"
        Options.txtLogFolder.Text = Folder
        Options.txtDebugLevel.Value = 3
        ' An empty list means that no message box opened. The folder was accepted, the dialog
        ' closed, and the folder, the debug level and the log file all took effect.
        Assert.Empty(Dialogs.Answer(Sub() Options.OK_Button.PerformClick()))
        Assert.False(Options.Visible)
        Assert.Equal(Folder, renvotor.My.MySettings.Default.LogFileFolder)
        Assert.Equal(3, renvotor.My.MyProject.Forms.frmMain.DEBUG_LEVEL)
        Assert.Equal(Folder & "renvotor.log", Logs.FullLogFileName(Logs.strLogFileName))
    End Sub

    <Fact>
    Public Sub LicenceStoresTheDetailsAndChecksTheKey()
        ' A new Licence never accepts a key, so OK must report the licence invalid and keep the
        ' dialog open. The assertions after it show that the key, company and e-mail are still
        ' stored before the check.
        renvotor.My.MyProject.Forms.frmMain.ApplicationLicence = New Licence("", "")
        Dim Licence As New dlgLicence
        Licence.Show()
        Licence.txtRegisteredCompany.Text = "Sample Co"
        Licence.txtRegisteredEmail.Text = "help@sample.example"
        Licence.txtKey.Text = "KEY-1"

        Assert.Equal({"Critical Error: Your Talnonias licence is invalid."}, Dialogs.Answer(Sub() Licence.OK_Button.PerformClick()))
        Assert.True(Licence.Visible)
        Assert.Equal("KEY-1", renvotor.My.MyProject.Forms.frmMain.ApplicationLicence.KeyEncrypted)
        Assert.Equal("Sample Co", renvotor.My.MySettings.Default.RegisteredCompany)
        Assert.Equal("help@sample.example", renvotor.My.MySettings.Default.RegisteredEmail)
        Licence.Close()
    End Sub

    <Fact>
    Public Sub AgreementIsStoredOnlyWhenAgreed()
        ' License points the log at a new temporary file, which the agreement writes to. EULA is
        ' reset so that only this test's clicks decide it.
        Book.License(0)
        renvotor.My.MySettings.Default.EULA = False
        Dim Welcome As New frmWelcome
        Welcome.Show()
        Welcome.btnClose.PerformClick()
        Assert.False(renvotor.My.MySettings.Default.EULA)

        ' A new window is needed because the first one was closed.
        Welcome = New frmWelcome
        Welcome.Show()
        Welcome.btnAgree.PerformClick()
        Assert.True(renvotor.My.MySettings.Default.EULA)
        Assert.Contains("User agreed to the Talnonias licence agreement.", File.ReadAllText(Logs.FullLogFileName(Logs.strLogFileName)))
    End Sub

    <Fact>
    Public Sub EBookWindowRefusesAMissingFolderThenPublishesWithProgress()
        Dim Folder As String = Book.NewBook()
        ' This TOC names one page and no metadata page; the metadata warning asserted below is
        ' expected with it.
        File.WriteAllText(Path.Combine(Folder, "toc.json"), "[{""title"": ""Reference"", ""href"": ""c.htm""}]")
        Book.License(AvailFunctions.Ebooks)
        Dim EBook As New frmeBook
        EBook.Show()
        EBook.txtPublishFolder.Text = Folder & "-missing"
        ' The missing folder is refused before any publishing starts, so no ePUB appears.
        Assert.Equal({"Author-it Publish Folder does not exist."}, Dialogs.Answer(Sub() EBook.btnGenerate.PerformClick()))
        Assert.False(File.Exists(Path.Combine(Folder, "Guide.epub")))

        EBook.txtPublishFolder.Text = Folder
        EBook.chkIncludeIndex.Checked = True
        ' The settings asserted below show that the job saved both the folder and the index
        ' checkbox.
        Assert.Equal({"Job Complete."}, Dialogs.Answer(Sub() EBook.btnGenerate.PerformClick()))
        Assert.True(File.Exists(Path.Combine(Folder, "Guide.epub")))
        Assert.Equal(Folder, renvotor.My.MySettings.Default.DefPublishFolder)
        Assert.True(renvotor.My.MySettings.Default.DefEPUBIncludeIndex)
        ' The job shows the program's default progress window. WriteLog copies every line into its
        ' log box, but only ERROR or WARNING lines into its errors box, and the last two
        ' assertions check that split.
        Dim Progress As frmProgress = renvotor.My.MyProject.Forms.frmProgress
        Assert.True(Progress.Visible)
        Assert.Contains("Creating ePUB: Guide.epub", Progress.txtLog.Text)
        Assert.Contains("WARNING: Metadata file DOES NOT exist", Progress.txtErrors.Text)
        Assert.DoesNotContain("Creating ePUB", Progress.txtErrors.Text)
        Progress.Close()
        EBook.Close()
    End Sub

    <Fact>
    Public Sub GetCommandLineShowsTheProfileAndShellCommands()
        Dim EBook As New frmeBook
        EBook.Show()
        EBook.txtPublishFolder.Text = "/books/Guide"
        EBook.chkEPUBUseAITCSS.Checked = True
        Dim Boxes As String() = Nothing
        ' The response reads the command-line dialog's three boxes before Answer closes the
        ' dialog.
        Dialogs.Answer(Sub() EBook.btnGetCommandLine.PerformClick(),
                       Sub(Window) Boxes = {CType(Window, dlgCommandLine).txtCommand.Text, CType(Window, dlgCommandLine).txtArguments.Text, CType(Window, dlgCommandLine).txtDOSCommandLine.Text})

        Assert.Matches("^"".*renvotor\.exe""$", Boxes(0))
        ' The arguments box keeps the folder as a placeholder. The full command line puts the real
        ' folder in its place, after the quoted program path, with the same switches.
        Assert.Equal("/pf ""<SYS_PUBLISH_FOLDER>"" /epub /css", Boxes(1))
        Assert.Equal(Boxes(0) & " /pf ""/books/Guide"" /epub /css", Boxes(2))
        EBook.Close()
    End Sub

    <Fact>
    Public Sub MobileHelpWindowPublishesTheSite()
        Dim Folder As String = Book.NewBook()
        Book.License(AvailFunctions.MobileHelp)
        Dim Mobile As New frmMobileHelp
        Mobile.Show()
        Mobile.txtPublishFolder.Text = Folder

        ' The window runs the same job as the command line and then reports completion in a
        ' message box; the site is written to a mobile folder under the book.
        Assert.Equal({"Job Complete."}, Dialogs.Answer(Sub() Mobile.btnGenerate.PerformClick()))
        Assert.True(File.Exists(Path.Combine(Folder, "mobile", "index.htm")))
        Assert.Equal(Folder, renvotor.My.MySettings.Default.DefPublishFolder)
        ' The default progress window stays open after the job, so it is closed here.
        renvotor.My.MyProject.Forms.frmProgress.Close()
        Mobile.Close()
    End Sub

End Class
