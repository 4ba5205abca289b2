' Shows a progress window whose buttons either close it or open the current log file with its
' associated program.
Imports System.Windows.Forms

Public Class frmProgress
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.talnonias
    End Sub

    Private Sub btnOpenLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLogFile.Click
        Dim strLogFile As String
        ' The full path is resolved from the log file name held by Logs, then handed to the shell
        ' to open.
        strLogFile = Logs.FullLogFileName(Logs.strLogFileName)
        System.Diagnostics.Process.Start(strLogFile)

    End Sub


End Class
