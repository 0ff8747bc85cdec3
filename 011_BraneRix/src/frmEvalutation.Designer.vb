Partial Class frmEvalutation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvalutation))
        Me.PnlEvaluate1 = New System.Windows.Forms.Panel
        Me.Lblguest2 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.btnOnlineSupport1 = New System.Windows.Forms.PictureBox
        Me.PictTitle1 = New System.Windows.Forms.PictureBox
        Me.lblupdateversion1 = New System.Windows.Forms.Label
        Me.PnlCdKey = New System.Windows.Forms.Panel
        Me.PictureBox28 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LblActivating4 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.txtCDKey2 = New System.Windows.Forms.TextBox
        Me.txtCDKey1 = New System.Windows.Forms.TextBox
        Me.txtCDKey3 = New System.Windows.Forms.TextBox
        Me.PictureBox30 = New System.Windows.Forms.PictureBox
        Me.PictureBox29 = New System.Windows.Forms.PictureBox
        Me.DTLWebBrowser = New System.Windows.Forms.WebBrowser
        Me.PnlEvaluate2 = New System.Windows.Forms.Panel
        Me.lblKeyEntered1 = New System.Windows.Forms.TextBox
        Me.lblSerializationCode1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.btnOnlineSupport2 = New System.Windows.Forms.PictureBox
        Me.PictTitle2 = New System.Windows.Forms.PictureBox
        Me.lblupdateversion2 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnProceed2 = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtOrg = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.CmbReffered = New System.Windows.Forms.ComboBox
        Me.txtCity = New System.Windows.Forms.ComboBox
        Me.txtState = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.PictureBox
        Me.PictureBox14 = New System.Windows.Forms.PictureBox
        Me.txtBirthDay = New System.Windows.Forms.DateTimePicker
        Me.txtAnniver = New System.Windows.Forms.DateTimePicker
        Me.txtRefferedSource = New System.Windows.Forms.TextBox
        Me.txtBussnessPh = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CombSalut = New System.Windows.Forms.ComboBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.txtSTD = New System.Windows.Forms.TextBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.txtISD = New System.Windows.Forms.TextBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.txtArea = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.txtLandmark = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.txtStreet = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.txtFloor = New System.Windows.Forms.TextBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Lblguest1 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.PictureBox27 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.txteMail = New System.Windows.Forms.TextBox
        Me.txtMobile = New System.Windows.Forms.TextBox
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.txtDesign = New System.Windows.Forms.TextBox
        Me.txtPIN = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtFrstName = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.PnlEvaluate3 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.btnValrelix = New System.Windows.Forms.PictureBox
        Me.btnEmail = New System.Windows.Forms.PictureBox
        Me.btnPrintFax = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtEnterActivationCode = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.btnClick2ActivateProduct = New System.Windows.Forms.PictureBox
        Me.PictureBox15 = New System.Windows.Forms.PictureBox
        Me.PictureBox16 = New System.Windows.Forms.PictureBox
        Me.PictureBox13 = New System.Windows.Forms.PictureBox
        Me.PictStep1RegStep2b = New System.Windows.Forms.PictureBox
        Me.PictStep1RegStep2a = New System.Windows.Forms.PictureBox
        Me.btnActivateOnline = New System.Windows.Forms.PictureBox
        Me.btnActivateOnline2 = New System.Windows.Forms.PictureBox
        Me.PictureBox34 = New System.Windows.Forms.PictureBox
        Me.btnActivateOffline1 = New System.Windows.Forms.PictureBox
        Me.btnActivateOnline1 = New System.Windows.Forms.PictureBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.LblUpdatedUpto = New System.Windows.Forms.Label
        Me.PictureBox31 = New System.Windows.Forms.PictureBox
        Me.Lblguest3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictStep1RegStep2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblKeyEntered2 = New System.Windows.Forms.TextBox
        Me.lblSerializationCode2 = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.btnClickActivateOnline = New System.Windows.Forms.PictureBox
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.btnActivateOffline = New System.Windows.Forms.PictureBox
        Me.btnActivateOffline2 = New System.Windows.Forms.PictureBox
        Me.btnOnlineSupport3 = New System.Windows.Forms.PictureBox
        Me.PictTitle3 = New System.Windows.Forms.PictureBox
        Me.lblupdateversion3 = New System.Windows.Forms.Label
        Me.PnlEvaluate4 = New System.Windows.Forms.Panel
        Me.btnOnlineSupport4 = New System.Windows.Forms.PictureBox
        Me.lblupdateversion4 = New System.Windows.Forms.Label
        Me.PictTitle4 = New System.Windows.Forms.PictureBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.PnlCon = New System.Windows.Forms.Panel
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.PictureBox20 = New System.Windows.Forms.PictureBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.btnProceed2StartDTL = New System.Windows.Forms.PictureBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PNL_RegistrationDetails = New System.Windows.Forms.Panel
        Me.PictureBox26 = New System.Windows.Forms.PictureBox
        Me.PictTitleRD = New System.Windows.Forms.PictureBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.PictureBox18 = New System.Windows.Forms.PictureBox
        Me.PictureBox19 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Lblguest4 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Pict_Rnu = New System.Windows.Forms.PictureBox
        Me.Pict_Activate = New System.Windows.Forms.PictureBox
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.LblDTL = New System.Windows.Forms.Label
        Me.LblDTLStatus = New System.Windows.Forms.Label
        Me.LblDTLVldFrm = New System.Windows.Forms.Label
        Me.LblDTLVldUpto = New System.Windows.Forms.Label
        Me.LblDTL_LK = New System.Windows.Forms.Label
        Me.LblCL = New System.Windows.Forms.Label
        Me.LblCLStatus = New System.Windows.Forms.Label
        Me.LblCLVldFrm = New System.Windows.Forms.Label
        Me.LblCLVldUpto = New System.Windows.Forms.Label
        Me.LblCL_LK = New System.Windows.Forms.Label
        Me.LblST = New System.Windows.Forms.Label
        Me.LblSTStatus = New System.Windows.Forms.Label
        Me.LblSTVldFrm = New System.Windows.Forms.Label
        Me.LblSTVldUpto = New System.Windows.Forms.Label
        Me.LblST_LK = New System.Windows.Forms.Label
        Me.LblAll = New System.Windows.Forms.Label
        Me.LblAllStatus = New System.Windows.Forms.Label
        Me.LblAllVldFrm = New System.Windows.Forms.Label
        Me.LblAllVldUpto = New System.Windows.Forms.Label
        Me.LblAll_LK = New System.Windows.Forms.Label
        Me.Pict_DTL = New System.Windows.Forms.PictureBox
        Me.Pict_CL = New System.Windows.Forms.PictureBox
        Me.Pict_ST = New System.Windows.Forms.PictureBox
        Me.Pict_All = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlevaluate0 = New System.Windows.Forms.Panel
        Me.Label44 = New System.Windows.Forms.Label
        Me.PictTitle0 = New System.Windows.Forms.PictureBox
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.PictureBox24 = New System.Windows.Forms.PictureBox
        Me.PictureBox17 = New System.Windows.Forms.PictureBox
        Me.Radio_Eva = New System.Windows.Forms.RadioButton
        Me.Radio_Pur = New System.Windows.Forms.RadioButton
        Me.Radio_Act = New System.Windows.Forms.RadioButton
        Me.btnbg = New System.Windows.Forms.PictureBox
        Me.pnlwebuser = New System.Windows.Forms.Panel
        Me.PictureBox21 = New System.Windows.Forms.PictureBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Textpswrd = New System.Windows.Forms.TextBox
        Me.LblWrong = New System.Windows.Forms.Label
        Me.PictureBox25 = New System.Windows.Forms.PictureBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label70 = New System.Windows.Forms.Label
        Me.TextUserEmail = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Radio_contvistr = New System.Windows.Forms.RadioButton
        Me.Radio_extngAcc = New System.Windows.Forms.RadioButton
        Me.Label71 = New System.Windows.Forms.Label
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.lblNews = New System.Windows.Forms.Label
        Me.lbUserUpdatedUpto = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Pict_MediaErr = New System.Windows.Forms.PictureBox
        Me.Pict_MediaNot = New System.Windows.Forms.PictureBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.PnlEvaluate1.SuspendLayout()
        CType(Me.btnOnlineSupport1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictTitle1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlCdKey.SuspendLayout()
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox29, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlEvaluate2.SuspendLayout()
        CType(Me.btnOnlineSupport2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictTitle2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.btnProceed2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlEvaluate3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel12.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnValrelix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintFax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.btnClick2ActivateProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictStep1RegStep2b, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictStep1RegStep2a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActivateOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActivateOnline2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActivateOffline1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActivateOnline1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.PictureBox31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictStep1RegStep2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.btnClickActivateOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActivateOffline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActivateOffline2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOnlineSupport3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictTitle3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlEvaluate4.SuspendLayout()
        CType(Me.btnOnlineSupport4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictTitle4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.PnlCon.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnProceed2StartDTL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_RegistrationDetails.SuspendLayout()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictTitleRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_Rnu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_Activate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Pict_DTL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_CL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_ST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_All, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlevaluate0.SuspendLayout()
        CType(Me.PictTitle0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnbg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlwebuser.SuspendLayout()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_MediaErr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict_MediaNot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlEvaluate1
        '
        Me.PnlEvaluate1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PnlEvaluate1.BackColor = System.Drawing.Color.White
        Me.PnlEvaluate1.Controls.Add(Me.Lblguest2)
        Me.PnlEvaluate1.Controls.Add(Me.Label61)
        Me.PnlEvaluate1.Controls.Add(Me.btnOnlineSupport1)
        Me.PnlEvaluate1.Controls.Add(Me.PictTitle1)
        Me.PnlEvaluate1.Controls.Add(Me.lblupdateversion1)
        Me.PnlEvaluate1.Controls.Add(Me.PnlCdKey)
        Me.PnlEvaluate1.Location = New System.Drawing.Point(41, 80)
        Me.PnlEvaluate1.Name = "PnlEvaluate1"
        Me.PnlEvaluate1.Size = New System.Drawing.Size(974, 6051)
        Me.PnlEvaluate1.TabIndex = 2
        Me.PnlEvaluate1.Visible = False
        '
        'Lblguest2
        '
        Me.Lblguest2.AutoSize = True
        Me.Lblguest2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblguest2.Location = New System.Drawing.Point(63, 106)
        Me.Lblguest2.Name = "Lblguest2"
        Me.Lblguest2.Size = New System.Drawing.Size(44, 13)
        Me.Lblguest2.TabIndex = 106
        Me.Lblguest2.Text = "Guest"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(6, 106)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(58, 13)
        Me.Label61.TabIndex = 104
        Me.Label61.Text = "Welcome"
        '
        'btnOnlineSupport1
        '
        Me.btnOnlineSupport1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOnlineSupport1.Image = CType(resources.GetObject("btnOnlineSupport1.Image"), System.Drawing.Image)
        Me.btnOnlineSupport1.Location = New System.Drawing.Point(814, 3)
        Me.btnOnlineSupport1.Name = "btnOnlineSupport1"
        Me.btnOnlineSupport1.Size = New System.Drawing.Size(156, 34)
        Me.btnOnlineSupport1.TabIndex = 3
        Me.btnOnlineSupport1.TabStop = False
        Me.btnOnlineSupport1.Visible = False
        '
        'PictTitle1
        '
        Me.PictTitle1.BackgroundImage = CType(resources.GetObject("PictTitle1.BackgroundImage"), System.Drawing.Image)
        Me.PictTitle1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictTitle1.Location = New System.Drawing.Point(0, 0)
        Me.PictTitle1.Name = "PictTitle1"
        Me.PictTitle1.Size = New System.Drawing.Size(974, 100)
        Me.PictTitle1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictTitle1.TabIndex = 1
        Me.PictTitle1.TabStop = False
        '
        'lblupdateversion1
        '
        Me.lblupdateversion1.AutoSize = True
        Me.lblupdateversion1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblupdateversion1.Location = New System.Drawing.Point(963, 34)
        Me.lblupdateversion1.Name = "lblupdateversion1"
        Me.lblupdateversion1.Size = New System.Drawing.Size(0, 19)
        Me.lblupdateversion1.TabIndex = 4
        '
        'PnlCdKey
        '
        Me.PnlCdKey.Controls.Add(Me.PictureBox28)
        Me.PnlCdKey.Controls.Add(Me.PictureBox4)
        Me.PnlCdKey.Controls.Add(Me.PictureBox1)
        Me.PnlCdKey.Controls.Add(Me.Panel6)
        Me.PnlCdKey.Controls.Add(Me.Panel5)
        Me.PnlCdKey.Controls.Add(Me.PictureBox30)
        Me.PnlCdKey.Controls.Add(Me.PictureBox29)
        Me.PnlCdKey.Location = New System.Drawing.Point(6, 137)
        Me.PnlCdKey.Name = "PnlCdKey"
        Me.PnlCdKey.Size = New System.Drawing.Size(963, 354)
        Me.PnlCdKey.TabIndex = 116
        '
        'PictureBox28
        '
        Me.PictureBox28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox28.BackgroundImage = CType(resources.GetObject("PictureBox28.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox28.Location = New System.Drawing.Point(364, 27)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(235, 24)
        Me.PictureBox28.TabIndex = 108
        Me.PictureBox28.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Location = New System.Drawing.Point(442, 325)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(79, 23)
        Me.PictureBox4.TabIndex = 19
        Me.PictureBox4.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox1.TabIndex = 105
        Me.PictureBox1.TabStop = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel1)
        Me.Panel6.Controls.Add(Me.Label35)
        Me.Panel6.Location = New System.Drawing.Point(219, 207)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(524, 112)
        Me.Panel6.TabIndex = 115
        Me.Panel6.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Controls.Add(Me.LblActivating4)
        Me.Panel1.Location = New System.Drawing.Point(10, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(505, 59)
        Me.Panel1.TabIndex = 113
        '
        'LblActivating4
        '
        Me.LblActivating4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblActivating4.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblActivating4.ForeColor = System.Drawing.Color.White
        Me.LblActivating4.Location = New System.Drawing.Point(0, 0)
        Me.LblActivating4.Name = "LblActivating4"
        Me.LblActivating4.Size = New System.Drawing.Size(505, 59)
        Me.LblActivating4.TabIndex = 113
        Me.LblActivating4.Text = "Valrelix's Direct Tax Laws"
        Me.LblActivating4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(116, 12)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(289, 23)
        Me.Label35.TabIndex = 112
        Me.Label35.Text = "You are trying to activate the"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.Controls.Add(Me.txtCDKey2)
        Me.Panel5.Controls.Add(Me.txtCDKey1)
        Me.Panel5.Controls.Add(Me.txtCDKey3)
        Me.Panel5.Location = New System.Drawing.Point(308, 59)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(347, 114)
        Me.Panel5.TabIndex = 107
        '
        'txtCDKey2
        '
        Me.txtCDKey2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCDKey2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCDKey2.Location = New System.Drawing.Point(137, 37)
        Me.txtCDKey2.MaxLength = 4
        Me.txtCDKey2.Name = "txtCDKey2"
        Me.txtCDKey2.Size = New System.Drawing.Size(61, 23)
        Me.txtCDKey2.TabIndex = 2
        Me.txtCDKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCDKey1
        '
        Me.txtCDKey1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCDKey1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCDKey1.Location = New System.Drawing.Point(60, 37)
        Me.txtCDKey1.MaxLength = 4
        Me.txtCDKey1.Name = "txtCDKey1"
        Me.txtCDKey1.Size = New System.Drawing.Size(61, 23)
        Me.txtCDKey1.TabIndex = 1
        Me.txtCDKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCDKey3
        '
        Me.txtCDKey3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCDKey3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCDKey3.Location = New System.Drawing.Point(213, 37)
        Me.txtCDKey3.MaxLength = 4
        Me.txtCDKey3.Name = "txtCDKey3"
        Me.txtCDKey3.Size = New System.Drawing.Size(61, 23)
        Me.txtCDKey3.TabIndex = 3
        Me.txtCDKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox30
        '
        Me.PictureBox30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox30.BackgroundImage = CType(resources.GetObject("PictureBox30.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox30.Location = New System.Drawing.Point(879, 296)
        Me.PictureBox30.Name = "PictureBox30"
        Me.PictureBox30.Size = New System.Drawing.Size(68, 23)
        Me.PictureBox30.TabIndex = 110
        Me.PictureBox30.TabStop = False
        '
        'PictureBox29
        '
        Me.PictureBox29.Image = CType(resources.GetObject("PictureBox29.Image"), System.Drawing.Image)
        Me.PictureBox29.Location = New System.Drawing.Point(0, 184)
        Me.PictureBox29.Name = "PictureBox29"
        Me.PictureBox29.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox29.TabIndex = 109
        Me.PictureBox29.TabStop = False
        '
        'DTLWebBrowser
        '
        Me.DTLWebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DTLWebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.DTLWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.DTLWebBrowser.Name = "DTLWebBrowser"
        Me.DTLWebBrowser.ScrollBarsEnabled = False
        Me.DTLWebBrowser.Size = New System.Drawing.Size(1253, 795)
        Me.DTLWebBrowser.TabIndex = 12
        Me.DTLWebBrowser.Visible = False
        '
        'PnlEvaluate2
        '
        Me.PnlEvaluate2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PnlEvaluate2.Controls.Add(Me.lblKeyEntered1)
        Me.PnlEvaluate2.Controls.Add(Me.lblSerializationCode1)
        Me.PnlEvaluate2.Controls.Add(Me.Label8)
        Me.PnlEvaluate2.Controls.Add(Me.Label27)
        Me.PnlEvaluate2.Controls.Add(Me.btnOnlineSupport2)
        Me.PnlEvaluate2.Controls.Add(Me.PictTitle2)
        Me.PnlEvaluate2.Controls.Add(Me.lblupdateversion2)
        Me.PnlEvaluate2.Controls.Add(Me.Panel4)
        Me.PnlEvaluate2.Location = New System.Drawing.Point(41, 80)
        Me.PnlEvaluate2.Name = "PnlEvaluate2"
        Me.PnlEvaluate2.Size = New System.Drawing.Size(974, 6047)
        Me.PnlEvaluate2.TabIndex = 8
        Me.PnlEvaluate2.Visible = False
        '
        'lblKeyEntered1
        '
        Me.lblKeyEntered1.BackColor = System.Drawing.Color.White
        Me.lblKeyEntered1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblKeyEntered1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblKeyEntered1.ForeColor = System.Drawing.Color.Blue
        Me.lblKeyEntered1.Location = New System.Drawing.Point(163, 52)
        Me.lblKeyEntered1.Name = "lblKeyEntered1"
        Me.lblKeyEntered1.ReadOnly = True
        Me.lblKeyEntered1.Size = New System.Drawing.Size(17, 16)
        Me.lblKeyEntered1.TabIndex = 102
        Me.lblKeyEntered1.Text = "A"
        Me.lblKeyEntered1.Visible = False
        '
        'lblSerializationCode1
        '
        Me.lblSerializationCode1.BackColor = System.Drawing.Color.White
        Me.lblSerializationCode1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblSerializationCode1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblSerializationCode1.ForeColor = System.Drawing.Color.Blue
        Me.lblSerializationCode1.Location = New System.Drawing.Point(163, 76)
        Me.lblSerializationCode1.Name = "lblSerializationCode1"
        Me.lblSerializationCode1.ReadOnly = True
        Me.lblSerializationCode1.Size = New System.Drawing.Size(17, 16)
        Me.lblSerializationCode1.TabIndex = 101
        Me.lblSerializationCode1.Text = "B"
        Me.lblSerializationCode1.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Key Entered"
        Me.Label8.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(14, 76)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(139, 16)
        Me.Label27.TabIndex = 16
        Me.Label27.Text = "Serialization Code"
        Me.Label27.Visible = False
        '
        'btnOnlineSupport2
        '
        Me.btnOnlineSupport2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOnlineSupport2.Image = CType(resources.GetObject("btnOnlineSupport2.Image"), System.Drawing.Image)
        Me.btnOnlineSupport2.Location = New System.Drawing.Point(814, 3)
        Me.btnOnlineSupport2.Name = "btnOnlineSupport2"
        Me.btnOnlineSupport2.Size = New System.Drawing.Size(156, 34)
        Me.btnOnlineSupport2.TabIndex = 3
        Me.btnOnlineSupport2.TabStop = False
        Me.btnOnlineSupport2.Visible = False
        '
        'PictTitle2
        '
        Me.PictTitle2.BackgroundImage = CType(resources.GetObject("PictTitle2.BackgroundImage"), System.Drawing.Image)
        Me.PictTitle2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictTitle2.Location = New System.Drawing.Point(0, 0)
        Me.PictTitle2.Name = "PictTitle2"
        Me.PictTitle2.Size = New System.Drawing.Size(974, 100)
        Me.PictTitle2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictTitle2.TabIndex = 1
        Me.PictTitle2.TabStop = False
        '
        'lblupdateversion2
        '
        Me.lblupdateversion2.AutoSize = True
        Me.lblupdateversion2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblupdateversion2.Location = New System.Drawing.Point(963, 34)
        Me.lblupdateversion2.Name = "lblupdateversion2"
        Me.lblupdateversion2.Size = New System.Drawing.Size(0, 19)
        Me.lblupdateversion2.TabIndex = 4
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.btnProceed2)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Controls.Add(Me.txtOrg)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.CmbReffered)
        Me.Panel4.Controls.Add(Me.txtCity)
        Me.Panel4.Controls.Add(Me.txtState)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.btnBack)
        Me.Panel4.Controls.Add(Me.PictureBox14)
        Me.Panel4.Controls.Add(Me.txtBirthDay)
        Me.Panel4.Controls.Add(Me.txtAnniver)
        Me.Panel4.Controls.Add(Me.txtRefferedSource)
        Me.Panel4.Controls.Add(Me.txtBussnessPh)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.CombSalut)
        Me.Panel4.Controls.Add(Me.Label83)
        Me.Panel4.Controls.Add(Me.txtSTD)
        Me.Panel4.Controls.Add(Me.Label82)
        Me.Panel4.Controls.Add(Me.Label53)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.Label81)
        Me.Panel4.Controls.Add(Me.txtISD)
        Me.Panel4.Controls.Add(Me.Label80)
        Me.Panel4.Controls.Add(Me.txtArea)
        Me.Panel4.Controls.Add(Me.Label79)
        Me.Panel4.Controls.Add(Me.txtLandmark)
        Me.Panel4.Controls.Add(Me.Label78)
        Me.Panel4.Controls.Add(Me.txtStreet)
        Me.Panel4.Controls.Add(Me.Label77)
        Me.Panel4.Controls.Add(Me.txtFloor)
        Me.Panel4.Controls.Add(Me.Label76)
        Me.Panel4.Controls.Add(Me.Label75)
        Me.Panel4.Controls.Add(Me.Label74)
        Me.Panel4.Controls.Add(Me.Lblguest1)
        Me.Panel4.Controls.Add(Me.Label72)
        Me.Panel4.Controls.Add(Me.PictureBox27)
        Me.Panel4.Controls.Add(Me.PictureBox7)
        Me.Panel4.Controls.Add(Me.txteMail)
        Me.Panel4.Controls.Add(Me.txtMobile)
        Me.Panel4.Controls.Add(Me.txtCountry)
        Me.Panel4.Controls.Add(Me.txtDesign)
        Me.Panel4.Controls.Add(Me.txtPIN)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Label51)
        Me.Panel4.Controls.Add(Me.txtLastName)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.txtFrstName)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.Label58)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.TextBox16)
        Me.Panel4.Controls.Add(Me.Label48)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.Label18)
        Me.Panel4.Controls.Add(Me.Label57)
        Me.Panel4.Controls.Add(Me.Label20)
        Me.Panel4.Controls.Add(Me.Label46)
        Me.Panel4.Controls.Add(Me.Label22)
        Me.Panel4.Controls.Add(Me.Label52)
        Me.Panel4.Controls.Add(Me.Label43)
        Me.Panel4.Controls.Add(Me.Label24)
        Me.Panel4.Controls.Add(Me.Label49)
        Me.Panel4.Controls.Add(Me.Label56)
        Me.Panel4.Controls.Add(Me.Label55)
        Me.Panel4.Controls.Add(Me.Label50)
        Me.Panel4.Controls.Add(Me.Label47)
        Me.Panel4.Controls.Add(Me.Label42)
        Me.Panel4.Controls.Add(Me.Label25)
        Me.Panel4.Controls.Add(Me.Label26)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.Label59)
        Me.Panel4.Location = New System.Drawing.Point(0, 107)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(974, 5973)
        Me.Panel4.TabIndex = 11
        '
        'btnProceed2
        '
        Me.btnProceed2.BackgroundImage = CType(resources.GetObject("btnProceed2.BackgroundImage"), System.Drawing.Image)
        Me.btnProceed2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProceed2.Location = New System.Drawing.Point(655, 473)
        Me.btnProceed2.Name = "btnProceed2"
        Me.btnProceed2.Size = New System.Drawing.Size(82, 27)
        Me.btnProceed2.TabIndex = 14
        Me.btnProceed2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(30, 498)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(182, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "*Marked fields are mandatory."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(133, 162)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 13)
        Me.Label21.TabIndex = 131
        Me.Label21.Text = "*"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(35, 166)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(102, 13)
        Me.Label19.TabIndex = 129
        Me.Label19.Text = "Organization  :"
        '
        'txtOrg
        '
        Me.txtOrg.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrg.Location = New System.Drawing.Point(163, 161)
        Me.txtOrg.MaxLength = 225
        Me.txtOrg.Name = "txtOrg"
        Me.txtOrg.Size = New System.Drawing.Size(220, 23)
        Me.txtOrg.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(656, 351)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(173, 12)
        Me.Label11.TabIndex = 128
        Me.Label11.Text = "Format Should be (DD/MM/YYYY)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(957, 379)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(173, 12)
        Me.Label9.TabIndex = 127
        Me.Label9.Text = "Format Should be (DD/MM/YYYY)"
        Me.Label9.Visible = False
        '
        'CmbReffered
        '
        Me.CmbReffered.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbReffered.FormattingEnabled = True
        Me.CmbReffered.Items.AddRange(New Object() {"Book Seller", "Company Representative", "University", "Professor", "Referred by Friend", "In-print Promotion", "Online Promotion", "Others", "Social Sites"})
        Me.CmbReffered.Location = New System.Drawing.Point(163, 413)
        Me.CmbReffered.MaxLength = 125
        Me.CmbReffered.Name = "CmbReffered"
        Me.CmbReffered.Size = New System.Drawing.Size(220, 24)
        Me.CmbReffered.TabIndex = 18
        '
        'txtCity
        '
        Me.txtCity.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.FormattingEnabled = True
        Me.txtCity.Items.AddRange(New Object() {"Andaman and Nicobar", "Andhra Pradesh", "Arunachal Pradesh", "Assam", "Bihar", "Chandigarh", "Chhattisgarh", "Dadra and Nagar Haveli", "Daman and Diu", "Delhi", "Goa", "Gujarat", "Guwahati", "Haryana", "Himachal Pradesh", "Jammu and Kashmir", "Jharkhand", "Karnataka", "Kerala", "Lakshadweep", "Madhya Pradesh", "Maharashtra", "Manipur", "Meghalaya", "Mizoram", "Nagaland", "Orissa", "Puducherry", "Punjab", "Rajasthan", "Sikkim", "Tamil Nadu", "Tripura", "Uttarakhand", "Uttar Pradesh", "West Bengal"})
        Me.txtCity.Location = New System.Drawing.Point(163, 288)
        Me.txtCity.MaxLength = 125
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(220, 24)
        Me.txtCity.TabIndex = 12
        '
        'txtState
        '
        Me.txtState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtState.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.FormattingEnabled = True
        Me.txtState.Items.AddRange(New Object() {"Andaman and Nicobar Islands", "Andhra Pradesh", "Arunachal Pradesh", "Assam", "Bihar", "Chandigarh", "Chhattisgarh", "Dadra and Nagar Haveli", "Daman and Diu", "Delhi", "Goa", "Gujarat", "Guwahati", "Haryana", "Himachal Pradesh", "Jammu and Kashmir", "Jharkhand", "Karnataka", "Kerala", "Lakshadweep", "Madhya Pradesh", "Maharashtra", "Manipur", "Meghalaya", "Mizoram", "Nagaland", "Orissa", "Pondicherry", "Punjab", "Rajasthan", "Sikkim", "Tamil Nadu", "Tripura", "Uttar Pradesh", "Uttaranchal", "West Bengal"})
        Me.txtState.Location = New System.Drawing.Point(655, 220)
        Me.txtState.MaxLength = 125
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(220, 24)
        Me.txtState.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(562, 228)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 126
        Me.Label2.Text = "*"
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnBack.BackgroundImage = CType(resources.GetObject("btnBack.BackgroundImage"), System.Drawing.Image)
        Me.btnBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Location = New System.Drawing.Point(814, 477)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(68, 23)
        Me.btnBack.TabIndex = 125
        Me.btnBack.TabStop = False
        '
        'PictureBox14
        '
        Me.PictureBox14.Image = CType(resources.GetObject("PictureBox14.Image"), System.Drawing.Image)
        Me.PictureBox14.Location = New System.Drawing.Point(5, 517)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox14.TabIndex = 124
        Me.PictureBox14.TabStop = False
        '
        'txtBirthDay
        '
        Me.txtBirthDay.CustomFormat = "dd/MM/yyyy"
        Me.txtBirthDay.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtBirthDay.Location = New System.Drawing.Point(656, 329)
        Me.txtBirthDay.Name = "txtBirthDay"
        Me.txtBirthDay.Size = New System.Drawing.Size(220, 20)
        Me.txtBirthDay.TabIndex = 15
        '
        'txtAnniver
        '
        Me.txtAnniver.CalendarTitleBackColor = System.Drawing.Color.LightCoral
        Me.txtAnniver.CustomFormat = "dd/MM/yyyy"
        Me.txtAnniver.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtAnniver.Location = New System.Drawing.Point(957, 358)
        Me.txtAnniver.Name = "txtAnniver"
        Me.txtAnniver.Size = New System.Drawing.Size(220, 20)
        Me.txtAnniver.TabIndex = 17
        Me.txtAnniver.Visible = False
        '
        'txtRefferedSource
        '
        Me.txtRefferedSource.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRefferedSource.Location = New System.Drawing.Point(658, 370)
        Me.txtRefferedSource.MaxLength = 25
        Me.txtRefferedSource.Name = "txtRefferedSource"
        Me.txtRefferedSource.Size = New System.Drawing.Size(220, 23)
        Me.txtRefferedSource.TabIndex = 17
        '
        'txtBussnessPh
        '
        Me.txtBussnessPh.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBussnessPh.Location = New System.Drawing.Point(656, 295)
        Me.txtBussnessPh.MaxLength = 25
        Me.txtBussnessPh.Name = "txtBussnessPh"
        Me.txtBussnessPh.Size = New System.Drawing.Size(220, 23)
        Me.txtBussnessPh.TabIndex = 13
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(33, 474)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(348, 18)
        Me.CheckBox1.TabIndex = 19
        Me.CheckBox1.Text = "Please tick if you wish to receive product updates from Valrelix."
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CombSalut
        '
        Me.CombSalut.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CombSalut.FormattingEnabled = True
        Me.CombSalut.Items.AddRange(New Object() {"Adv", "CA", "CS", "CMA", "Dr.", "GSTP", "Mr.", "Mrs.", "Ms.", "Prof."})
        Me.CombSalut.Location = New System.Drawing.Point(655, 85)
        Me.CombSalut.MaxLength = 50
        Me.CombSalut.Name = "CombSalut"
        Me.CombSalut.Size = New System.Drawing.Size(220, 24)
        Me.CombSalut.TabIndex = 1
        Me.CombSalut.Text = "Mr"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Verdana", 6.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(32, 392)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(122, 12)
        Me.Label83.TabIndex = 121
        Me.Label83.Text = "(For sending password)"
        '
        'txtSTD
        '
        Me.txtSTD.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTD.Location = New System.Drawing.Point(-282, 369)
        Me.txtSTD.MaxLength = 6
        Me.txtSTD.Name = "txtSTD"
        Me.txtSTD.Size = New System.Drawing.Size(220, 23)
        Me.txtSTD.TabIndex = 16
        Me.txtSTD.Visible = False
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(-413, 374)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(76, 13)
        Me.Label82.TabIndex = 119
        Me.Label82.Text = "STD Code :"
        Me.Label82.Visible = False
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(659, 394)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(203, 13)
        Me.Label53.TabIndex = 4
        Me.Label53.Text = "Reffered Source can not be blank "
        Me.Label53.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(655, 275)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(161, 13)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Pin Code can not be blank "
        Me.Label23.Visible = False
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(951, 332)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(95, 13)
        Me.Label81.TabIndex = 118
        Me.Label81.Text = "Anniversary :"
        Me.Label81.Visible = False
        '
        'txtISD
        '
        Me.txtISD.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtISD.Location = New System.Drawing.Point(960, 292)
        Me.txtISD.MaxLength = 6
        Me.txtISD.Name = "txtISD"
        Me.txtISD.Size = New System.Drawing.Size(220, 23)
        Me.txtISD.TabIndex = 13
        Me.txtISD.Visible = False
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(951, 273)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(74, 13)
        Me.Label80.TabIndex = 116
        Me.Label80.Text = "ISD Code :"
        Me.Label80.Visible = False
        '
        'txtArea
        '
        Me.txtArea.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArea.Location = New System.Drawing.Point(163, 254)
        Me.txtArea.MaxLength = 225
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(220, 23)
        Me.txtArea.TabIndex = 10
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(34, 254)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(101, 13)
        Me.Label79.TabIndex = 114
        Me.Label79.Text = "Area Locality :"
        '
        'txtLandmark
        '
        Me.txtLandmark.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLandmark.Location = New System.Drawing.Point(655, 190)
        Me.txtLandmark.MaxLength = 225
        Me.txtLandmark.Name = "txtLandmark"
        Me.txtLandmark.Size = New System.Drawing.Size(220, 23)
        Me.txtLandmark.TabIndex = 7
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(524, 195)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(87, 13)
        Me.Label78.TabIndex = 112
        Me.Label78.Text = "Landmarks :"
        '
        'txtStreet
        '
        Me.txtStreet.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreet.Location = New System.Drawing.Point(163, 220)
        Me.txtStreet.MaxLength = 225
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.Size = New System.Drawing.Size(220, 23)
        Me.txtStreet.TabIndex = 8
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(34, 225)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(120, 13)
        Me.Label77.TabIndex = 110
        Me.Label77.Text = "Street/Road No. :"
        '
        'txtFloor
        '
        Me.txtFloor.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFloor.Location = New System.Drawing.Point(655, 158)
        Me.txtFloor.MaxLength = 225
        Me.txtFloor.Name = "txtFloor"
        Me.txtFloor.Size = New System.Drawing.Size(220, 23)
        Me.txtFloor.TabIndex = 5
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(524, 163)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(104, 13)
        Me.Label76.TabIndex = 108
        Me.Label76.Text = "Flat/Door No. :"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(524, 88)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(81, 13)
        Me.Label75.TabIndex = 106
        Me.Label75.Text = "Salutation :"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Verdana", 6.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(35, 103)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(122, 12)
        Me.Label74.TabIndex = 105
        Me.Label74.Text = "(For sending password)"
        '
        'Lblguest1
        '
        Me.Lblguest1.AutoSize = True
        Me.Lblguest1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblguest1.Location = New System.Drawing.Point(62, 5)
        Me.Lblguest1.Name = "Lblguest1"
        Me.Lblguest1.Size = New System.Drawing.Size(44, 13)
        Me.Lblguest1.TabIndex = 103
        Me.Lblguest1.Text = "Guest"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(5, 5)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(58, 13)
        Me.Label72.TabIndex = 101
        Me.Label72.Text = "Welcome"
        '
        'PictureBox27
        '
        Me.PictureBox27.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox27.Image = CType(resources.GetObject("PictureBox27.Image"), System.Drawing.Image)
        Me.PictureBox27.Location = New System.Drawing.Point(332, 3)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(301, 18)
        Me.PictureBox27.TabIndex = 104
        Me.PictureBox27.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(6, 20)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox7.TabIndex = 102
        Me.PictureBox7.TabStop = False
        '
        'txteMail
        '
        Me.txteMail.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txteMail.Location = New System.Drawing.Point(163, 84)
        Me.txteMail.MaxLength = 225
        Me.txteMail.Name = "txteMail"
        Me.txteMail.Size = New System.Drawing.Size(220, 23)
        Me.txteMail.TabIndex = 0
        '
        'txtMobile
        '
        Me.txtMobile.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobile.Location = New System.Drawing.Point(163, 371)
        Me.txtMobile.MaxLength = 25
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(220, 23)
        Me.txtMobile.TabIndex = 16
        '
        'txtCountry
        '
        Me.txtCountry.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(163, 330)
        Me.txtCountry.MaxLength = 125
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(220, 23)
        Me.txtCountry.TabIndex = 14
        '
        'txtDesign
        '
        Me.txtDesign.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesign.Location = New System.Drawing.Point(163, 190)
        Me.txtDesign.MaxLength = 225
        Me.txtDesign.Name = "txtDesign"
        Me.txtDesign.Size = New System.Drawing.Size(220, 23)
        Me.txtDesign.TabIndex = 6
        '
        'txtPIN
        '
        Me.txtPIN.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPIN.Location = New System.Drawing.Point(655, 251)
        Me.txtPIN.MaxLength = 6
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.Size = New System.Drawing.Size(220, 23)
        Me.txtPIN.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(525, 331)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Birth Date :"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(525, 376)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(112, 13)
        Me.Label51.TabIndex = 4
        Me.Label51.Text = "Reffered Source"
        '
        'txtLastName
        '
        Me.txtLastName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastName.Location = New System.Drawing.Point(655, 123)
        Me.txtLastName.MaxLength = 225
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(220, 23)
        Me.txtLastName.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(527, 300)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(116, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Business Phone :"
        '
        'txtFrstName
        '
        Me.txtFrstName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrstName.Location = New System.Drawing.Point(163, 123)
        Me.txtFrstName.MaxLength = 225
        Me.txtFrstName.Name = "txtFrstName"
        Me.txtFrstName.Size = New System.Drawing.Size(220, 23)
        Me.txtFrstName.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(32, 338)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Country"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(526, 228)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(57, 13)
        Me.Label58.TabIndex = 4
        Me.Label58.Text = "State   :"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(34, 195)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Designation :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(525, 258)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Zip Code"
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TextBox16.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox16.Location = New System.Drawing.Point(8, 38)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Size = New System.Drawing.Size(957, 38)
        Me.TextBox16.TabIndex = 100
        Me.TextBox16.Text = "Please fill the details correctly so as to enable us to verify your credentials f" & _
            "or support, regular updates etc."
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(32, 420)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(83, 13)
        Me.Label48.TabIndex = 4
        Me.Label48.Text = "Reffered By"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(524, 127)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(83, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Last Name :"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(32, 295)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "City"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(163, 393)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(169, 13)
        Me.Label57.TabIndex = 4
        Me.Label57.Text = "Mobile No. can not be blank "
        Me.Label57.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(163, 106)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(142, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "E-mail can not be blank"
        Me.Label20.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(166, 438)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(177, 13)
        Me.Label46.TabIndex = 4
        Me.Label46.Text = "Reffered by can not be blank "
        Me.Label46.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(163, 351)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(156, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Country can not be blank "
        Me.Label22.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(634, 374)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(14, 13)
        Me.Label52.TabIndex = 4
        Me.Label52.Text = "*"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(113, 420)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(14, 13)
        Me.Label43.TabIndex = 4
        Me.Label43.Text = "*"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(163, 313)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(133, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "City can not be blank "
        Me.Label24.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(60, 295)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(14, 13)
        Me.Label49.TabIndex = 4
        Me.Label49.Text = "*"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(121, 374)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(14, 13)
        Me.Label56.TabIndex = 4
        Me.Label56.Text = "*"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(73, 87)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(14, 13)
        Me.Label55.TabIndex = 4
        Me.Label55.Text = "*"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(86, 339)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(14, 13)
        Me.Label50.TabIndex = 4
        Me.Label50.Text = "*"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(585, 259)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(14, 13)
        Me.Label47.TabIndex = 4
        Me.Label47.Text = "*"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(108, 128)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(14, 13)
        Me.Label42.TabIndex = 4
        Me.Label42.Text = "*"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(163, 145)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(143, 13)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Name can not be blank "
        Me.Label25.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(34, 127)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "First Name    :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(35, 87)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Email   :"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(32, 375)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(109, 13)
        Me.Label59.TabIndex = 4
        Me.Label59.Text = "Mobile Phone   :"
        '
        'PnlEvaluate3
        '
        Me.PnlEvaluate3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PnlEvaluate3.Controls.Add(Me.Panel3)
        Me.PnlEvaluate3.Controls.Add(Me.btnOnlineSupport3)
        Me.PnlEvaluate3.Controls.Add(Me.PictTitle3)
        Me.PnlEvaluate3.Controls.Add(Me.lblupdateversion3)
        Me.PnlEvaluate3.Location = New System.Drawing.Point(41, 80)
        Me.PnlEvaluate3.Name = "PnlEvaluate3"
        Me.PnlEvaluate3.Size = New System.Drawing.Size(974, 6052)
        Me.PnlEvaluate3.TabIndex = 10
        Me.PnlEvaluate3.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.Panel12)
        Me.Panel3.Controls.Add(Me.PictureBox15)
        Me.Panel3.Controls.Add(Me.PictureBox16)
        Me.Panel3.Controls.Add(Me.PictureBox13)
        Me.Panel3.Controls.Add(Me.PictStep1RegStep2b)
        Me.Panel3.Controls.Add(Me.PictStep1RegStep2a)
        Me.Panel3.Controls.Add(Me.btnActivateOnline)
        Me.Panel3.Controls.Add(Me.btnActivateOnline2)
        Me.Panel3.Controls.Add(Me.PictureBox34)
        Me.Panel3.Controls.Add(Me.btnActivateOffline1)
        Me.Panel3.Controls.Add(Me.btnActivateOnline1)
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Controls.Add(Me.PictureBox31)
        Me.Panel3.Controls.Add(Me.Lblguest3)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.PictStep1RegStep2)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.Label45)
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.btnActivateOffline)
        Me.Panel3.Controls.Add(Me.btnActivateOffline2)
        Me.Panel3.Location = New System.Drawing.Point(0, 106)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(974, 5946)
        Me.Panel3.TabIndex = 11
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.PictureBox10)
        Me.Panel12.Controls.Add(Me.GroupBox3)
        Me.Panel12.Controls.Add(Me.PictureBox6)
        Me.Panel12.Controls.Add(Me.btnValrelix)
        Me.Panel12.Controls.Add(Me.btnEmail)
        Me.Panel12.Controls.Add(Me.btnPrintFax)
        Me.Panel12.Controls.Add(Me.GroupBox2)
        Me.Panel12.Controls.Add(Me.Label30)
        Me.Panel12.Controls.Add(Me.txtEnterActivationCode)
        Me.Panel12.Controls.Add(Me.Label32)
        Me.Panel12.Controls.Add(Me.btnClick2ActivateProduct)
        Me.Panel12.Location = New System.Drawing.Point(6, 205)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(962, 288)
        Me.Panel12.TabIndex = 117
        Me.Panel12.Visible = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(2, 193)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox10.TabIndex = 5
        Me.PictureBox10.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 204)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(947, 43)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(10, 9)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(926, 31)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = resources.GetString("Label29.Text")
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = CType(resources.GetObject("PictureBox6.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(9, 255)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(291, 24)
        Me.PictureBox6.TabIndex = 19
        Me.PictureBox6.TabStop = False
        '
        'btnValrelix
        '
        Me.btnValrelix.BackgroundImage = CType(resources.GetObject("btnValrelix.BackgroundImage"), System.Drawing.Image)
        Me.btnValrelix.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnValrelix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnValrelix.Location = New System.Drawing.Point(351, 7)
        Me.btnValrelix.Name = "btnValrelix"
        Me.btnValrelix.Size = New System.Drawing.Size(148, 27)
        Me.btnValrelix.TabIndex = 18
        Me.btnValrelix.TabStop = False
        '
        'btnEmail
        '
        Me.btnEmail.BackgroundImage = CType(resources.GetObject("btnEmail.BackgroundImage"), System.Drawing.Image)
        Me.btnEmail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEmail.Location = New System.Drawing.Point(229, 7)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(115, 27)
        Me.btnEmail.TabIndex = 17
        Me.btnEmail.TabStop = False
        '
        'btnPrintFax
        '
        Me.btnPrintFax.BackgroundImage = CType(resources.GetObject("btnPrintFax.BackgroundImage"), System.Drawing.Image)
        Me.btnPrintFax.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPrintFax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrintFax.Location = New System.Drawing.Point(108, 7)
        Me.btnPrintFax.Name = "btnPrintFax"
        Me.btnPrintFax.Size = New System.Drawing.Size(115, 27)
        Me.btnPrintFax.TabIndex = 16
        Me.btnPrintFax.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Location = New System.Drawing.Point(506, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(352, 32)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Blue
        Me.Label36.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.Location = New System.Drawing.Point(-3, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(358, 28)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Call Valrelix's Support center at +91-00-55550100"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(1, 176)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(119, 14)
        Me.Label30.TabIndex = 4
        Me.Label30.Text = "TROUBLESHOOT"
        '
        'txtEnterActivationCode
        '
        Me.txtEnterActivationCode.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnterActivationCode.Location = New System.Drawing.Point(357, 74)
        Me.txtEnterActivationCode.Name = "txtEnterActivationCode"
        Me.txtEnterActivationCode.Size = New System.Drawing.Size(260, 23)
        Me.txtEnterActivationCode.TabIndex = 12
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(284, 53)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(404, 14)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Enter the Activation Code here after receving from Valrelix"
        '
        'btnClick2ActivateProduct
        '
        Me.btnClick2ActivateProduct.BackgroundImage = CType(resources.GetObject("btnClick2ActivateProduct.BackgroundImage"), System.Drawing.Image)
        Me.btnClick2ActivateProduct.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClick2ActivateProduct.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClick2ActivateProduct.Location = New System.Drawing.Point(354, 112)
        Me.btnClick2ActivateProduct.Name = "btnClick2ActivateProduct"
        Me.btnClick2ActivateProduct.Size = New System.Drawing.Size(265, 26)
        Me.btnClick2ActivateProduct.TabIndex = 5
        Me.btnClick2ActivateProduct.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox15.BackgroundImage = CType(resources.GetObject("PictureBox15.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox15.Location = New System.Drawing.Point(893, 520)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(68, 23)
        Me.PictureBox15.TabIndex = 127
        Me.PictureBox15.TabStop = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Image = CType(resources.GetObject("PictureBox16.Image"), System.Drawing.Image)
        Me.PictureBox16.Location = New System.Drawing.Point(6, 501)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox16.TabIndex = 126
        Me.PictureBox16.TabStop = False
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(3, 49)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox13.TabIndex = 5
        Me.PictureBox13.TabStop = False
        '
        'PictStep1RegStep2b
        '
        Me.PictStep1RegStep2b.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictStep1RegStep2b.Image = CType(resources.GetObject("PictStep1RegStep2b.Image"), System.Drawing.Image)
        Me.PictStep1RegStep2b.Location = New System.Drawing.Point(324, 3)
        Me.PictStep1RegStep2b.Name = "PictStep1RegStep2b"
        Me.PictStep1RegStep2b.Size = New System.Drawing.Size(301, 18)
        Me.PictStep1RegStep2b.TabIndex = 123
        Me.PictStep1RegStep2b.TabStop = False
        Me.PictStep1RegStep2b.Visible = False
        '
        'PictStep1RegStep2a
        '
        Me.PictStep1RegStep2a.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictStep1RegStep2a.Image = CType(resources.GetObject("PictStep1RegStep2a.Image"), System.Drawing.Image)
        Me.PictStep1RegStep2a.Location = New System.Drawing.Point(324, 3)
        Me.PictStep1RegStep2a.Name = "PictStep1RegStep2a"
        Me.PictStep1RegStep2a.Size = New System.Drawing.Size(301, 18)
        Me.PictStep1RegStep2a.TabIndex = 122
        Me.PictStep1RegStep2a.TabStop = False
        Me.PictStep1RegStep2a.Visible = False
        '
        'btnActivateOnline
        '
        Me.btnActivateOnline.BackgroundImage = CType(resources.GetObject("btnActivateOnline.BackgroundImage"), System.Drawing.Image)
        Me.btnActivateOnline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActivateOnline.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActivateOnline.Location = New System.Drawing.Point(166, 139)
        Me.btnActivateOnline.Name = "btnActivateOnline"
        Me.btnActivateOnline.Size = New System.Drawing.Size(135, 26)
        Me.btnActivateOnline.TabIndex = 120
        Me.btnActivateOnline.TabStop = False
        Me.btnActivateOnline.Visible = False
        '
        'btnActivateOnline2
        '
        Me.btnActivateOnline2.BackgroundImage = CType(resources.GetObject("btnActivateOnline2.BackgroundImage"), System.Drawing.Image)
        Me.btnActivateOnline2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActivateOnline2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActivateOnline2.Location = New System.Drawing.Point(166, 139)
        Me.btnActivateOnline2.Name = "btnActivateOnline2"
        Me.btnActivateOnline2.Size = New System.Drawing.Size(135, 26)
        Me.btnActivateOnline2.TabIndex = 118
        Me.btnActivateOnline2.TabStop = False
        Me.btnActivateOnline2.Visible = False
        '
        'PictureBox34
        '
        Me.PictureBox34.Image = CType(resources.GetObject("PictureBox34.Image"), System.Drawing.Image)
        Me.PictureBox34.Location = New System.Drawing.Point(113, 174)
        Me.PictureBox34.Name = "PictureBox34"
        Me.PictureBox34.Size = New System.Drawing.Size(747, 12)
        Me.PictureBox34.TabIndex = 112
        Me.PictureBox34.TabStop = False
        '
        'btnActivateOffline1
        '
        Me.btnActivateOffline1.BackgroundImage = CType(resources.GetObject("btnActivateOffline1.BackgroundImage"), System.Drawing.Image)
        Me.btnActivateOffline1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActivateOffline1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActivateOffline1.Location = New System.Drawing.Point(519, 139)
        Me.btnActivateOffline1.Name = "btnActivateOffline1"
        Me.btnActivateOffline1.Size = New System.Drawing.Size(135, 26)
        Me.btnActivateOffline1.TabIndex = 111
        Me.btnActivateOffline1.TabStop = False
        '
        'btnActivateOnline1
        '
        Me.btnActivateOnline1.BackgroundImage = CType(resources.GetObject("btnActivateOnline1.BackgroundImage"), System.Drawing.Image)
        Me.btnActivateOnline1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActivateOnline1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActivateOnline1.Location = New System.Drawing.Point(331, 139)
        Me.btnActivateOnline1.Name = "btnActivateOnline1"
        Me.btnActivateOnline1.Size = New System.Drawing.Size(135, 26)
        Me.btnActivateOnline1.TabIndex = 110
        Me.btnActivateOnline1.TabStop = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Blue
        Me.Panel8.Controls.Add(Me.LblUpdatedUpto)
        Me.Panel8.Location = New System.Drawing.Point(300, 22)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(364, 24)
        Me.Panel8.TabIndex = 109
        '
        'LblUpdatedUpto
        '
        Me.LblUpdatedUpto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblUpdatedUpto.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUpdatedUpto.ForeColor = System.Drawing.Color.White
        Me.LblUpdatedUpto.Location = New System.Drawing.Point(0, 0)
        Me.LblUpdatedUpto.Name = "LblUpdatedUpto"
        Me.LblUpdatedUpto.Size = New System.Drawing.Size(364, 24)
        Me.LblUpdatedUpto.TabIndex = 5
        Me.LblUpdatedUpto.Text = "Updated upto version"
        Me.LblUpdatedUpto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox31
        '
        Me.PictureBox31.Image = CType(resources.GetObject("PictureBox31.Image"), System.Drawing.Image)
        Me.PictureBox31.Location = New System.Drawing.Point(114, 117)
        Me.PictureBox31.Name = "PictureBox31"
        Me.PictureBox31.Size = New System.Drawing.Size(747, 12)
        Me.PictureBox31.TabIndex = 108
        Me.PictureBox31.TabStop = False
        '
        'Lblguest3
        '
        Me.Lblguest3.AutoSize = True
        Me.Lblguest3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblguest3.Location = New System.Drawing.Point(62, 5)
        Me.Lblguest3.Name = "Lblguest3"
        Me.Lblguest3.Size = New System.Drawing.Size(44, 13)
        Me.Lblguest3.TabIndex = 106
        Me.Lblguest3.Text = "Guest"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 105
        Me.Label6.Text = "Welcome"
        '
        'PictStep1RegStep2
        '
        Me.PictStep1RegStep2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictStep1RegStep2.Image = CType(resources.GetObject("PictStep1RegStep2.Image"), System.Drawing.Image)
        Me.PictStep1RegStep2.Location = New System.Drawing.Point(324, 3)
        Me.PictStep1RegStep2.Name = "PictStep1RegStep2"
        Me.PictStep1RegStep2.Size = New System.Drawing.Size(301, 18)
        Me.PictStep1RegStep2.TabIndex = 107
        Me.PictStep1RegStep2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.lblKeyEntered2)
        Me.GroupBox1.Controls.Add(Me.lblSerializationCode2)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Location = New System.Drawing.Point(311, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(345, 55)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'lblKeyEntered2
        '
        Me.lblKeyEntered2.BackColor = System.Drawing.Color.White
        Me.lblKeyEntered2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblKeyEntered2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblKeyEntered2.ForeColor = System.Drawing.Color.Blue
        Me.lblKeyEntered2.Location = New System.Drawing.Point(129, 13)
        Me.lblKeyEntered2.Name = "lblKeyEntered2"
        Me.lblKeyEntered2.ReadOnly = True
        Me.lblKeyEntered2.Size = New System.Drawing.Size(210, 13)
        Me.lblKeyEntered2.TabIndex = 13
        '
        'lblSerializationCode2
        '
        Me.lblSerializationCode2.BackColor = System.Drawing.Color.White
        Me.lblSerializationCode2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblSerializationCode2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblSerializationCode2.ForeColor = System.Drawing.Color.Blue
        Me.lblSerializationCode2.Location = New System.Drawing.Point(129, 34)
        Me.lblSerializationCode2.Name = "lblSerializationCode2"
        Me.lblSerializationCode2.ReadOnly = True
        Me.lblSerializationCode2.Size = New System.Drawing.Size(210, 13)
        Me.lblSerializationCode2.TabIndex = 13
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(1, 13)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(86, 13)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "Key Entered"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(1, 34)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(125, 13)
        Me.Label39.TabIndex = 4
        Me.Label39.Text = "Serialization Code"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Silver
        Me.Label45.Location = New System.Drawing.Point(410, 257)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(155, 29)
        Me.Label45.TabIndex = 124
        Me.Label45.Text = "Please wait..."
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.GroupBox4)
        Me.Panel11.Controls.Add(Me.btnClickActivateOnline)
        Me.Panel11.Controls.Add(Me.PictureBox11)
        Me.Panel11.Location = New System.Drawing.Point(107, 224)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(764, 165)
        Me.Panel11.TabIndex = 116
        Me.Panel11.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox4.Location = New System.Drawing.Point(13, 55)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(740, 52)
        Me.GroupBox4.TabIndex = 114
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "TROUBLESHOOT"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(5, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(729, 27)
        Me.Label31.TabIndex = 114
        Me.Label31.Text = resources.GetString("Label31.Text")
        '
        'btnClickActivateOnline
        '
        Me.btnClickActivateOnline.BackgroundImage = CType(resources.GetObject("btnClickActivateOnline.BackgroundImage"), System.Drawing.Image)
        Me.btnClickActivateOnline.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClickActivateOnline.Location = New System.Drawing.Point(255, 5)
        Me.btnClickActivateOnline.Name = "btnClickActivateOnline"
        Me.btnClickActivateOnline.Size = New System.Drawing.Size(262, 25)
        Me.btnClickActivateOnline.TabIndex = 5
        Me.btnClickActivateOnline.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.BackgroundImage = CType(resources.GetObject("PictureBox11.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(16, 113)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(291, 24)
        Me.PictureBox11.TabIndex = 5
        Me.PictureBox11.TabStop = False
        '
        'btnActivateOffline
        '
        Me.btnActivateOffline.BackgroundImage = CType(resources.GetObject("btnActivateOffline.BackgroundImage"), System.Drawing.Image)
        Me.btnActivateOffline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActivateOffline.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActivateOffline.Location = New System.Drawing.Point(680, 139)
        Me.btnActivateOffline.Name = "btnActivateOffline"
        Me.btnActivateOffline.Size = New System.Drawing.Size(135, 26)
        Me.btnActivateOffline.TabIndex = 121
        Me.btnActivateOffline.TabStop = False
        Me.btnActivateOffline.Visible = False
        '
        'btnActivateOffline2
        '
        Me.btnActivateOffline2.BackgroundImage = CType(resources.GetObject("btnActivateOffline2.BackgroundImage"), System.Drawing.Image)
        Me.btnActivateOffline2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActivateOffline2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnActivateOffline2.Location = New System.Drawing.Point(680, 139)
        Me.btnActivateOffline2.Name = "btnActivateOffline2"
        Me.btnActivateOffline2.Size = New System.Drawing.Size(135, 26)
        Me.btnActivateOffline2.TabIndex = 119
        Me.btnActivateOffline2.TabStop = False
        Me.btnActivateOffline2.Visible = False
        '
        'btnOnlineSupport3
        '
        Me.btnOnlineSupport3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOnlineSupport3.Image = CType(resources.GetObject("btnOnlineSupport3.Image"), System.Drawing.Image)
        Me.btnOnlineSupport3.Location = New System.Drawing.Point(814, 3)
        Me.btnOnlineSupport3.Name = "btnOnlineSupport3"
        Me.btnOnlineSupport3.Size = New System.Drawing.Size(156, 34)
        Me.btnOnlineSupport3.TabIndex = 3
        Me.btnOnlineSupport3.TabStop = False
        Me.btnOnlineSupport3.Visible = False
        '
        'PictTitle3
        '
        Me.PictTitle3.BackgroundImage = CType(resources.GetObject("PictTitle3.BackgroundImage"), System.Drawing.Image)
        Me.PictTitle3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictTitle3.Location = New System.Drawing.Point(0, 0)
        Me.PictTitle3.Name = "PictTitle3"
        Me.PictTitle3.Size = New System.Drawing.Size(974, 100)
        Me.PictTitle3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictTitle3.TabIndex = 1
        Me.PictTitle3.TabStop = False
        '
        'lblupdateversion3
        '
        Me.lblupdateversion3.AutoSize = True
        Me.lblupdateversion3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblupdateversion3.Location = New System.Drawing.Point(962, 34)
        Me.lblupdateversion3.Name = "lblupdateversion3"
        Me.lblupdateversion3.Size = New System.Drawing.Size(0, 19)
        Me.lblupdateversion3.TabIndex = 4
        '
        'PnlEvaluate4
        '
        Me.PnlEvaluate4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PnlEvaluate4.Controls.Add(Me.btnOnlineSupport4)
        Me.PnlEvaluate4.Controls.Add(Me.lblupdateversion4)
        Me.PnlEvaluate4.Controls.Add(Me.PictTitle4)
        Me.PnlEvaluate4.Controls.Add(Me.Panel7)
        Me.PnlEvaluate4.Location = New System.Drawing.Point(41, 80)
        Me.PnlEvaluate4.Name = "PnlEvaluate4"
        Me.PnlEvaluate4.Size = New System.Drawing.Size(974, 6049)
        Me.PnlEvaluate4.TabIndex = 11
        Me.PnlEvaluate4.Visible = False
        '
        'btnOnlineSupport4
        '
        Me.btnOnlineSupport4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOnlineSupport4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOnlineSupport4.Image = CType(resources.GetObject("btnOnlineSupport4.Image"), System.Drawing.Image)
        Me.btnOnlineSupport4.Location = New System.Drawing.Point(814, 3)
        Me.btnOnlineSupport4.Name = "btnOnlineSupport4"
        Me.btnOnlineSupport4.Size = New System.Drawing.Size(156, 34)
        Me.btnOnlineSupport4.TabIndex = 3
        Me.btnOnlineSupport4.TabStop = False
        Me.btnOnlineSupport4.Visible = False
        '
        'lblupdateversion4
        '
        Me.lblupdateversion4.AutoSize = True
        Me.lblupdateversion4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblupdateversion4.Location = New System.Drawing.Point(963, 34)
        Me.lblupdateversion4.Name = "lblupdateversion4"
        Me.lblupdateversion4.Size = New System.Drawing.Size(0, 19)
        Me.lblupdateversion4.TabIndex = 4
        '
        'PictTitle4
        '
        Me.PictTitle4.BackgroundImage = CType(resources.GetObject("PictTitle4.BackgroundImage"), System.Drawing.Image)
        Me.PictTitle4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictTitle4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictTitle4.Location = New System.Drawing.Point(0, 0)
        Me.PictTitle4.Name = "PictTitle4"
        Me.PictTitle4.Size = New System.Drawing.Size(974, 100)
        Me.PictTitle4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictTitle4.TabIndex = 1
        Me.PictTitle4.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel7.Controls.Add(Me.PnlCon)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(974, 6049)
        Me.Panel7.TabIndex = 6
        '
        'PnlCon
        '
        Me.PnlCon.BackColor = System.Drawing.Color.Transparent
        Me.PnlCon.Controls.Add(Me.PictureBox20)
        Me.PnlCon.Controls.Add(Me.Label40)
        Me.PnlCon.Controls.Add(Me.btnProceed2StartDTL)
        Me.PnlCon.Controls.Add(Me.Label38)
        Me.PnlCon.Controls.Add(Me.PictureBox8)
        Me.PnlCon.Location = New System.Drawing.Point(283, 144)
        Me.PnlCon.Name = "PnlCon"
        Me.PnlCon.Size = New System.Drawing.Size(532, 265)
        Me.PnlCon.TabIndex = 10
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(70, 154)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(391, 75)
        Me.PictureBox8.TabIndex = 7
        Me.PictureBox8.TabStop = False
        '
        'PictureBox20
        '
        Me.PictureBox20.Image = CType(resources.GetObject("PictureBox20.Image"), System.Drawing.Image)
        Me.PictureBox20.Location = New System.Drawing.Point(3, 4)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(525, 144)
        Me.PictureBox20.TabIndex = 6
        Me.PictureBox20.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(97, 181)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(336, 18)
        Me.Label40.TabIndex = 9
        Me.Label40.Text = "please wait while your account is being activated..."
        '
        'btnProceed2StartDTL
        '
        Me.btnProceed2StartDTL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProceed2StartDTL.Image = CType(resources.GetObject("btnProceed2StartDTL.Image"), System.Drawing.Image)
        Me.btnProceed2StartDTL.Location = New System.Drawing.Point(125, 238)
        Me.btnProceed2StartDTL.Name = "btnProceed2StartDTL"
        Me.btnProceed2StartDTL.Size = New System.Drawing.Size(280, 24)
        Me.btnProceed2StartDTL.TabIndex = 6
        Me.btnProceed2StartDTL.TabStop = False
        Me.btnProceed2StartDTL.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(145, 112)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(241, 17)
        Me.Label38.TabIndex = 8
        Me.Label38.Text = "The Product has been Activated"
        '
        'Timer1
        '
        Me.Timer1.Interval = 80
        '
        'PNL_RegistrationDetails
        '
        Me.PNL_RegistrationDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PNL_RegistrationDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_RegistrationDetails.Controls.Add(Me.PictureBox26)
        Me.PNL_RegistrationDetails.Controls.Add(Me.PictTitleRD)
        Me.PNL_RegistrationDetails.Controls.Add(Me.Label41)
        Me.PNL_RegistrationDetails.Controls.Add(Me.Panel10)
        Me.PNL_RegistrationDetails.Location = New System.Drawing.Point(48, 80)
        Me.PNL_RegistrationDetails.Name = "PNL_RegistrationDetails"
        Me.PNL_RegistrationDetails.Size = New System.Drawing.Size(974, 6050)
        Me.PNL_RegistrationDetails.TabIndex = 18
        Me.PNL_RegistrationDetails.Visible = False
        '
        'PictureBox26
        '
        Me.PictureBox26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox26.Image = CType(resources.GetObject("PictureBox26.Image"), System.Drawing.Image)
        Me.PictureBox26.Location = New System.Drawing.Point(951, 2)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(18, 16)
        Me.PictureBox26.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox26.TabIndex = 1
        Me.PictureBox26.TabStop = False
        Me.PictureBox26.Visible = False
        '
        'PictTitleRD
        '
        Me.PictTitleRD.BackgroundImage = CType(resources.GetObject("PictTitleRD.BackgroundImage"), System.Drawing.Image)
        Me.PictTitleRD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictTitleRD.Location = New System.Drawing.Point(-1, -1)
        Me.PictTitleRD.Name = "PictTitleRD"
        Me.PictTitleRD.Size = New System.Drawing.Size(974, 100)
        Me.PictTitleRD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictTitleRD.TabIndex = 1
        Me.PictTitleRD.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(963, 34)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(0, 19)
        Me.Label41.TabIndex = 4
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.PictureBox18)
        Me.Panel10.Controls.Add(Me.PictureBox19)
        Me.Panel10.Controls.Add(Me.Label1)
        Me.Panel10.Controls.Add(Me.Lblguest4)
        Me.Panel10.Controls.Add(Me.Label4)
        Me.Panel10.Controls.Add(Me.PictureBox3)
        Me.Panel10.Controls.Add(Me.Pict_Rnu)
        Me.Panel10.Controls.Add(Me.Pict_Activate)
        Me.Panel10.Controls.Add(Me.WebBrowser1)
        Me.Panel10.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel10.Location = New System.Drawing.Point(-1, 106)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(974, 5945)
        Me.Panel10.TabIndex = 6
        '
        'PictureBox18
        '
        Me.PictureBox18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox18.BackgroundImage = CType(resources.GetObject("PictureBox18.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox18.Location = New System.Drawing.Point(895, 5914)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(68, 23)
        Me.PictureBox18.TabIndex = 129
        Me.PictureBox18.TabStop = False
        '
        'PictureBox19
        '
        Me.PictureBox19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox19.Image = CType(resources.GetObject("PictureBox19.Image"), System.Drawing.Image)
        Me.PictureBox19.Location = New System.Drawing.Point(8, 5898)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox19.TabIndex = 128
        Me.PictureBox19.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 18)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "My Account"
        '
        'Lblguest4
        '
        Me.Lblguest4.AutoSize = True
        Me.Lblguest4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblguest4.Location = New System.Drawing.Point(63, 9)
        Me.Lblguest4.Name = "Lblguest4"
        Me.Lblguest4.Size = New System.Drawing.Size(44, 13)
        Me.Lblguest4.TabIndex = 109
        Me.Lblguest4.Text = "Guest"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "Welcome"
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(6, 2725)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(962, 12)
        Me.PictureBox3.TabIndex = 108
        Me.PictureBox3.TabStop = False
        '
        'Pict_Rnu
        '
        Me.Pict_Rnu.BackgroundImage = CType(resources.GetObject("Pict_Rnu.BackgroundImage"), System.Drawing.Image)
        Me.Pict_Rnu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Pict_Rnu.Location = New System.Drawing.Point(841, 455)
        Me.Pict_Rnu.Name = "Pict_Rnu"
        Me.Pict_Rnu.Size = New System.Drawing.Size(106, 25)
        Me.Pict_Rnu.TabIndex = 6
        Me.Pict_Rnu.TabStop = False
        Me.Pict_Rnu.Visible = False
        '
        'Pict_Activate
        '
        Me.Pict_Activate.BackgroundImage = CType(resources.GetObject("Pict_Activate.BackgroundImage"), System.Drawing.Image)
        Me.Pict_Activate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Pict_Activate.Location = New System.Drawing.Point(714, 455)
        Me.Pict_Activate.Name = "Pict_Activate"
        Me.Pict_Activate.Size = New System.Drawing.Size(106, 25)
        Me.Pict_Activate.TabIndex = 6
        Me.Pict_Activate.TabStop = False
        Me.Pict_Activate.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(4, 78)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(967, 5812)
        Me.WebBrowser1.TabIndex = 112
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label33, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label28, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label34, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LblDTL, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LblDTLStatus, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LblDTLVldFrm, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LblDTLVldUpto, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LblDTL_LK, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LblCL, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LblCLStatus, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LblCLVldFrm, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LblCLVldUpto, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LblCL_LK, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LblST, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LblSTStatus, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LblSTVldFrm, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LblSTVldUpto, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LblST_LK, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LblAll, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LblAllStatus, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LblAllVldFrm, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LblAllVldUpto, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LblAll_LK, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Pict_DTL, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Pict_CL, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Pict_ST, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Pict_All, 5, 4)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(25, 108)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(922, 162)
        Me.TableLayoutPanel1.TabIndex = 110
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.DarkRed
        Me.Label33.Location = New System.Drawing.Point(463, 1)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(146, 31)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Valid upto"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.DarkRed
        Me.Label28.Location = New System.Drawing.Point(310, 1)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(146, 31)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Valid from"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(157, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(146, 31)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Status"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(4, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 31)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Product Name"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.DarkRed
        Me.Label34.Location = New System.Drawing.Point(616, 1)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(146, 31)
        Me.Label34.TabIndex = 4
        Me.Label34.Text = "License key"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblDTL
        '
        Me.LblDTL.AutoSize = True
        Me.LblDTL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDTL.ForeColor = System.Drawing.Color.DarkRed
        Me.LblDTL.Location = New System.Drawing.Point(4, 33)
        Me.LblDTL.Name = "LblDTL"
        Me.LblDTL.Size = New System.Drawing.Size(146, 31)
        Me.LblDTL.TabIndex = 5
        Me.LblDTL.Text = "Direct Tax Law"
        Me.LblDTL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDTLStatus
        '
        Me.LblDTLStatus.AutoSize = True
        Me.LblDTLStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDTLStatus.ForeColor = System.Drawing.Color.DarkRed
        Me.LblDTLStatus.Location = New System.Drawing.Point(157, 33)
        Me.LblDTLStatus.Name = "LblDTLStatus"
        Me.LblDTLStatus.Size = New System.Drawing.Size(146, 31)
        Me.LblDTLStatus.TabIndex = 5
        Me.LblDTLStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDTLVldFrm
        '
        Me.LblDTLVldFrm.AutoSize = True
        Me.LblDTLVldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDTLVldFrm.ForeColor = System.Drawing.Color.DarkRed
        Me.LblDTLVldFrm.Location = New System.Drawing.Point(310, 33)
        Me.LblDTLVldFrm.Name = "LblDTLVldFrm"
        Me.LblDTLVldFrm.Size = New System.Drawing.Size(146, 31)
        Me.LblDTLVldFrm.TabIndex = 5
        Me.LblDTLVldFrm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDTLVldUpto
        '
        Me.LblDTLVldUpto.AutoSize = True
        Me.LblDTLVldUpto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDTLVldUpto.ForeColor = System.Drawing.Color.DarkRed
        Me.LblDTLVldUpto.Location = New System.Drawing.Point(463, 33)
        Me.LblDTLVldUpto.Name = "LblDTLVldUpto"
        Me.LblDTLVldUpto.Size = New System.Drawing.Size(146, 31)
        Me.LblDTLVldUpto.TabIndex = 5
        Me.LblDTLVldUpto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDTL_LK
        '
        Me.LblDTL_LK.AutoSize = True
        Me.LblDTL_LK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDTL_LK.ForeColor = System.Drawing.Color.DarkRed
        Me.LblDTL_LK.Location = New System.Drawing.Point(616, 33)
        Me.LblDTL_LK.Name = "LblDTL_LK"
        Me.LblDTL_LK.Size = New System.Drawing.Size(146, 31)
        Me.LblDTL_LK.TabIndex = 5
        Me.LblDTL_LK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCL
        '
        Me.LblCL.AutoSize = True
        Me.LblCL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCL.ForeColor = System.Drawing.Color.DarkRed
        Me.LblCL.Location = New System.Drawing.Point(4, 65)
        Me.LblCL.Name = "LblCL"
        Me.LblCL.Size = New System.Drawing.Size(146, 31)
        Me.LblCL.TabIndex = 5
        Me.LblCL.Text = "Compnay Law"
        Me.LblCL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCLStatus
        '
        Me.LblCLStatus.AutoSize = True
        Me.LblCLStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCLStatus.ForeColor = System.Drawing.Color.DarkRed
        Me.LblCLStatus.Location = New System.Drawing.Point(157, 65)
        Me.LblCLStatus.Name = "LblCLStatus"
        Me.LblCLStatus.Size = New System.Drawing.Size(146, 31)
        Me.LblCLStatus.TabIndex = 5
        Me.LblCLStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCLVldFrm
        '
        Me.LblCLVldFrm.AutoSize = True
        Me.LblCLVldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCLVldFrm.ForeColor = System.Drawing.Color.DarkRed
        Me.LblCLVldFrm.Location = New System.Drawing.Point(310, 65)
        Me.LblCLVldFrm.Name = "LblCLVldFrm"
        Me.LblCLVldFrm.Size = New System.Drawing.Size(146, 31)
        Me.LblCLVldFrm.TabIndex = 5
        Me.LblCLVldFrm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCLVldUpto
        '
        Me.LblCLVldUpto.AutoSize = True
        Me.LblCLVldUpto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCLVldUpto.ForeColor = System.Drawing.Color.DarkRed
        Me.LblCLVldUpto.Location = New System.Drawing.Point(463, 65)
        Me.LblCLVldUpto.Name = "LblCLVldUpto"
        Me.LblCLVldUpto.Size = New System.Drawing.Size(146, 31)
        Me.LblCLVldUpto.TabIndex = 5
        Me.LblCLVldUpto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCL_LK
        '
        Me.LblCL_LK.AutoSize = True
        Me.LblCL_LK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCL_LK.ForeColor = System.Drawing.Color.DarkRed
        Me.LblCL_LK.Location = New System.Drawing.Point(616, 65)
        Me.LblCL_LK.Name = "LblCL_LK"
        Me.LblCL_LK.Size = New System.Drawing.Size(146, 31)
        Me.LblCL_LK.TabIndex = 5
        Me.LblCL_LK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblST
        '
        Me.LblST.AutoSize = True
        Me.LblST.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblST.ForeColor = System.Drawing.Color.DarkRed
        Me.LblST.Location = New System.Drawing.Point(4, 97)
        Me.LblST.Name = "LblST"
        Me.LblST.Size = New System.Drawing.Size(146, 31)
        Me.LblST.TabIndex = 5
        Me.LblST.Text = "Service Tax"
        Me.LblST.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblSTStatus
        '
        Me.LblSTStatus.AutoSize = True
        Me.LblSTStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblSTStatus.ForeColor = System.Drawing.Color.DarkRed
        Me.LblSTStatus.Location = New System.Drawing.Point(157, 97)
        Me.LblSTStatus.Name = "LblSTStatus"
        Me.LblSTStatus.Size = New System.Drawing.Size(146, 31)
        Me.LblSTStatus.TabIndex = 5
        Me.LblSTStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblSTVldFrm
        '
        Me.LblSTVldFrm.AutoSize = True
        Me.LblSTVldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblSTVldFrm.ForeColor = System.Drawing.Color.DarkRed
        Me.LblSTVldFrm.Location = New System.Drawing.Point(310, 97)
        Me.LblSTVldFrm.Name = "LblSTVldFrm"
        Me.LblSTVldFrm.Size = New System.Drawing.Size(146, 31)
        Me.LblSTVldFrm.TabIndex = 5
        Me.LblSTVldFrm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblSTVldUpto
        '
        Me.LblSTVldUpto.AutoSize = True
        Me.LblSTVldUpto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblSTVldUpto.ForeColor = System.Drawing.Color.DarkRed
        Me.LblSTVldUpto.Location = New System.Drawing.Point(463, 97)
        Me.LblSTVldUpto.Name = "LblSTVldUpto"
        Me.LblSTVldUpto.Size = New System.Drawing.Size(146, 31)
        Me.LblSTVldUpto.TabIndex = 5
        Me.LblSTVldUpto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblST_LK
        '
        Me.LblST_LK.AutoSize = True
        Me.LblST_LK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblST_LK.ForeColor = System.Drawing.Color.DarkRed
        Me.LblST_LK.Location = New System.Drawing.Point(616, 97)
        Me.LblST_LK.Name = "LblST_LK"
        Me.LblST_LK.Size = New System.Drawing.Size(146, 31)
        Me.LblST_LK.TabIndex = 5
        Me.LblST_LK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAll
        '
        Me.LblAll.AutoSize = True
        Me.LblAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAll.ForeColor = System.Drawing.Color.DarkRed
        Me.LblAll.Location = New System.Drawing.Point(4, 129)
        Me.LblAll.Name = "LblAll"
        Me.LblAll.Size = New System.Drawing.Size(146, 32)
        Me.LblAll.TabIndex = 5
        Me.LblAll.Text = "All"
        Me.LblAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAllStatus
        '
        Me.LblAllStatus.AutoSize = True
        Me.LblAllStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAllStatus.ForeColor = System.Drawing.Color.DarkRed
        Me.LblAllStatus.Location = New System.Drawing.Point(157, 129)
        Me.LblAllStatus.Name = "LblAllStatus"
        Me.LblAllStatus.Size = New System.Drawing.Size(146, 32)
        Me.LblAllStatus.TabIndex = 5
        Me.LblAllStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAllVldFrm
        '
        Me.LblAllVldFrm.AutoSize = True
        Me.LblAllVldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAllVldFrm.ForeColor = System.Drawing.Color.DarkRed
        Me.LblAllVldFrm.Location = New System.Drawing.Point(310, 129)
        Me.LblAllVldFrm.Name = "LblAllVldFrm"
        Me.LblAllVldFrm.Size = New System.Drawing.Size(146, 32)
        Me.LblAllVldFrm.TabIndex = 5
        Me.LblAllVldFrm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAllVldUpto
        '
        Me.LblAllVldUpto.AutoSize = True
        Me.LblAllVldUpto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAllVldUpto.ForeColor = System.Drawing.Color.DarkRed
        Me.LblAllVldUpto.Location = New System.Drawing.Point(463, 129)
        Me.LblAllVldUpto.Name = "LblAllVldUpto"
        Me.LblAllVldUpto.Size = New System.Drawing.Size(146, 32)
        Me.LblAllVldUpto.TabIndex = 5
        Me.LblAllVldUpto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAll_LK
        '
        Me.LblAll_LK.AutoSize = True
        Me.LblAll_LK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAll_LK.ForeColor = System.Drawing.Color.DarkRed
        Me.LblAll_LK.Location = New System.Drawing.Point(616, 129)
        Me.LblAll_LK.Name = "LblAll_LK"
        Me.LblAll_LK.Size = New System.Drawing.Size(146, 32)
        Me.LblAll_LK.TabIndex = 5
        Me.LblAll_LK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pict_DTL
        '
        Me.Pict_DTL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Pict_DTL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pict_DTL.Location = New System.Drawing.Point(788, 36)
        Me.Pict_DTL.Margin = New System.Windows.Forms.Padding(22, 3, 3, 3)
        Me.Pict_DTL.Name = "Pict_DTL"
        Me.Pict_DTL.Size = New System.Drawing.Size(110, 25)
        Me.Pict_DTL.TabIndex = 6
        Me.Pict_DTL.TabStop = False
        Me.Pict_DTL.Visible = False
        '
        'Pict_CL
        '
        Me.Pict_CL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Pict_CL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pict_CL.Location = New System.Drawing.Point(788, 68)
        Me.Pict_CL.Margin = New System.Windows.Forms.Padding(22, 3, 3, 3)
        Me.Pict_CL.Name = "Pict_CL"
        Me.Pict_CL.Size = New System.Drawing.Size(110, 25)
        Me.Pict_CL.TabIndex = 6
        Me.Pict_CL.TabStop = False
        Me.Pict_CL.Visible = False
        '
        'Pict_ST
        '
        Me.Pict_ST.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Pict_ST.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pict_ST.Location = New System.Drawing.Point(788, 100)
        Me.Pict_ST.Margin = New System.Windows.Forms.Padding(22, 3, 3, 3)
        Me.Pict_ST.Name = "Pict_ST"
        Me.Pict_ST.Size = New System.Drawing.Size(110, 25)
        Me.Pict_ST.TabIndex = 6
        Me.Pict_ST.TabStop = False
        Me.Pict_ST.Visible = False
        '
        'Pict_All
        '
        Me.Pict_All.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Pict_All.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pict_All.Location = New System.Drawing.Point(788, 132)
        Me.Pict_All.Margin = New System.Windows.Forms.Padding(22, 3, 3, 3)
        Me.Pict_All.Name = "Pict_All"
        Me.Pict_All.Size = New System.Drawing.Size(110, 25)
        Me.Pict_All.TabIndex = 6
        Me.Pict_All.TabStop = False
        Me.Pict_All.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "flower.jpg")
        '
        'pnlevaluate0
        '
        Me.pnlevaluate0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlevaluate0.BackColor = System.Drawing.Color.White
        Me.pnlevaluate0.Controls.Add(Me.Label44)
        Me.pnlevaluate0.Controls.Add(Me.PictTitle0)
        Me.pnlevaluate0.Controls.Add(Me.Panel14)
        Me.pnlevaluate0.Location = New System.Drawing.Point(41, 80)
        Me.pnlevaluate0.Name = "pnlevaluate0"
        Me.pnlevaluate0.Size = New System.Drawing.Size(974, 6047)
        Me.pnlevaluate0.TabIndex = 19
        Me.pnlevaluate0.Visible = False
        '
        'Label44
        '
        Me.Label44.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.DarkGray
        Me.Label44.Location = New System.Drawing.Point(272, 3314)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(373, 13)
        Me.Label44.TabIndex = 11
        Me.Label44.Text = "You are currently running in Demo Period. Remaining Days left : "
        Me.Label44.Visible = False
        '
        'PictTitle0
        '
        Me.PictTitle0.BackgroundImage = CType(resources.GetObject("PictTitle0.BackgroundImage"), System.Drawing.Image)
        Me.PictTitle0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictTitle0.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictTitle0.Location = New System.Drawing.Point(0, 0)
        Me.PictTitle0.Name = "PictTitle0"
        Me.PictTitle0.Size = New System.Drawing.Size(974, 114)
        Me.PictTitle0.TabIndex = 2
        Me.PictTitle0.TabStop = False
        '
        'Panel14
        '
        Me.Panel14.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel14.BackgroundImage = CType(resources.GetObject("Panel14.BackgroundImage"), System.Drawing.Image)
        Me.Panel14.Controls.Add(Me.PictureBox24)
        Me.Panel14.Controls.Add(Me.PictureBox17)
        Me.Panel14.Controls.Add(Me.Radio_Eva)
        Me.Panel14.Controls.Add(Me.Radio_Pur)
        Me.Panel14.Controls.Add(Me.Radio_Act)
        Me.Panel14.Controls.Add(Me.btnbg)
        Me.Panel14.Location = New System.Drawing.Point(205, 3342)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(535, 242)
        Me.Panel14.TabIndex = 10
        '
        'PictureBox24
        '
        Me.PictureBox24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox24.BackgroundImage = CType(resources.GetObject("PictureBox24.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox24.Location = New System.Drawing.Point(270, 180)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(79, 23)
        Me.PictureBox24.TabIndex = 13
        Me.PictureBox24.TabStop = False
        '
        'PictureBox17
        '
        Me.PictureBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox17.BackgroundImage = CType(resources.GetObject("PictureBox17.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox17.Location = New System.Drawing.Point(165, 180)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(79, 23)
        Me.PictureBox17.TabIndex = 12
        Me.PictureBox17.TabStop = False
        '
        'Radio_Eva
        '
        Me.Radio_Eva.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Radio_Eva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Radio_Eva.Location = New System.Drawing.Point(58, 144)
        Me.Radio_Eva.Name = "Radio_Eva"
        Me.Radio_Eva.Size = New System.Drawing.Size(419, 20)
        Me.Radio_Eva.TabIndex = 11
        Me.Radio_Eva.TabStop = True
        Me.Radio_Eva.Text = "I wish to Evaluate the DVD"
        Me.Radio_Eva.UseVisualStyleBackColor = False
        '
        'Radio_Pur
        '
        Me.Radio_Pur.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Radio_Pur.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Radio_Pur.Location = New System.Drawing.Point(58, 103)
        Me.Radio_Pur.Name = "Radio_Pur"
        Me.Radio_Pur.Size = New System.Drawing.Size(419, 35)
        Me.Radio_Pur.TabIndex = 10
        Me.Radio_Pur.TabStop = True
        Me.Radio_Pur.Text = "I wish to purchase Product Key No. for Valrelix's Online DVD"
        Me.Radio_Pur.UseVisualStyleBackColor = False
        '
        'Radio_Act
        '
        Me.Radio_Act.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Radio_Act.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Radio_Act.Location = New System.Drawing.Point(58, 63)
        Me.Radio_Act.Name = "Radio_Act"
        Me.Radio_Act.Size = New System.Drawing.Size(419, 35)
        Me.Radio_Act.TabIndex = 9
        Me.Radio_Act.TabStop = True
        Me.Radio_Act.Text = "I already have Product Key No. and would like to activate Valrelix's Online DVD."
        Me.Radio_Act.UseVisualStyleBackColor = False
        '
        'btnbg
        '
        Me.btnbg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnbg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnbg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnbg.Image = CType(resources.GetObject("btnbg.Image"), System.Drawing.Image)
        Me.btnbg.Location = New System.Drawing.Point(165, 180)
        Me.btnbg.Name = "btnbg"
        Me.btnbg.Size = New System.Drawing.Size(79, 23)
        Me.btnbg.TabIndex = 14
        Me.btnbg.TabStop = False
        Me.btnbg.Visible = False
        '
        'pnlwebuser
        '
        Me.pnlwebuser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlwebuser.BackColor = System.Drawing.Color.White
        Me.pnlwebuser.Controls.Add(Me.PictureBox21)
        Me.pnlwebuser.Controls.Add(Me.Panel16)
        Me.pnlwebuser.Controls.Add(Me.Label71)
        Me.pnlwebuser.Controls.Add(Me.PictureBox9)
        Me.pnlwebuser.Location = New System.Drawing.Point(48, 80)
        Me.pnlwebuser.Name = "pnlwebuser"
        Me.pnlwebuser.Size = New System.Drawing.Size(974, 6047)
        Me.pnlwebuser.TabIndex = 21
        Me.pnlwebuser.Visible = False
        '
        'PictureBox21
        '
        Me.PictureBox21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox21.BackgroundImage = CType(resources.GetObject("PictureBox21.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox21.Location = New System.Drawing.Point(719, 535)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(68, 23)
        Me.PictureBox21.TabIndex = 111
        Me.PictureBox21.TabStop = False
        '
        'Panel16
        '
        Me.Panel16.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel16.BackgroundImage = CType(resources.GetObject("Panel16.BackgroundImage"), System.Drawing.Image)
        Me.Panel16.Controls.Add(Me.Textpswrd)
        Me.Panel16.Controls.Add(Me.LblWrong)
        Me.Panel16.Controls.Add(Me.PictureBox25)
        Me.Panel16.Controls.Add(Me.LinkLabel1)
        Me.Panel16.Controls.Add(Me.Label70)
        Me.Panel16.Controls.Add(Me.TextUserEmail)
        Me.Panel16.Controls.Add(Me.Label69)
        Me.Panel16.Controls.Add(Me.Label68)
        Me.Panel16.Controls.Add(Me.Label67)
        Me.Panel16.Controls.Add(Me.Radio_contvistr)
        Me.Panel16.Controls.Add(Me.Radio_extngAcc)
        Me.Panel16.Location = New System.Drawing.Point(298, 2924)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(364, 275)
        Me.Panel16.TabIndex = 10
        '
        'Textpswrd
        '
        Me.Textpswrd.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textpswrd.Location = New System.Drawing.Point(75, 133)
        Me.Textpswrd.Name = "Textpswrd"
        Me.Textpswrd.Size = New System.Drawing.Size(228, 23)
        Me.Textpswrd.TabIndex = 16
        Me.Textpswrd.UseSystemPasswordChar = True
        '
        'LblWrong
        '
        Me.LblWrong.AutoSize = True
        Me.LblWrong.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.LblWrong.ForeColor = System.Drawing.Color.Blue
        Me.LblWrong.Location = New System.Drawing.Point(75, 160)
        Me.LblWrong.Name = "LblWrong"
        Me.LblWrong.Size = New System.Drawing.Size(0, 13)
        Me.LblWrong.TabIndex = 20
        Me.LblWrong.Visible = False
        '
        'PictureBox25
        '
        Me.PictureBox25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PictureBox25.BackgroundImage = CType(resources.GetObject("PictureBox25.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox25.Location = New System.Drawing.Point(75, 227)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(79, 23)
        Me.PictureBox25.TabIndex = 19
        Me.PictureBox25.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LinkLabel1.Location = New System.Drawing.Point(202, 156)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(101, 15)
        Me.LinkLabel1.TabIndex = 18
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "forgot password?"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Label70.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(71, 204)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(203, 13)
        Me.Label70.TabIndex = 17
        Me.Label70.Text = "(For Users not registered at lawportal.example)"
        '
        'TextUserEmail
        '
        Me.TextUserEmail.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextUserEmail.Location = New System.Drawing.Point(75, 91)
        Me.TextUserEmail.Name = "TextUserEmail"
        Me.TextUserEmail.Size = New System.Drawing.Size(228, 23)
        Me.TextUserEmail.TabIndex = 15
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(72, 119)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(65, 13)
        Me.Label69.TabIndex = 14
        Me.Label69.Text = "Password:"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(72, 74)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(122, 13)
        Me.Label68.TabIndex = 13
        Me.Label68.Text = "Your e-mail address:"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Label67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(71, 53)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(222, 13)
        Me.Label67.TabIndex = 12
        Me.Label67.Text = "(For Users already registered at lawportal.example)"
        '
        'Radio_contvistr
        '
        Me.Radio_contvistr.AutoSize = True
        Me.Radio_contvistr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Radio_contvistr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Radio_contvistr.Location = New System.Drawing.Point(55, 182)
        Me.Radio_contvistr.Name = "Radio_contvistr"
        Me.Radio_contvistr.Size = New System.Drawing.Size(152, 19)
        Me.Radio_contvistr.TabIndex = 11
        Me.Radio_contvistr.Text = "Register as a visitor"
        Me.Radio_contvistr.UseVisualStyleBackColor = False
        '
        'Radio_extngAcc
        '
        Me.Radio_extngAcc.AutoSize = True
        Me.Radio_extngAcc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Radio_extngAcc.Checked = True
        Me.Radio_extngAcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Radio_extngAcc.Location = New System.Drawing.Point(55, 31)
        Me.Radio_extngAcc.Name = "Radio_extngAcc"
        Me.Radio_extngAcc.Size = New System.Drawing.Size(228, 19)
        Me.Radio_extngAcc.TabIndex = 10
        Me.Radio_extngAcc.TabStop = True
        Me.Radio_extngAcc.Text = "Sign in with an existing account"
        Me.Radio_extngAcc.UseVisualStyleBackColor = False
        '
        'Label71
        '
        Me.Label71.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.White
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(307, 2907)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(124, 15)
        Me.Label71.TabIndex = 14
        Me.Label71.Text = "Please Login here"
        '
        'PictureBox9
        '
        Me.PictureBox9.BackgroundImage = CType(resources.GetObject("PictureBox9.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox9.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(974, 114)
        Me.PictureBox9.TabIndex = 2
        Me.PictureBox9.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1253, 45)
        Me.Panel2.TabIndex = 20
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(12, 10)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(94, 25)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel9.BackgroundImage = CType(resources.GetObject("Panel9.BackgroundImage"), System.Drawing.Image)
        Me.Panel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel9.Controls.Add(Me.lblNews)
        Me.Panel9.Controls.Add(Me.lbUserUpdatedUpto)
        Me.Panel9.Controls.Add(Me.PictureBox5)
        Me.Panel9.Location = New System.Drawing.Point(0, 770)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1160, 24)
        Me.Panel9.TabIndex = 16
        Me.Panel9.Visible = False
        '
        'lblNews
        '
        Me.lblNews.BackColor = System.Drawing.Color.Transparent
        Me.lblNews.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNews.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNews.ForeColor = System.Drawing.Color.Blue
        Me.lblNews.Image = CType(resources.GetObject("lblNews.Image"), System.Drawing.Image)
        Me.lblNews.Location = New System.Drawing.Point(488, 3)
        Me.lblNews.Name = "lblNews"
        Me.lblNews.Size = New System.Drawing.Size(170, 19)
        Me.lblNews.TabIndex = 8
        '
        'lbUserUpdatedUpto
        '
        Me.lbUserUpdatedUpto.BackColor = System.Drawing.Color.Transparent
        Me.lbUserUpdatedUpto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUserUpdatedUpto.ForeColor = System.Drawing.Color.Firebrick
        Me.lbUserUpdatedUpto.Image = CType(resources.GetObject("lbUserUpdatedUpto.Image"), System.Drawing.Image)
        Me.lbUserUpdatedUpto.Location = New System.Drawing.Point(4, 3)
        Me.lbUserUpdatedUpto.Name = "lbUserUpdatedUpto"
        Me.lbUserUpdatedUpto.Size = New System.Drawing.Size(348, 17)
        Me.lbUserUpdatedUpto.TabIndex = 8
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(241, 0)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(1005, 24)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 7
        Me.PictureBox5.TabStop = False
        '
        'Pict_MediaErr
        '
        Me.Pict_MediaErr.Image = CType(resources.GetObject("Pict_MediaErr.Image"), System.Drawing.Image)
        Me.Pict_MediaErr.Location = New System.Drawing.Point(977, 64)
        Me.Pict_MediaErr.Name = "Pict_MediaErr"
        Me.Pict_MediaErr.Size = New System.Drawing.Size(80, 13)
        Me.Pict_MediaErr.TabIndex = 17
        Me.Pict_MediaErr.TabStop = False
        Me.Pict_MediaErr.Visible = False
        '
        'Pict_MediaNot
        '
        Me.Pict_MediaNot.Image = CType(resources.GetObject("Pict_MediaNot.Image"), System.Drawing.Image)
        Me.Pict_MediaNot.Location = New System.Drawing.Point(977, 41)
        Me.Pict_MediaNot.Name = "Pict_MediaNot"
        Me.Pict_MediaNot.Size = New System.Drawing.Size(80, 17)
        Me.Pict_MediaNot.TabIndex = 17
        Me.Pict_MediaNot.TabStop = False
        Me.Pict_MediaNot.Visible = False
        '
        'Panel13
        '
        Me.Panel13.BackgroundImage = CType(resources.GetObject("Panel13.BackgroundImage"), System.Drawing.Image)
        Me.Panel13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel13.Controls.Add(Me.PictureBox12)
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1253, 795)
        Me.Panel13.TabIndex = 23
        Me.Panel13.Visible = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(427, 687)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(402, 11)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox12.TabIndex = 0
        Me.PictureBox12.TabStop = False
        '
        'frmEvalutation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1253, 733)
        Me.Controls.Add(Me.PnlEvaluate4)
        Me.Controls.Add(Me.PnlEvaluate3)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Pict_MediaErr)
        Me.Controls.Add(Me.Pict_MediaNot)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.DTLWebBrowser)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.PNL_RegistrationDetails)
        Me.Controls.Add(Me.pnlwebuser)
        Me.Controls.Add(Me.pnlevaluate0)
        Me.Controls.Add(Me.PnlEvaluate2)
        Me.Controls.Add(Me.PnlEvaluate1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEvalutation"
        Me.Text = "User Registration Info.."
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PnlEvaluate1.ResumeLayout(False)
        Me.PnlEvaluate1.PerformLayout()
        CType(Me.btnOnlineSupport1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictTitle1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlCdKey.ResumeLayout(False)
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox29, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlEvaluate2.ResumeLayout(False)
        Me.PnlEvaluate2.PerformLayout()
        CType(Me.btnOnlineSupport2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictTitle2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.btnProceed2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlEvaluate3.ResumeLayout(False)
        Me.PnlEvaluate3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnValrelix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintFax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.btnClick2ActivateProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictStep1RegStep2b, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictStep1RegStep2a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActivateOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActivateOnline2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActivateOffline1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActivateOnline1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        CType(Me.PictureBox31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictStep1RegStep2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.btnClickActivateOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActivateOffline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActivateOffline2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOnlineSupport3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictTitle3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlEvaluate4.ResumeLayout(False)
        Me.PnlEvaluate4.PerformLayout()
        CType(Me.btnOnlineSupport4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictTitle4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.PnlCon.ResumeLayout(False)
        Me.PnlCon.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnProceed2StartDTL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_RegistrationDetails.ResumeLayout(False)
        Me.PNL_RegistrationDetails.PerformLayout()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictTitleRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_Rnu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_Activate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.Pict_DTL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_CL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_ST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_All, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlevaluate0.ResumeLayout(False)
        Me.pnlevaluate0.PerformLayout()
        CType(Me.PictTitle0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnbg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlwebuser.ResumeLayout(False)
        Me.pnlwebuser.PerformLayout()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_MediaErr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict_MediaNot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
