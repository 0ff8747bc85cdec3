''' <summary>
''' Written from its callers (frmOptionForm.DoRegistration, Get_SerialNo_Validate): shows the CD key entered on
''' the user form (txtKey1-3). Stage 1 (Validate) shows this machine's serial code in txtSerialCode; stage 2
''' passes the activation code typed in six dash-separated parts to the licence engine. Back returns OK (the
''' user form opens again); Cancel returns Cancel.
''' </summary>
Public Class ACode_FrmKeyRegistration_A1
    Inherits Form

    Friend txtKey1 As New TextBox With {.ReadOnly = True, .Width = 60}
    Friend txtKey2 As New TextBox With {.ReadOnly = True, .Width = 60}
    Friend txtKey3 As New TextBox With {.ReadOnly = True, .Width = 60}
    Friend txtSerialCode As New TextBox With {.ReadOnly = True, .Width = 200, .Visible = False}
    Friend txtAct(5) As TextBox
    Friend WithEvents btnValidate As New Button With {.Text = "Validate"}
    Friend WithEvents btnBack As New Button With {.Text = "< Back", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Friend OkState As Short = 1

    Public Sub New()
        Text = "Key Registration"
        ClientSize = New Size(460, 170)
        Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        p.Controls.AddRange(New Control() {New Label With {.Text = "CD Key", .Width = 90}, txtKey1, txtKey2, txtKey3})
        p.SetFlowBreak(txtKey3, True)
        p.Controls.AddRange(New Control() {New Label With {.Text = "Serial Code", .Width = 90}, txtSerialCode})
        p.SetFlowBreak(txtSerialCode, True)
        p.Controls.Add(New Label With {.Text = "Activation Code", .Width = 90})
        For i As Integer = 0 To 5
            txtAct(i) = New TextBox With {.Width = 50, .Enabled = False}
            p.Controls.Add(txtAct(i))
        Next
        p.SetFlowBreak(txtAct(5), True)
        p.Controls.AddRange(New Control() {btnValidate, btnBack, btnCancel})
        Controls.Add(p)
        CancelButton = btnCancel
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim parts() As String = Split(sCDKey & "--", "-")
        txtKey1.Text = parts(0) : txtKey2.Text = parts(1) : txtKey3.Text = parts(2)
        Me.Text = ProjectTitle
    End Sub

    Private Sub btnValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnValidate.Click
        Dim actKey As String = String.Join("-", Array.ConvertAll(txtAct, Function(t) t.Text))
        Dim serial As String = txtSerialCode.Text
        Get_SerialNo_Validate(OkState, Me, txtKey1.Text & "-" & txtKey2.Text & "-" & txtKey3.Text, serial, actKey)
        For Each t As TextBox In txtAct
            t.Enabled = (OkState = 2)
        Next
    End Sub
End Class
