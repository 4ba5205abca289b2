''' <summary>
''' Starting the program: frmMain's Load checks the log folder, then the licence.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartWithoutLogFolderAsksForOptionsThenExits()
        renvotor.My.MySettings.Default.UpgradeSettings = False
        renvotor.My.MySettings.Default.LogFileFolder = ""
        ' Setting the default form instance to Nothing makes the next read create a fresh frmMain,
        ' so Load runs again in each test.
        renvotor.My.MyProject.Forms.frmMain = Nothing
        Dim Main As frmMain = renvotor.My.MyProject.Forms.frmMain

        ' Show raises Load; the captured dialog texts come back in the order they appeared.
        Dim Seen As List(Of String) = Dialogs.Answer(Sub() Main.Show())

        Assert.Equal({"Please set up program options, including the log folder.", "Talnonias Program Options",
                      "Critical Error: invalid log file folder. Exiting Application."}, Seen)
        ' No licence object exists because Load stops at the folder check before reaching the
        ' licence.
        Assert.Null(Main.ApplicationLicence)
        Assert.False(Main.Visible)
    End Sub

    <Fact>
    Public Sub StartWithAnyKeyIsRefusedByTheLicenceCheck()
        renvotor.My.MySettings.Default.UpgradeSettings = False
        renvotor.My.MySettings.Default.LogFileFolder = Path.GetTempPath()
        ' An arbitrary key is enough to drive the licence check to its failure path.
        renvotor.My.MySettings.Default.Key = "ANY-KEY"
        renvotor.My.MyProject.Forms.frmMain = Nothing
        Dim Main As frmMain = renvotor.My.MyProject.Forms.frmMain

        Dim Seen As List(Of String) = Dialogs.Answer(Sub() Main.Show())

        Assert.Equal({"Critical Error: Your Talnonias licence is invalid.", "Talnonias Licence",
                      "Critical Error: Your Talnonias licence is invalid. Exiting Application."}, Seen)
        Assert.False(Main.Visible)
        ' The log file name is built on the temp folder, showing the folder check passed before
        ' the licence failed.
        Assert.Equal(Path.GetTempPath() & "\renvotor.log", Logs.FullLogFileName(Logs.strLogFileName))
    End Sub

End Class
