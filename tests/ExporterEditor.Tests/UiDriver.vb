Imports System.Reflection

''' <summary>
''' Runs the program's forms on the test thread: Until starts an action and pumps messages while a
''' timer hands each newly active form to the test's handler, which fills it and clicks as a user would.
''' SAPSetupWizard.Tests compiles this file too.
''' </summary>
Public Module UiDriver
    Public Function Until(ByVal start As Action, ByVal done As Func(Of Boolean), ByVal onForm As Action(Of Form), Optional ByVal seconds As Integer = 30) As Boolean
        Dim seen As New List(Of Form)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim active As Form = Nothing
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible Then active = f
                                   Next
                                   If active IsNot Nothing AndAlso Not seen.Contains(active) Then
                                       seen.Add(active)
                                       ' Acting later from the message loop, not inside Tick, lets
                                       ' the timer go on ticking while a dialog that it opens is modal.
                                       active.BeginInvoke(onForm, active)
                                   End If
                               End Sub
        timer.Start()
        ' As in the program's message loop, a worker's RunWorkerCompleted then runs on this thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        start()
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        timer.Stop()
        Return done()
    End Function

    ''' <summary>Clicks a button of the program and answers each dialog that it opens until it returns.</summary>
    Public Sub Click(ByVal button As Button, ByVal onForm As Action(Of Form))
        Until(AddressOf button.PerformClick, Function() True, onForm)
    End Sub

    ''' <summary>The text of a message box: Mono's MessageBox is a form that keeps it in a private field.</summary>
    Public Function Message(ByVal box As Form) As String
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Return Nothing
        Return CStr(field.GetValue(box))
    End Function

    ''' <summary>Clicks the button with this text on a message box or input box, after typing text into an input box.</summary>
    Public Sub Answer(ByVal box As Form, ByVal button As String, Optional ByVal text As String = Nothing)
        For Each c As Control In box.Controls
            If text IsNot Nothing AndAlso TypeOf c Is TextBox Then c.Text = text
        Next
        For Each c As Control In box.Controls
            If TypeOf c Is Button AndAlso c.Text = button Then CType(c, Button).PerformClick() : Return
        Next
        Throw New InvalidOperationException("no button " & button & " on " & box.Text)
    End Sub

End Module
