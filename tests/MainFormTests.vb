''' <summary>
''' The menus and the ePUB panel that frmMain.SetupMenus sets from the licence's functions.
''' </summary>
Public Class MainFormTests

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
        Dim Main As frmMain = SetUpMenusFor(AvailFunctions.Ebooks Or AvailFunctions.Jobs)
        Assert.True(Main.CreateEBookToolStripMenuItem.Available)
        Assert.False(Main.pnlCreateEPub.Visible)
    End Sub

End Class
