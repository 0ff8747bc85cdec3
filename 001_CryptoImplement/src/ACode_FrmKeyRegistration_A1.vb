''' <summary>
''' Shows the CD key entered on the user form (txtKey1-3). Validate runs Get_SerialNo_Validate: stage 1 shows
''' this machine's serial code in txtSerialCode; stage 2 passes the activation code typed in six dash-separated
''' parts to the licence engine. Back returns OK (the user form opens again); Cancel returns Cancel.
''' </summary>
Public Class ACode_FrmKeyRegistration_A1
    Friend OkState As Short = 1

    Private Sub ACode_FrmKeyRegistration_A1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim parts() As String = Split(sCDKey & "--", "-")
        txtKey1.Text = parts(0)
        txtKey2.Text = parts(1)
        txtKey3.Text = parts(2)
        Me.Text = ProjectTitle
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        Dim txtAct() As TextBox = {txtAct1, txtAct2, txtAct3, txtAct4, txtAct5, txtAct6}
        Dim actKey As String = String.Join("-", Array.ConvertAll(txtAct, Function(t) t.Text))
        Dim serial As String = txtSerialCode.Text
        Get_SerialNo_Validate(OkState, Me, txtKey1.Text & "-" & txtKey2.Text & "-" & txtKey3.Text, serial, actKey)
        For Each t As TextBox In txtAct
            t.Enabled = (OkState = 2)
        Next
    End Sub
End Class
