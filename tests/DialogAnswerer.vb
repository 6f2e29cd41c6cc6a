''' <summary>
''' Acts in the modal windows that a click opens, as a user would: a Windows Forms timer made on the
''' test's thread ticks inside the modal loop, hands each window the click opened, in turn, to the
''' test's next answer and closes it if the answer left it open. A second timer bounds the wait by
''' closing a window left 10 seconds unanswered. A window with no answer left, an answer that fails
''' or finds no window, or an error in a window's own handler fails the test.
''' </summary>
Friend Module DialogAnswerer

    ''' <summary>
    ''' The last time any answerer, nested ones included, found or answered a window.
    ''' </summary>
    Private dtLastMove As DateTime

    ''' <summary>
    ''' Runs actClick, answering the windows it opens with actAnswers; returns each window's text.
    ''' </summary>
    Public Function Answer(ByVal actClick As Action, ByVal ParamArray actAnswers() As Action(Of Form)) As Collections.Generic.List(Of String)
        Dim anAnswerer As New Answerer(actAnswers)
        Dim tmrAnswer As New Timer With {.Interval = 50}
        Dim tmrWatch As New Timer With {.Interval = 500}
        AddHandler tmrAnswer.Tick, AddressOf anAnswerer.AnswerTick
        AddHandler tmrWatch.Tick, AddressOf anAnswerer.WatchTick
        AddHandler Application.ThreadException, AddressOf anAnswerer.WindowFault
        dtLastMove = Now
        tmrAnswer.Start()
        tmrWatch.Start()
        Try
            actClick()
        Finally
            tmrAnswer.Dispose()
            tmrWatch.Dispose()
            RemoveHandler Application.ThreadException, AddressOf anAnswerer.WindowFault
        End Try
        Return anAnswerer.Result()
    End Function

    ''' <summary>
    ''' An answer that types sTyped into the window's first text box, if given, then clicks sButton.
    ''' </summary>
    Public Function Reply(ByVal sButton As String, Optional ByVal sTyped As String = Nothing) As Action(Of Form)
        Return Sub(frmWindow As Form)
                   Dim btnReply As Button = Find(Of Button)(frmWindow, Function(btnButton) btnButton.Text.Replace("&", "") = sButton)
                   If btnReply Is Nothing Then Throw New Xunit.Sdk.XunitException("No button " & sButton & " in " & WindowText(frmWindow))
                   If Not sTyped Is Nothing Then Find(Of TextBox)(frmWindow, Function(txtBox) True).Text = sTyped
                   btnReply.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' The first control of type T in ctlParent, at any depth, that fnMatch takes.
    ''' </summary>
    Public Function Find(Of T As Control)(ByVal ctlParent As Control, ByVal fnMatch As Func(Of T, Boolean)) As T
        For Each ctlChild As Control In ctlParent.Controls
            If TypeOf ctlChild Is T AndAlso fnMatch(CType(ctlChild, T)) Then Return CType(ctlChild, T)
            Find = Find(Of T)(ctlChild, fnMatch)
            If Not Find Is Nothing Then Exit Function
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A window's caption, then its labels or, for Mono's MessageBox form, the text it paints.
    ''' </summary>
    Public Function WindowText(ByVal frmWindow As Form) As String
        Dim fiText As Reflection.FieldInfo = frmWindow.GetType().GetField("msgbox_text", _
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        WindowText = frmWindow.Text & ": "
        If Not fiText Is Nothing Then Return WindowText & CStr(fiText.GetValue(frmWindow))
        For Each ctlLabel As Control In frmWindow.Controls
            If TypeOf ctlLabel Is Label Then WindowText = WindowText & ctlLabel.Text & " "
        Next
    End Function

    Private Class Answerer

        Private ReadOnly qAnswers As Collections.Generic.Queue(Of Action(Of Form))
        Private ReadOnly lstStart As New Collections.Generic.List(Of Form)
        Private ReadOnly lstAnswered As New Collections.Generic.List(Of Form)
        Private ReadOnly lstShown As New Collections.Generic.List(Of String)
        Private ReadOnly sbFaults As New Text.StringBuilder

        Public Sub New(ByVal actAnswers() As Action(Of Form))
            qAnswers = New Collections.Generic.Queue(Of Action(Of Form))(actAnswers)
            For Each frmOpen As Form In Application.OpenForms
                lstStart.Add(frmOpen)
            Next
        End Sub

        Public Function Result() As Collections.Generic.List(Of String)
            If qAnswers.Count > 0 Then sbFaults.AppendLine(qAnswers.Count & " answer(s) found no window")
            If sbFaults.Length > 0 Then Throw New Xunit.Sdk.XunitException(sbFaults.ToString())
            Return lstShown
        End Function

        ''' <summary>
        ''' The newest visible window opened since the answerer started and not in lstSkip.
        ''' </summary>
        Private Function NewWindow(ByVal lstSkip As Collections.Generic.List(Of Form)) As Form
            For iForm As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                NewWindow = Application.OpenForms(iForm)
                If NewWindow.Visible AndAlso Not lstStart.Contains(NewWindow) AndAlso Not lstSkip.Contains(NewWindow) Then Exit Function
            Next
            Return Nothing
        End Function

        Public Sub AnswerTick(ByVal sender As Object, ByVal e As EventArgs)
            Dim frmWindow As Form = NewWindow(lstAnswered)
            If frmWindow Is Nothing Then Exit Sub
            lstAnswered.Add(frmWindow)
            lstShown.Add(WindowText(frmWindow))
            dtLastMove = Now
            If qAnswers.Count = 0 Then
                sbFaults.AppendLine("Window not answered: " & WindowText(frmWindow))
            Else
                Try
                    qAnswers.Dequeue()(frmWindow)
                Catch ex As Exception
                    sbFaults.AppendLine("Answer to " & WindowText(frmWindow) & " failed: " & ex.ToString())
                End Try
            End If
            dtLastMove = Now
            Shut(frmWindow)
        End Sub

        Public Sub WatchTick(ByVal sender As Object, ByVal e As EventArgs)
            Dim frmWindow As Form = NewWindow(New Collections.Generic.List(Of Form))
            If frmWindow Is Nothing OrElse Now.Subtract(dtLastMove).TotalSeconds < 10 Then Exit Sub
            sbFaults.AppendLine("Closed after 10 s unanswered: " & WindowText(frmWindow))
            dtLastMove = Now
            Shut(frmWindow)
        End Sub

        ''' <summary>
        ''' Closes a window; one whose Closing handler fails or refuses is hidden, which ends its
        ''' modal loop.
        ''' </summary>
        Private Sub Shut(ByVal frmWindow As Form)
            If Not frmWindow.IsDisposed AndAlso frmWindow.Visible Then frmWindow.Close()
            If Not frmWindow.IsDisposed AndAlso frmWindow.Visible Then frmWindow.Hide()
        End Sub

        ''' <summary>
        ''' An error in a window's own event handler, which Mono would otherwise answer by closing
        ''' every window.
        ''' </summary>
        Public Sub WindowFault(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            ' Under the test host Application.StartupPath is the SDK's test host folder, which holds
            ' no Icons: the icon lines that end frmSpecifyMeter_Load fail there, and only in tests.
            If TypeOf e.Exception Is IO.IOException AndAlso _
                e.Exception.Message.Contains(IO.Path.Combine(Application.StartupPath, "Icons")) Then Exit Sub
            sbFaults.AppendLine("Error in a window: " & e.Exception.ToString())
        End Sub

    End Class

End Module
