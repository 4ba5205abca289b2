''' <summary>
''' Help > About.
''' </summary>
Public Class AboutTests

    <Fact>
    Public Sub AboutShowsTheVersionBuildDateAndContacts()
        Dim About As New frmAbout
        About.Show()
        ' The expected values are worked out the way the program works them out: the assembly's
        ' version, and the last write time of its file as a yyyy-MM-dd date.
        Dim Version As String = GetType(frmAbout).Assembly.GetName().Version.ToString()
        Dim Built As String = File.GetLastWriteTime(GetType(frmAbout).Assembly.Location).ToString("yyyy-MM-dd")
        Assert.Equal("Talnonias  v" & Version & " (" & Built & ")", About.lblProduct.Text)
        Assert.Equal("About Talnonias", About.Text)
        Assert.EndsWith("@vendor-site.example", About.lblEmail.Text)
        Assert.EndsWith("-" & Date.Now.Year, About.lblCopyright.Text)
        About.Close()
    End Sub

End Class
