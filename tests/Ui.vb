''' <summary>
''' Test helper: runs every test body on one UI thread, as WinForms under Mono wants, and answers
''' the modal dialogs that the body opens, in order.
''' </summary>
Module Ui
    Private ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private uiThread As System.Threading.Thread
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents timer As Timer

    Public Sub Run(ByVal body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New System.Threading.Thread(Sub()
                                                           For Each a As Action In work.GetConsumingEnumerable()
                                                               a()
                                                           Next
                                                       End Sub)
                uiThread.IsBackground = True
                uiThread.SetApartmentState(System.Threading.ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Dim done As New System.Threading.ManualResetEvent(False)
        work.Add(Sub()
                     Try
                         answers.Clear()
                         body()
                     Catch ex As Exception
                         err = ex
                     End Try
                     done.Set()
                 End Sub)
        If Not done.WaitOne(60000) Then Throw New TimeoutException("a dialog was left open")
        If err IsNot Nothing Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Queues answers for the next dialogs, one each.</summary>
    Public Sub Answer(ByVal ParamArray replies() As Action(Of Form))
        For Each a As Action(Of Form) In replies
            answers.Enqueue(a)
        Next
        If timer Is Nothing Then timer = New Timer With {.Interval = 50}
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        ' A file dialog keeps its form from one showing to the next.
        answered.RemoveWhere(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f) AndAlso answers.Count > 0 Then
                answered.Add(f)
                answers.Dequeue()(f)
                Return
            End If
        Next
    End Sub

    ''' <summary>An answer that presses the dialog's button with this caption.</summary>
    Public Function Press(ByVal caption As String) As Action(Of Form)
        Return Sub(f) FindButton(f, caption).PerformClick()
    End Function

    ''' <summary>An answer that types into the dialog's text box, then presses OK.</summary>
    Public Function Type(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of TextBox)().First().Text = text
                   FindButton(f, "OK").PerformClick()
               End Sub
    End Function

    Private Function FindButton(ByVal c As Control, ByVal caption As String) As Button
        For Each child As Control In c.Controls
            If TypeOf child Is Button AndAlso child.Text = caption Then Return child
            Dim found As Button = FindButton(child, caption)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Module
