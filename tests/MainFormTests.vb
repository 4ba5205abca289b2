''' <summary>
''' The menus and the ePUB panel that frmMain.SetupMenus sets from the licence's functions.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Builds a main form that is never shown and gives it a licence whose function matrix is
    ''' Matrix, one bit per AvailFunctions value. SetupMenus then sets the menu items and the ePUB
    ''' panel from that matrix.
    ''' </summary>
    Private Function SetUpMenusFor(ByVal Matrix As Integer) As frmMain
        Dim Main As New frmMain
        Main.ApplicationLicence = New Licence("", "")
        Main.ApplicationLicence.FunctionMatrix = Matrix
        Main.SetupMenus()
        ' A control on a form that was never shown reads as hidden; detached, it reads its own state.
        Main.Controls.Remove(Main.pnlCreateEPub)
        Return Main
    End Function

    <Fact>
    Public Sub EbooksLicenceShowsTheEBookItemAndThePanel()
        ' With Ebooks alone, the eBook item and the panel are shown and the Mobile Help item is
        ' not. The options, licence and exit items are available as well.
        Dim Main As frmMain = SetUpMenusFor(AvailFunctions.Ebooks)
        Assert.True(Main.ToolsStripMenuItem.Available)
        Assert.True(Main.CreateEBookToolStripMenuItem.Available)
        Assert.False(Main.CreateMobileHelpToolStripMenuItem.Available)
        Assert.True(Main.pnlCreateEPub.Visible)
        Assert.True(Main.ProgramOptionsToolStripMenuItem.Available And Main.LicenceToolStripMenuItem.Available And Main.ExitToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub MobileHelpLicenceShowsOnlyTheMobileHelpItem()
        Dim Main As frmMain = SetUpMenusFor(AvailFunctions.MobileHelp)
        Assert.True(Main.ToolsStripMenuItem.Available)
        Assert.False(Main.CreateEBookToolStripMenuItem.Available)
        Assert.True(Main.CreateMobileHelpToolStripMenuItem.Available)
        Assert.False(Main.pnlCreateEPub.Visible)
    End Sub

    <Fact>
    Public Sub EbooksWithJobsLicenceHidesThePanel()
        ' Adding the Jobs bit to Ebooks hides the panel while the eBook menu item stays available.
        Dim Main As frmMain = SetUpMenusFor(AvailFunctions.Ebooks Or AvailFunctions.Jobs)
        Assert.True(Main.CreateEBookToolStripMenuItem.Available)
        Assert.False(Main.pnlCreateEPub.Visible)
    End Sub

    <Fact>
    Public Sub FindLogFileShowsTheJobsLogInExplorer()
        Dim Folder As String = Book.NewBook()
        ' The job moves the log into the book folder under the book's name, Guide.log, and that is
        ' the file the menu item must show.
        Book.License(AvailFunctions.MobileHelp)
        MobileHelp.Main(Folder, False, True, False, False)
        ' explorer.exe is looked up in the current folder: here a script that records its arguments.
        Dim Books As String = Path.GetDirectoryName(Folder)
        Dim Explorer As String = Path.Combine(Books, "explorer.exe")
        ' The script writes its arguments to a temporary file and then renames it, so the poll
        ' below never reads a half-written file.
        File.WriteAllText(Explorer, "#!/bin/sh" & vbLf & "printf '%s' ""$*"" > args.tmp && mv args.tmp args.txt" & vbLf)
        Process.Start("chmod", "+x """ & Explorer & """").WaitForExit()
        ' The previous folder is put back in Finally, so later tests do not run from the book's
        ' parent folder.
        Dim Current As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Books
        Try
            renvotor.My.MyProject.Forms.frmMain.FindLogFileToolStripMenuItem.PerformClick()
            Dim Args As String = Path.Combine(Books, "args.txt")
            ' Starting the process returns at once, so the test polls for the file: at most 101
            ' waits of 100 ms, about ten seconds.
            Dim Waited As Integer = 0
            Do Until File.Exists(Args) OrElse Waited > 100
                Threading.Thread.Sleep(100)
                Waited += 1
            Loop
            ' The expected argument joins the folder and the log name with a backslash, in the
            ' /select form that the menu item passes.
            Assert.Equal("/select," & Folder & "\Guide.log", File.ReadAllText(Args))
        Finally
            Environment.CurrentDirectory = Current
        End Try
    End Sub

End Class
