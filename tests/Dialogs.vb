''' <summary>Reads and closes the message boxes that the code shows itself, as a user would.</summary>
Public Module Dialogs

    ''' <summary>Runs a_show and gives the text of the message box that it showed (Mono's message box form).</summary>
    Public Function MessageOf(ByVal a_show As Action) As String
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If field IsNot Nothing Then
                                           text = CStr(field.GetValue(f))
                                           timer.Stop()
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        a_show()
        timer.Dispose()
        Return text
    End Function

End Module
