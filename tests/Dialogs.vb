''' <summary>
''' Answers the modal windows (message boxes and dialogs) that an action opens, as a user would:
''' each one's text is recorded, Answer may fill it in, then it is closed.
''' </summary>
Friend Module Dialogs

    Public Function Answer(ByVal Action As Action, Optional ByVal Respond As Action(Of Form) = Nothing) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Answered As New HashSet(Of Form)
        Dim Clock As New Timer With {.Interval = 50}
        AddHandler Clock.Tick,
            Sub()
                For Each Window As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Window.Modal AndAlso Answered.Add(Window) Then
                        ' A message box shows its message; a dialog is known by its title.
                        Dim Message As Reflection.FieldInfo = Window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Seen.Add(If(Message Is Nothing, Window.Text, Message.GetValue(Window)))
                        If Respond IsNot Nothing Then Respond(Window)
                        Window.Close()
                    End If
                Next
            End Sub
        Clock.Start()
        Try
            Action()
        Finally
            Clock.Dispose()
        End Try
        Return Seen
    End Function

End Module
