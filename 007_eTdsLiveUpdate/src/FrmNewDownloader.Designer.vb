<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewDownloader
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewDownloader))
        Me.Label_ValrelixLiveUpdate = New System.Windows.Forms.Label()
        Me.ListView_DTL_LUpdt = New System.Windows.Forms.ListView()
        Me._ListView_Ver_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me._ListView_Ver_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Status = New System.Windows.Forms.ColumnHeader()
        Me.label10 = New System.Windows.Forms.Label()
        Me.label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnDownload = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LstFiles = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_ValrelixLiveUpdate
        '
        Me.Label_ValrelixLiveUpdate.AutoSize = True
        Me.Label_ValrelixLiveUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_ValrelixLiveUpdate.Location = New System.Drawing.Point(13, 8)
        Me.Label_ValrelixLiveUpdate.Name = "Label_ValrelixLiveUpdate"
        Me.Label_ValrelixLiveUpdate.Size = New System.Drawing.Size(0, 17)
        Me.Label_ValrelixLiveUpdate.TabIndex = 31
        '
        'ListView_DTL_LUpdt
        '
        Me.ListView_DTL_LUpdt.BackColor = System.Drawing.Color.White
        Me.ListView_DTL_LUpdt.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListView_Ver_ColumnHeader_1, Me._ListView_Ver_ColumnHeader_2, Me.ColumnHeader_Status})
        Me.ListView_DTL_LUpdt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView_DTL_LUpdt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ListView_DTL_LUpdt.Location = New System.Drawing.Point(10, 39)
        Me.ListView_DTL_LUpdt.Name = "ListView_DTL_LUpdt"
        Me.ListView_DTL_LUpdt.Size = New System.Drawing.Size(542, 172)
        Me.ListView_DTL_LUpdt.TabIndex = 30
        Me.ListView_DTL_LUpdt.UseCompatibleStateImageBehavior = False
        Me.ListView_DTL_LUpdt.View = System.Windows.Forms.View.Details
        '
        '_ListView_Ver_ColumnHeader_1
        '
        Me._ListView_Ver_ColumnHeader_1.Text = "Updates"
        Me._ListView_Ver_ColumnHeader_1.Width = 100
        '
        '_ListView_Ver_ColumnHeader_2
        '
        Me._ListView_Ver_ColumnHeader_2.Text = "Description"
        Me._ListView_Ver_ColumnHeader_2.Width = 250
        '
        'ColumnHeader_Status
        '
        Me.ColumnHeader_Status.Text = "Status"
        Me.ColumnHeader_Status.Width = 200
        '
        'label10
        '
        Me.label10.BackColor = System.Drawing.Color.Transparent
        Me.label10.ForeColor = System.Drawing.Color.White
        Me.label10.Location = New System.Drawing.Point(10, 263)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(542, 16)
        Me.label10.TabIndex = 28
        '
        'label9
        '
        Me.label9.BackColor = System.Drawing.Color.Transparent
        Me.label9.ForeColor = System.Drawing.Color.White
        Me.label9.Location = New System.Drawing.Point(10, 248)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(542, 15)
        Me.label9.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(281, 318)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 19)
        Me.Label1.TabIndex = 29
        Me.Label1.Visible = False
        '
        'label8
        '
        Me.label8.BackColor = System.Drawing.Color.Transparent
        Me.label8.ForeColor = System.Drawing.Color.White
        Me.label8.Location = New System.Drawing.Point(10, 231)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(542, 14)
        Me.label8.TabIndex = 26
        '
        'label7
        '
        Me.label7.BackColor = System.Drawing.Color.Transparent
        Me.label7.ForeColor = System.Drawing.Color.White
        Me.label7.Location = New System.Drawing.Point(11, 214)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(541, 13)
        Me.label7.TabIndex = 25
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.White
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnClose.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.Black
        Me.BtnClose.Location = New System.Drawing.Point(474, 309)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(82, 30)
        Me.BtnClose.TabIndex = 24
        Me.BtnClose.Text = "&Close"
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnDownload
        '
        Me.BtnDownload.BackColor = System.Drawing.Color.MediumBlue
        Me.BtnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDownload.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDownload.ForeColor = System.Drawing.Color.White
        Me.BtnDownload.Location = New System.Drawing.Point(389, 309)
        Me.BtnDownload.Name = "BtnDownload"
        Me.BtnDownload.Size = New System.Drawing.Size(82, 30)
        Me.BtnDownload.TabIndex = 23
        Me.BtnDownload.Text = "&Update"
        Me.BtnDownload.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.White
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 282)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(542, 11)
        Me.ProgressBar1.TabIndex = 22
        '
        'LstFiles
        '
        Me.LstFiles.BackColor = System.Drawing.Color.Azure
        Me.LstFiles.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstFiles.FormattingEnabled = True
        Me.LstFiles.ItemHeight = 14
        Me.LstFiles.Location = New System.Drawing.Point(10, 39)
        Me.LstFiles.Name = "LstFiles"
        Me.LstFiles.Size = New System.Drawing.Size(12, 172)
        Me.LstFiles.TabIndex = 21
        '
        'Panel1
        '
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(562, 27)
        Me.Panel1.TabIndex = 9005
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.Location = New System.Drawing.Point(8, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(183, 15)
        Me.Label36.TabIndex = 2
        Me.Label36.Text = "Valrelix eTDS version download"
        '
        'FrmNewDownloader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(167, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(562, 347)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label_ValrelixLiveUpdate)
        Me.Controls.Add(Me.ListView_DTL_LUpdt)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnDownload)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.LstFiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNewDownloader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Valrelix Data Download "
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_ValrelixLiveUpdate As System.Windows.Forms.Label
    Public WithEvents ListView_DTL_LUpdt As System.Windows.Forms.ListView
    Public WithEvents _ListView_Ver_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListView_Ver_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Status As System.Windows.Forms.ColumnHeader
    Private WithEvents label10 As System.Windows.Forms.Label
    Private WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnDownload As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LstFiles As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
End Class
