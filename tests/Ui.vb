Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread with a message loop. A timer on that thread closes each message
''' box, keeping its text in Messages, and hands every other modal dialog to DialogHandler.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Holds the text of each message box the timer closed. This state is shared across tests, and
    ''' test parallelization is turned off for the assembly.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Run resets this after every action, so a handler never carries over into the next call.
    ''' </summary>
    Public DialogHandler As Action(Of Form)
    ''' <summary>
    ''' Lives on the UI thread, and Invoke on it runs code there while the caller waits.
    ''' </summary>
    Private Pump As Control

    ''' <summary>
    ''' Starts the UI thread on first use. An exception is caught on that thread and rethrown here
    ''' with its original stack trace, so the test fails with the real error.
    ''' </summary>
    Public Sub Run(ByVal action As Action)
        If Pump Is Nothing Then Start()
        Dim failure As Exception = Nothing
        Pump.Invoke(New MethodInvoker(Sub()
                                          Try
                                              action()
                                          Catch ex As Exception
                                              failure = ex
                                          Finally
                                              DialogHandler = Nothing
                                          End Try
                                      End Sub))
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        ' Runs Application.Run on an STA background thread so forms, the timer and modal dialogs
        ' work. CreateControl gives Pump a handle before ready is set, so Invoke works as soon as
        ' Start returns.
        Dim thread As New Thread(Sub()
                                     Pump = New Control()
                                     Pump.CreateControl()
                                     Dim closer As New Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler closer.Tick, AddressOf CloseDialogs
                                     closer.Start()
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not ready.WaitOne(30000) Then Throw New TimeoutException("The UI thread did not start: is there a display?")
    End Sub

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' OpenForms is copied first because closing a form changes the collection. A message box
        ' is recognised by its type name, and its text is read from a private field. Other modal
        ' forms stay open when DialogHandler is Nothing.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Close()
            ElseIf f.Modal AndAlso DialogHandler IsNot Nothing Then
                DialogHandler(f)
            End If
        Next
    End Sub

    ''' <summary>Lets the form paint and the pending events run.</summary>
    Public Sub Settle()
        ' Five rounds of DoEvents with 20 ms pauses, about 100 ms in all.
        For i As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>The control as it paints itself.</summary>
    Public Function Snapshot(ByVal control As Control) As Bitmap
        Settle()
        Dim b As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(b, New Rectangle(Point.Empty, control.Size))
        Return b
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches every descendant; Single throws unless exactly one control has that name.
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its On... method.</summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        ' Finds a non-public instance method whose single parameter is exactly the runtime type of
        ' args, then calls it.
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub
End Module
