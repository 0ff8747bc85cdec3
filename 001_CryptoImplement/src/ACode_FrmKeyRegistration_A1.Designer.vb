<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ACode_FrmKeyRegistration_A1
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKey1 = New System.Windows.Forms.TextBox()
        Me.txtKey2 = New System.Windows.Forms.TextBox()
        Me.txtKey3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSerialCode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAct1 = New System.Windows.Forms.TextBox()
        Me.txtAct2 = New System.Windows.Forms.TextBox()
        Me.txtAct3 = New System.Windows.Forms.TextBox()
        Me.txtAct4 = New System.Windows.Forms.TextBox()
        Me.txtAct5 = New System.Windows.Forms.TextBox()
        Me.txtAct6 = New System.Windows.Forms.TextBox()
        Me.btnValidate = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CD Key"
        '
        'txtKey1
        '
        Me.txtKey1.Location = New System.Drawing.Point(110, 12)
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.ReadOnly = True
        Me.txtKey1.Size = New System.Drawing.Size(60, 20)
        Me.txtKey1.TabIndex = 1
        '
        'txtKey2
        '
        Me.txtKey2.Location = New System.Drawing.Point(176, 12)
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.ReadOnly = True
        Me.txtKey2.Size = New System.Drawing.Size(60, 20)
        Me.txtKey2.TabIndex = 2
        '
        'txtKey3
        '
        Me.txtKey3.Location = New System.Drawing.Point(242, 12)
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.ReadOnly = True
        Me.txtKey3.Size = New System.Drawing.Size(60, 20)
        Me.txtKey3.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Serial Code"
        '
        'txtSerialCode
        '
        Me.txtSerialCode.Location = New System.Drawing.Point(110, 42)
        Me.txtSerialCode.Name = "txtSerialCode"
        Me.txtSerialCode.ReadOnly = True
        Me.txtSerialCode.Size = New System.Drawing.Size(192, 20)
        Me.txtSerialCode.TabIndex = 5
        Me.txtSerialCode.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Activation Code"
        '
        'txtAct1
        '
        Me.txtAct1.Enabled = False
        Me.txtAct1.Location = New System.Drawing.Point(110, 72)
        Me.txtAct1.Name = "txtAct1"
        Me.txtAct1.Size = New System.Drawing.Size(40, 20)
        Me.txtAct1.TabIndex = 7
        '
        'txtAct2
        '
        Me.txtAct2.Enabled = False
        Me.txtAct2.Location = New System.Drawing.Point(156, 72)
        Me.txtAct2.Name = "txtAct2"
        Me.txtAct2.Size = New System.Drawing.Size(40, 20)
        Me.txtAct2.TabIndex = 8
        '
        'txtAct3
        '
        Me.txtAct3.Enabled = False
        Me.txtAct3.Location = New System.Drawing.Point(202, 72)
        Me.txtAct3.Name = "txtAct3"
        Me.txtAct3.Size = New System.Drawing.Size(40, 20)
        Me.txtAct3.TabIndex = 9
        '
        'txtAct4
        '
        Me.txtAct4.Enabled = False
        Me.txtAct4.Location = New System.Drawing.Point(248, 72)
        Me.txtAct4.Name = "txtAct4"
        Me.txtAct4.Size = New System.Drawing.Size(40, 20)
        Me.txtAct4.TabIndex = 10
        '
        'txtAct5
        '
        Me.txtAct5.Enabled = False
        Me.txtAct5.Location = New System.Drawing.Point(294, 72)
        Me.txtAct5.Name = "txtAct5"
        Me.txtAct5.Size = New System.Drawing.Size(40, 20)
        Me.txtAct5.TabIndex = 11
        '
        'txtAct6
        '
        Me.txtAct6.Enabled = False
        Me.txtAct6.Location = New System.Drawing.Point(340, 72)
        Me.txtAct6.Name = "txtAct6"
        Me.txtAct6.Size = New System.Drawing.Size(40, 20)
        Me.txtAct6.TabIndex = 12
        '
        'btnValidate
        '
        Me.btnValidate.Location = New System.Drawing.Point(137, 112)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(77, 24)
        Me.btnValidate.TabIndex = 13
        Me.btnValidate.Text = "Validate"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnBack.Location = New System.Drawing.Point(220, 112)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(77, 24)
        Me.btnBack.TabIndex = 14
        Me.btnBack.Text = "< Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(303, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 24)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ACode_FrmKeyRegistration_A1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(392, 148)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.txtAct6)
        Me.Controls.Add(Me.txtAct5)
        Me.Controls.Add(Me.txtAct4)
        Me.Controls.Add(Me.txtAct3)
        Me.Controls.Add(Me.txtAct2)
        Me.Controls.Add(Me.txtAct1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSerialCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKey3)
        Me.Controls.Add(Me.txtKey2)
        Me.Controls.Add(Me.txtKey1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ACode_FrmKeyRegistration_A1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Key Registration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSerialCode As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAct1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct5 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct6 As System.Windows.Forms.TextBox
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
