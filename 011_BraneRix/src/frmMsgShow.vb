''' <summary>
''' The media / upgrade message dialog (called by ModGlobal.ShowMediaNotFound and frmEvalutation; no file defined it).
''' PictureBox1 asks for the product media, PictureBox2 says the upgrade file is not on it; OK closes.
''' Configured is "" while the application is configured (frmEvalutation.9.vb reads it).
''' </summary>
Public Class frmMsgShow
    Inherits System.Windows.Forms.Form

    Public Shared Configured As String = ""
    Friend WithEvents PictureBox1 As New PictureBox With {.Location = New Point(10, 10), .Size = New Size(380, 70)}
    Friend WithEvents PictureBox2 As New PictureBox With {.Location = New Point(10, 10), .Size = New Size(380, 70), .Visible = False}
    Friend WithEvents btnOk As New Button With {.Text = "OK", .Location = New Point(160, 90), .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(400, 125)
        Me.TopMost = True
        Me.ShowInTaskbar = False
        Me.Text = sApplicationName
        PictureBox1.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = "Please insert the product media (DVD) and click OK."})
        PictureBox2.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = "The upgrade file was not found on this media. Please insert the right media and click OK."})
        Me.Controls.AddRange(New Control() {PictureBox1, PictureBox2, btnOk})
        Me.AcceptButton = btnOk
    End Sub
End Class
