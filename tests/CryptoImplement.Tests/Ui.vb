Imports System.Reflection

''' <summary>Closes each message box that opens (recording its text) and hands each other visible form to onForm.</summary>
Friend Class Watcher
    Implements IDisposable
    ''' <summary>
    ''' A concurrent queue, because the polling thread adds texts while the test thread reads them.
    ''' </summary>
    Public ReadOnly Messages As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly onForm As Action(Of Form)
    ''' <summary>
    ''' Signalled by Dispose; Poll waits on it both as its sleep and as its stop flag.
    ''' </summary>
    Private ReadOnly stopped As New Threading.ManualResetEvent(False)

    Sub New(Optional ByVal onForm As Action(Of Form) = Nothing)
        Me.onForm = onForm
        ' Polling starts in the constructor; the thread is a background thread, so it never keeps
        ' the test process alive.
        Dim t As New Threading.Thread(AddressOf Poll) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Poll()
        ' WaitOne(150) pauses 150 ms between sweeps and returns True at once after Dispose sets
        ' the event, which ends the loop.
        Do Until stopped.WaitOne(150)
            ' Errors during a sweep, such as a form closing while it is walked, are swallowed so
            ' polling goes on.
            Try
                ' ToArray takes a snapshot because closing forms changes OpenForms during the
                ' loop.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Not f.Visible OrElse Not f.IsHandleCreated Then Continue For
                    ' Mono's message box is recognised by its type name, and its text is read from
                    ' the private msgbox_text field by reflection.
                    If f.GetType().Name = "MessageBoxForm" Then
                        ' Invoke runs the read and Close on the thread that owns the form, since
                        ' this polling thread does not.
                        f.Invoke(New Action(Sub()
                                                Messages.Enqueue(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                                f.Close()
                                            End Sub))
                    ElseIf onForm IsNot Nothing Then
                        ' onForm runs on the form's own thread, so it can read controls and close
                        ' the form; it is called again on every sweep while the form stays
                        ' visible.
                        f.Invoke(New Action(Sub() onForm(f)))
                    End If
                Next
            Catch
            End Try
        Loop
    End Sub

    Public Shared Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 15000) As Boolean
        Dim sw = Stopwatch.StartNew()
        ' Pumps the calling thread's messages every 50 ms so forms shown on it can handle Invoke
        ' and close.
        Do Until cond() OrElse sw.ElapsedMilliseconds > ms
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        ' Re-checks the condition after the loop, so the result is False only if the condition
        ' still fails once ms has passed.
        Return cond()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only signals the polling thread; it does not wait for a sweep that is already running to
        ' finish.
        stopped.Set()
    End Sub
End Class
