''' <summary>
''' Presents a start-up choice between evaluating the product, opening a web page, or registering
''' it. Load shows an image and the remaining trial days. Button1 then acts on the selected radio
''' button. DoRegistration cycles through the user and key registration dialogs. The declining paths
''' call GlobalVar.DeleteMainProjExe.
''' </summary>
Public Class frmOptionForm
    Public objComClass As New ComClassGlobal
    ''' <summary>
    ''' Shared, so the trial choice can still be read through the class after this form has closed.
    ''' </summary>
    Public Shared bRegisteredUserTrial As Boolean = False

    Private Sub frmOptionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ImageNew must hold a valid image path before this form loads, or Bitmap.FromFile throws.
        PictureBox1.Image = Bitmap.FromFile(GlobalVar.ImageNew)

        If CRYPTO.GetDaysLeft > 0 Then
            rd1.Text = "I wish to evaluate Valrelix's Tax Deducted at Source. " & CRYPTO.GetDaysLeft() & " Days Remaining for evaluation"
        Else
            ' With zero or fewer days left, the trial option cannot be picked.
            rd1.Enabled = False
            rd1.Text = "Your Evaluation Period is expired."
        End If

        Me.Text = GlobalVar.ProjectTitle
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If rd3.Checked = True Then
            Me.Hide()
            DoRegistration()
        ElseIf rd2.Checked = True Then
            System.Diagnostics.Process.Start("http://www.valrelix.example/BookShop/DispCatBooksJournal.aspx?cid=4")
            GlobalVar.DeleteMainProjExe()
        ElseIf rd1.Checked = True Then
            Me.Hide()
            bRegisteredUserTrial = True
        Else
            ' Having no option selected is treated the same as declining.
            GlobalVar.DeleteMainProjExe()
        End If
        ' Every branch ends here, including after DoRegistration returns.
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GlobalVar.DeleteMainProjExe()

    End Sub

    ''' <summary>
    ''' While the key form returns OK, both forms are shown again; any other
    ''' result from it closes this form and the running product.
    ''' </summary>
    Public Sub DoRegistration()
        Dim FrmuserObj As New ACode_FrmUserRegistration
        Dim FrmKeyObj As New ACode_FrmKeyRegistration_A1
' New form instances are built on each pass because a disposed form cannot be shown again.
L:
        FrmuserObj = New ACode_FrmUserRegistration
        FrmuserObj.ShowDialog()
        Dim rValue As DialogResult = FrmuserObj.DialogResult
        FrmuserObj.Close()
        FrmuserObj.Dispose()
        If rValue <> DialogResult.OK Then
            ' Close does not leave the method, so the key form below is still shown.
            Me.Close()
        End If
        FrmKeyObj = New ACode_FrmKeyRegistration_A1
        FrmKeyObj.ShowDialog()
        rValue = FrmKeyObj.DialogResult
        FrmKeyObj.Close()
        FrmKeyObj.Dispose()
        If rValue <> DialogResult.OK Then
            Me.Close()
        End If
        If rValue = DialogResult.OK Then
            GoTo L
        Else
            GlobalVar.DeleteMainProjExe()
        End If
    End Sub
End Class
