Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports ExpressLister

    ''' <summary>
''' Runs the program's forms in a test as the program runs them: one UI thread whose default
''' form instances (frmMainForm, frmLogin, ...) the code reaches through My.Forms. Message boxes
''' are answered and recorded; dialogs the test expects are handled when they show.
''' </summary>
Public Module Ui

    ''' <summary>The text of each message box shown during Run.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The answer a message box gets, by its text; OK/Yes unless a test says otherwise.</summary>
    Public Answer As Func(Of String, DialogResult)
    Private ReadOnly Pending As New List(Of KeyValuePair(Of Type, Action(Of Form)))

    Public Sub Run(ByVal body As Action)
        Messages.Clear()
        Pending.Clear()
        Answer = Function(s) DialogResult.Yes
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim watcher As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler watcher.Tick, AddressOf Watch
                                watcher.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    ' A program thread may still be handing work to this thread
                                    ' (Invoke); it waits for ever once this thread has ended.
                                    WaitFor(Function() False, 1)
                                    watcher.Stop()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(240000) Then Throw New TimeoutException("The forms did not finish; messages: " & String.Join(" | ", Messages))
        If failure IsNot Nothing Then Throw New Exception(failure.Message & " | messages: " & String.Join(" | ", Messages), failure)
    End Sub

    ''' <summary>Runs action once on the first visible form of type T, e.g. a modal dialog.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        Pending.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(DirectCast(f, T))))
    End Sub

    ''' <summary>
    ''' Answers a message box first; else starts the first pending action whose form shows. The
    ''' action runs after this tick, so that the next ticks can answer the dialogs it opens.
    ''' </summary>
    Private Sub Watch(ByVal sender As Object, ByVal e As EventArgs)
        Dim shown As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).ToList()
        For Each f As Form In shown
            If f.GetType.Name = "MessageBoxForm" Then
                Dim text As String = CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                f.DialogResult = Answer(text)
                Return
            End If
        Next
        For Each p As KeyValuePair(Of Type, Action(Of Form)) In Pending.ToList()
            Dim f As Form = shown.FirstOrDefault(Function(x) p.Key.IsInstanceOfType(x))
            If f IsNot Nothing Then
                Pending.Remove(p)
                f.BeginInvoke(New Action(Sub() p.Value.Invoke(f)))
                Return
            End If
        Next
    End Sub

    ''' <summary>Pumps the UI thread's messages until cond holds; False after the time runs out.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Double = 60) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

End Module
