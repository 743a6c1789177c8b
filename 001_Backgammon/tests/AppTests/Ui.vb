<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests on one thread with a message loop: the program's default form instances
''' (My.Forms) belong to the thread that first used them, and its timers tick only there.
''' Message boxes and input boxes opened meanwhile are answered from Answers, in order
''' (a String fills an input box, Nothing cancels it); their texts are kept in Shown.
''' </summary>
Public NotInheritable Class Ui
    Private Shared Invoker As Control
    Public Shared ReadOnly Answers As New Queue(Of Object)
    Public Shared ReadOnly Shown As New List(Of String)
    Private Shared ReadOnly Handled As New HashSet(Of Form)

    Private Shared Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
                                Invoker = New Control()
                                Invoker.CreateControl()
                                Dim answer As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
                                AddHandler answer.Tick, AddressOf AnswerDialogs
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
    End Sub

    Private Shared Sub AnswerDialogs(sender As Object, e As EventArgs)
        Handled.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse f.IsDisposed OrElse Not Handled.Add(f) Then Continue For
            Dim box = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim answer As Object = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            If TypeOf answer Is Action(Of Form) Then
                Invoker.BeginInvoke(answer, f)
            ElseIf box IsNot Nothing Then
                Shown.Add(CStr(box.GetValue(f)))
                f.DialogResult = If(TypeOf answer Is DialogResult, CType(answer, DialogResult), DialogResult.OK)
            ElseIf f.GetType() Is GetType(Form) Then
                Shown.Add(f.Controls.OfType(Of Label)().First().Text)
                f.Controls.OfType(Of TextBox)().First().Text = If(TryCast(answer, String), "")
                f.DialogResult = If(TypeOf answer Is String, DialogResult.OK, DialogResult.Cancel)
            End If
        Next
    End Sub

    ''' <summary>Runs the test body on the UI thread; fails after a minute instead of hanging.</summary>
    Public Shared Sub Run(body As Action)
        Dim err As Exception = Nothing
        If Invoker Is Nothing Then Start()
        Answers.Clear()
        Shown.Clear()
        Dim result = Invoker.BeginInvoke(Sub()
                                             Try
                                                 body()
                                             Catch ex As Exception
                                                 err = ex
                                             End Try
                                         End Sub)
        If Not result.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("UI thread did not finish: " & String.Join(" | ", Shown) & " / " & String.Join(" | ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & If(f.Modal, "*", ""))))
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Lets the program's timers run until the condition holds (or 10 seconds pass).</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim till = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < till
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>The control and all controls inside it.</summary>
    Public Shared Function All(c As Control) As IEnumerable(Of Control)
        Return {c}.Concat(c.Controls.Cast(Of Control).SelectMany(Function(k) All(k)))
    End Function

    ''' <summary>Raises a control's Click as a mouse click does.</summary>
    Public Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The main window, shown once with the settings the start reads.</summary>
    Public Shared ReadOnly Property Board As Backgammon.BackGammon
        Get
            If Not My.MyProject.Forms.BackGammon.Visible Then
                My.MyProject.Forms.BackGammon.Show()
                Application.DoEvents()
            End If
            Return My.MyProject.Forms.BackGammon
        End Get
    End Property
End Class
