''' <summary>
''' Written from its one caller (Get_SerialNo_Validate): a message window whose Txtmsg collects the lines
''' about the entered activation code.
''' </summary>
Public Class ACode_FrmInetConnection
    Inherits Form

    Friend Txtmsg As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}

    Public Sub New()
        Text = "Activation"
        ClientSize = New Size(420, 160)
        Controls.Add(Txtmsg)
    End Sub
End Class
