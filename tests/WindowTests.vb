''' <summary>
''' Every window that a menu, button or panel opens loads its resources and settings.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub EveryWindowOpens()
        Dim Windows As Form() = {New dlgOptions, New dlgLicence, New frmAbout, New frmProgress, New frmeBook,
                                 New dlgCommandLine, New frmWelcome, New frmMobileHelp}
        For Each Window As Form In Windows
            Window.Show()
            Assert.True(Window.Visible, Window.Name)
            Assert.NotNull(Window.Icon)
            Window.Close()
        Next
    End Sub

End Class
