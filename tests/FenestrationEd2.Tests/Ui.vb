Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs the tests' form work on one thread, as the program's single UI thread does, and answers
''' the message boxes that the program shows: each box takes the next queued answer, or its last
''' button (OK, or No) when none is queued. The texts shown are kept in Messages. An exception
''' that an event handler throws fails the work that raised it.
''' </summary>
Friend Module Ui
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New ConcurrentQueue(Of String)
    Private handlerFailure As Exception
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread

    ''' <summary>The program's default form instances, which are kept a thread: read them on the UI thread.</summary>
    ReadOnly Property Forms As MyProject.MyForms
        Get
            Return MyProject.Forms
        End Get
    End Property

    Sub Answer(ParamArray texts() As String)
        For Each t In texts
            answers.Enqueue(t)
        Next
    End Sub

    Sub Reset()
        Messages.Clear()
        Dim t As String = Nothing
        While answers.TryDequeue(t)
        End While
    End Sub

    Sub Run(action As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Pump) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     handlerFailure = Nothing
                     Try
                         action()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     failure = If(failure, handlerFailure)
                     done.Set()
                 End Sub)
        If Not done.Wait(60000) Then Throw New TimeoutException("UI work did not finish")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Pump()
        Dim timer As New System.Windows.Forms.Timer() With {.Interval = 50}
        AddHandler timer.Tick, AddressOf CloseMessageBoxes
        AddHandler Application.ThreadException, Sub(s, e) handlerFailure = If(handlerFailure, e.Exception)
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        timer.Start()
        Do
            Dim action As Action = Nothing
            If work.TryTake(action, 10) Then
                action()
            End If
            Application.DoEvents()
        Loop
    End Sub

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim buttons = f.Controls.OfType(Of Button)().ToList()
                Dim wanted As String = Nothing
                Dim pick = buttons.Last()
                If answers.TryDequeue(wanted) Then pick = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = wanted), pick)
                pick.PerformClick()
            End If
        Next
    End Sub
End Module
