''' <summary>
''' The program's log. frmMain.SetLogFile points it at the log folder, and MobileHelp.Main moves it
''' into the publishing folder for each job.
''' </summary>
Module Logs

    Public LogDir As String = ""
    Public strLogFileName As String = ""

    Public Function FullLogFileName(ByVal FileName As String) As String
        Return LogDir & FileName
    End Function

    ''' <summary>
    ''' Appends a timestamped line to the log. While the progress window is open the line also goes
    ''' into its log box, and errors and warnings into its errors box.
    ''' </summary>
    Public Sub WriteLog(ByVal Text As String)
        Dim Line As String = Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & Text
        System.IO.File.AppendAllText(FullLogFileName(strLogFileName), Line & vbNewLine)

        For Each OpenForm As Form In Application.OpenForms
            If TypeOf OpenForm Is frmProgress Then
                Dim Progress As frmProgress = OpenForm
                Progress.txtLog.AppendText(Line & vbNewLine)
                If Text.StartsWith("ERROR") Or Text.StartsWith("WARNING") Then
                    Progress.txtErrors.AppendText(Line & vbNewLine)
                End If
                Progress.Refresh()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes only when Level is at or below the debug level set in the program options.
    ''' </summary>
    Public Sub WriteLogDebug(ByVal Level As Integer, ByVal Text As String)
        If Level <= frmMain.DEBUG_LEVEL Then
            WriteLog(Text)
        End If
    End Sub

    Public Sub ClearLog()
        System.IO.File.WriteAllText(FullLogFileName(strLogFileName), "")
    End Sub

End Module
