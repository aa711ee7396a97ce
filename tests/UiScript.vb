Imports System.Threading

''' <summary>
''' Drives the program's modal forms from a test. Steps are queued with [When] and Answer; Run then
''' calls the code under test while a timer acts on each expected form once it is the top visible
''' form. A form that stays on top waiting for no step is closed after a while (30 s, room for a
''' slow machine's work; the main window after 60 s) and reported; from the fourth such form on it
''' is disposed, as a close may be called off, so no test waits for ever. Exceptions in the
''' program's event handlers are reported too.
''' </summary>
Friend Class UiScript
    Private ReadOnly g_queSteps As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly g_lstFailures As New List(Of String)
    Private ReadOnly g_setBusy As New HashSet(Of Form)
    Private ReadOnly g_setActed As New HashSet(Of Form)
    Private g_objLastActed As Form = Nothing
    Private g_dtmLastDone As DateTime
    Private g_dtmWaitStart As DateTime
    Private g_blnIdle As Boolean = False
    Private g_intStalls As Integer = 0
    Private g_objTopSeen As Form = Nothing
    Private g_dtmTopSince As DateTime

    ''' <summary>The texts of the message boxes the script answered, in order.</summary>
    Friend ReadOnly Messages As New List(Of String)

    Friend Function [When](Of T As Form)(ByVal objAction As Action(Of T)) As UiScript
        g_queSteps.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(objForm) objAction(CType(objForm, T))))
        Return Me
    End Function

    ''' <summary>The next message box is answered with the button of that result.</summary>
    Friend Function Answer(ByVal intResult As DialogResult) As UiScript
        Return [When](Of dlgMessageBox2R)(Sub(objDialog) Press(objDialog, intResult))
    End Function

    Friend Shared Sub Press(ByVal objForm As Form, ByVal intResult As DialogResult)
        objForm.Controls.OfType(Of Button).Single(Function(objButton) objButton.Visible AndAlso objButton.DialogResult = intResult).PerformClick()
    End Sub

    Friend Sub Run(ByVal objAction As Action)
        Dim objHandler As ThreadExceptionEventHandler = Sub(sender, e) g_lstFailures.Add("exception: " & e.Exception.ToString())
        Dim objIdle As EventHandler = Sub(sender, e) g_blnIdle = True
        AddHandler Application.ThreadException, objHandler
        AddHandler Application.Idle, objIdle
        Using objTimer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler objTimer.Tick, AddressOf Timer_Tick
            g_dtmWaitStart = Now
            objTimer.Start()
            Try
                objAction()
                Dim dtmEnd As DateTime = Now.AddSeconds(10)
                Do While g_queSteps.Count <> 0 AndAlso Now < dtmEnd
                    Application.DoEvents()
                    Thread.Sleep(20)
                Loop
            Finally
                objTimer.Stop()
                RemoveHandler Application.ThreadException, objHandler
                RemoveHandler Application.Idle, objIdle
            End Try
        End Using
        Assert.True(g_lstFailures.Count = 0, String.Join(vbLf, g_lstFailures))
        Assert.True(g_queSteps.Count = 0, "steps left: " & String.Join(", ", g_queSteps.Select(Function(objStep) objStep.Key.Name)))
    End Sub

    ' A step is taken once the application has gone idle, as a user's click comes after the idle
    ' that lets the program's double-click guard go. A form is ready unless a step is still running
    ' on it or it is a modal form already closing; the form acted on last is taken again only after
    ' it has stayed on top for a while. The first step on a form waits for it to hold the focus (2 s
    ' at most): the focus reaches it later than the idle, and entering the first radio button checks it.
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim objTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(objForm) objForm.Visible)
        If objTop IsNot g_objTopSeen Then
            g_objTopSeen = objTop
            g_dtmTopSince = Now
            g_dtmWaitStart = Now
        End If
        ' Mono raises no Idle while DoEvents runs, nor in a dialog that a timer opened from inside it,
        ' as Windows does; the program's double-click guards wait for it. So, with a form on top for a
        ' second and no step ended in that second, the Idle is raised here.
        If Not g_blnIdle AndAlso Now > g_dtmTopSince.AddSeconds(1) AndAlso Now > g_dtmLastDone.AddSeconds(1) Then Application.RaiseIdle(EventArgs.Empty)
        If Not g_blnIdle OrElse objTop Is Nothing OrElse g_setBusy.Contains(objTop) OrElse (objTop.Modal AndAlso objTop.DialogResult <> DialogResult.None) Then Exit Sub
        If objTop Is g_objLastActed AndAlso Now < g_dtmLastDone.AddMilliseconds(300) Then Exit Sub
        If g_queSteps.Count <> 0 AndAlso g_queSteps.Peek().Key.IsInstanceOfType(objTop) Then
            If Not objTop.ContainsFocus AndAlso Not g_setActed.Contains(objTop) AndAlso Now < g_dtmTopSince.AddSeconds(2) Then Exit Sub
            Dim objStep As KeyValuePair(Of Type, Action(Of Form)) = g_queSteps.Dequeue()
            g_objLastActed = objTop
            g_setActed.Add(objTop)
            g_blnIdle = False
            g_setBusy.Add(objTop)
            If TypeOf objTop Is dlgMessageBox2R Then Messages.Add(CType(objTop, dlgMessageBox2R).LBL_MESSAGE.Text)
            objTop.BeginInvoke(Sub()
                                   Try
                                       objStep.Value.Invoke(objTop)
                                   Catch ex As Exception
                                       g_lstFailures.Add("step on " & objTop.GetType().Name & ": " & ex.ToString())
                                       objTop.Close()
                                   Finally
                                       g_setBusy.Remove(objTop)
                                       g_dtmLastDone = Now
                                       g_dtmWaitStart = Now
                                   End Try
                               End Sub)
        ElseIf Now > g_dtmWaitStart.AddSeconds(If(objTop.Modal, 30, 60)) Then
            Dim strText As String = If(TypeOf objTop Is dlgMessageBox2R, CType(objTop, dlgMessageBox2R).LBL_MESSAGE.Text, objTop.Text)
            g_lstFailures.Add("no step for " & objTop.GetType().Name & ": " & strText)
            g_dtmWaitStart = Now
            g_intStalls += 1
            ' Closed after the tick, as a timer does not tick again while its own handler waits.
            objTop.BeginInvoke(If(g_intStalls > 3, New MethodInvoker(AddressOf objTop.Dispose), New MethodInvoker(AddressOf objTop.Close)))
        End If
    End Sub
End Class
