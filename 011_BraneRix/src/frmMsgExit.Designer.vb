<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgExit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PNL_MsgExit = New System.Windows.Forms.Panel
        Me.btnMsgOk1 = New System.Windows.Forms.PictureBox
        Me.btnMsgCancel1 = New System.Windows.Forms.PictureBox
        Me.btnMsgOk2 = New System.Windows.Forms.PictureBox
        Me.btnMsgCancel2 = New System.Windows.Forms.PictureBox
        Me.pictMsgBack = New System.Windows.Forms.PictureBox
        Me.PNL_MsgExit.SuspendLayout()
        CType(Me.btnMsgOk1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMsgCancel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMsgOk2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMsgCancel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictMsgBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PNL_MsgExit
        '
        Me.PNL_MsgExit.Controls.Add(Me.btnMsgOk1)
        Me.PNL_MsgExit.Controls.Add(Me.btnMsgCancel1)
        Me.PNL_MsgExit.Controls.Add(Me.btnMsgOk2)
        Me.PNL_MsgExit.Controls.Add(Me.btnMsgCancel2)
        Me.PNL_MsgExit.Controls.Add(Me.pictMsgBack)
        Me.PNL_MsgExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_MsgExit.Location = New System.Drawing.Point(0, 0)
        Me.PNL_MsgExit.Name = "PNL_MsgExit"
        Me.PNL_MsgExit.Size = New System.Drawing.Size(422, 146)
        Me.PNL_MsgExit.TabIndex = 22
        '
        'btnMsgOk1
        '
        Me.btnMsgOk1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMsgOk1.Image = My.Resources.Resources.dialog_ok
        Me.btnMsgOk1.Location = New System.Drawing.Point(120, 81)
        Me.btnMsgOk1.Name = "btnMsgOk1"
        Me.btnMsgOk1.Size = New System.Drawing.Size(68, 28)
        Me.btnMsgOk1.TabIndex = 18
        Me.btnMsgOk1.TabStop = False
        '
        'btnMsgCancel1
        '
        Me.btnMsgCancel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMsgCancel1.Image = My.Resources.Resources.dialog_cancel
        Me.btnMsgCancel1.Location = New System.Drawing.Point(234, 81)
        Me.btnMsgCancel1.Name = "btnMsgCancel1"
        Me.btnMsgCancel1.Size = New System.Drawing.Size(67, 28)
        Me.btnMsgCancel1.TabIndex = 18
        Me.btnMsgCancel1.TabStop = False
        '
        'btnMsgOk2
        '
        Me.btnMsgOk2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMsgOk2.Image = My.Resources.Resources.dialog_ok2
        Me.btnMsgOk2.Location = New System.Drawing.Point(120, 81)
        Me.btnMsgOk2.Name = "btnMsgOk2"
        Me.btnMsgOk2.Size = New System.Drawing.Size(68, 28)
        Me.btnMsgOk2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnMsgOk2.TabIndex = 22
        Me.btnMsgOk2.TabStop = False
        '
        'btnMsgCancel2
        '
        Me.btnMsgCancel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMsgCancel2.Image = My.Resources.Resources.dialog_cancel2
        Me.btnMsgCancel2.Location = New System.Drawing.Point(234, 81)
        Me.btnMsgCancel2.Name = "btnMsgCancel2"
        Me.btnMsgCancel2.Size = New System.Drawing.Size(67, 28)
        Me.btnMsgCancel2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnMsgCancel2.TabIndex = 21
        Me.btnMsgCancel2.TabStop = False
        '
        'pictMsgBack
        '
        Me.pictMsgBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pictMsgBack.Image = My.Resources.Resources._2dialog_msg
        Me.pictMsgBack.Location = New System.Drawing.Point(0, 0)
        Me.pictMsgBack.Name = "pictMsgBack"
        Me.pictMsgBack.Size = New System.Drawing.Size(422, 146)
        Me.pictMsgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pictMsgBack.TabIndex = 6
        Me.pictMsgBack.TabStop = False
        '
        'frmMsgExit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 146)
        Me.Controls.Add(Me.PNL_MsgExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMsgExit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMsgExit"
        Me.TopMost = True
        Me.PNL_MsgExit.ResumeLayout(False)
        CType(Me.btnMsgOk1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMsgCancel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMsgOk2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMsgCancel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictMsgBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PNL_MsgExit As System.Windows.Forms.Panel
    Friend WithEvents btnMsgOk1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnMsgCancel1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnMsgOk2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnMsgCancel2 As System.Windows.Forms.PictureBox
    Friend WithEvents pictMsgBack As System.Windows.Forms.PictureBox
End Class
