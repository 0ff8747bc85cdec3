''' <summary>
''' A modal prompt that returns OK or Cancel through DialogResult, from mouse clicks or keys, and
''' closes itself. Confirming also deletes a UserDetails.html file at a fixed folder on the
''' application's drive. Each action has two stacked buttons that swap z-order on hover and leave,
''' and both buttons share one click handler.
''' </summary>
Public Class frmMsgExit
    Private Sub btnMsgOk1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgOk1.MouseHover
        ' Hovering the front button raises its twin. Leaving the twin restores the first.
        btnMsgOk2.BringToFront()
    End Sub
    Private Sub btnMsgOk2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgOk2.MouseLeave
        btnMsgOk1.BringToFront()
    End Sub

    Private Sub frmMsgExit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape cancels. Enter and Space both confirm.
            If e.KeyCode = Keys.Escape Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ElseIf e.KeyCode = Keys.Enter Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf e.KeyCode = Keys.Space Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim sf As StackFrame = New StackFrame
            Dim frame As StackFrame = st.GetFrame(2)
            ' The method name and line number come from a new StackFrame of this handler, not from
            ' the exception's trace.
            WriteLog("Error = " & ex.Message.ToString + " : Methodname = " & sf.GetMethod().Name.ToString() + " : Linenumber = " & sf.GetFileLineNumber(), "")
        End Try
    End Sub

    Private Sub frmMsgExit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        System.Media.SystemSounds.Asterisk.Play()
        ' Selecting the form on load and on every paint keeps key presses going to the form's
        ' KeyDown handler.
        Me.Select()
    End Sub
    Private Sub btnMsgCancel1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgCancel1.MouseHover
        btnMsgCancel2.BringToFront()
    End Sub
    Private Sub btnMsgCancel2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgCancel2.MouseLeave
        btnMsgCancel1.BringToFront()
    End Sub

    Private Sub btnMsgOk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgOk1.Click, btnMsgOk2.Click
        Try
            ' Substring(0, 2) keeps only the drive prefix. For example, "D:\App" becomes
            ' "D:\ValrelixDataStoreOnlineDVD\Files\UserDetails.html".
            If IO.File.Exists(ApplicationDirectoryPath.Substring(0, 2) & "\ValrelixDataStoreOnlineDVD\Files\UserDetails.html") Then
                IO.File.Delete(ApplicationDirectoryPath.Substring(0, 2) & "\ValrelixDataStoreOnlineDVD\Files\UserDetails.html")
            End If
        Catch ex As Exception 'Falke Error - Should not ever reach here..!
        End Try
        ' OK is returned even if the deletion failed, because any exception above is swallowed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnMsgCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsgCancel1.Click, btnMsgCancel2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmMsgExit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Me.Select()
    End Sub
End Class
