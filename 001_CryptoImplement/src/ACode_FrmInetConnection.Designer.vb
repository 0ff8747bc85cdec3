<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ACode_FrmInetConnection
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Txtmsg = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Txtmsg
        '
        Me.Txtmsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Txtmsg.Location = New System.Drawing.Point(0, 0)
        Me.Txtmsg.Multiline = True
        Me.Txtmsg.Name = "Txtmsg"
        Me.Txtmsg.ReadOnly = True
        Me.Txtmsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txtmsg.Size = New System.Drawing.Size(420, 160)
        Me.Txtmsg.TabIndex = 0
        '
        'ACode_FrmInetConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 160)
        Me.Controls.Add(Me.Txtmsg)
        Me.Name = "ACode_FrmInetConnection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Txtmsg As System.Windows.Forms.TextBox
End Class
