''' <summary>
''' Runs the program's forms on the test thread: Until starts an action and pumps messages while a
''' timer hands each newly active form to the test's handler, which fills it and clicks as a user would.
''' </summary>
Public Module UiDriver
    Public Function Until(ByVal start As Action, ByVal done As Func(Of Boolean), ByVal onForm As Action(Of Form), Optional ByVal seconds As Integer = 30) As Boolean
        Dim seen As Form = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim active As Form = Nothing
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible Then active = f
                                   Next
                                   If active IsNot Nothing AndAlso active IsNot seen Then
                                       seen = active
                                       ' Acting later from the message loop, not inside Tick, lets
                                       ' the timer go on ticking while a dialog that it opens is modal.
                                       active.BeginInvoke(onForm, active)
                                   End If
                               End Sub
        timer.Start()
        start()
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        timer.Stop()
        Return done()
    End Function

    ''' <summary>Removes what an earlier test left beside the program.</summary>
    Public Sub ClearBaseDirectory()
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.xml")
            File.Delete(f)
        Next
    End Sub
End Module
