Partial Class frmEvalutation
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblAllStatus As System.Windows.Forms.Label
    Friend WithEvents LblAllVldFrm As System.Windows.Forms.Label
    Friend WithEvents LblAllVldUpto As System.Windows.Forms.Label
    Friend WithEvents LblAll_LK As System.Windows.Forms.Label
    Friend WithEvents Pict_DTL As System.Windows.Forms.PictureBox
    Friend WithEvents Pict_CL As System.Windows.Forms.PictureBox
    Friend WithEvents Pict_ST As System.Windows.Forms.PictureBox
    Friend WithEvents Pict_All As System.Windows.Forms.PictureBox
    Friend WithEvents Pict_Activate As System.Windows.Forms.PictureBox
    Friend WithEvents Pict_Rnu As System.Windows.Forms.PictureBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblActivating4 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrintFax As System.Windows.Forms.PictureBox
    Friend WithEvents btnEmail As System.Windows.Forms.PictureBox
    Friend WithEvents btnValrelix As System.Windows.Forms.PictureBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtBussnessPh As System.Windows.Forms.TextBox
    Friend WithEvents btnActivateOffline2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnActivateOnline2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnActivateOffline As System.Windows.Forms.PictureBox
    Friend WithEvents btnActivateOnline As System.Windows.Forms.PictureBox
    Friend WithEvents PictStep1RegStep2b As System.Windows.Forms.PictureBox
    Friend WithEvents PictStep1RegStep2a As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtAnniver As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBirthDay As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblWrong As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.PictureBox

    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.ComboBox
    Friend WithEvents txtCity As System.Windows.Forms.ComboBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
