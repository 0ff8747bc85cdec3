''' <summary>
''' Shows each form on its own STA thread with its own message loop, so a host (or Sub Main) goes on while the
''' form stays open. ShowForm adds a form to that loop; MessageLoopExit is raised when the last of its forms has
''' closed and the loop has ended.
''' </summary>
Public Class FormManager
    Public Event MessageLoopExit()
    Private invoker As Control
    Private ReadOnly ready As New Threading.ManualResetEvent(False)
    Private openForms As Integer

    Public Sub New(ByVal frm As Form)
        Dim t As New Threading.Thread(Sub()
                                          invoker = New Control
                                          Dim h As IntPtr = invoker.Handle
                                          Track(frm)
                                          ready.Set()
                                          Do While openForms > 0
                                              Application.DoEvents()
                                              Threading.Thread.Sleep(10)
                                          Loop
                                          RaiseEvent MessageLoopExit()
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
    End Sub

    Public Sub ShowForm(ByVal frm As Form)
        ready.WaitOne()
        invoker.Invoke(New Action(Sub() Track(frm)))
    End Sub

    Private Sub Track(ByVal frm As Form)
        openForms += 1
        AddHandler frm.FormClosed, Sub() openForms -= 1
        frm.Show()
    End Sub
End Class
