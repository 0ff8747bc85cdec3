' Handles the product registration dialog. It builds an activation key from three text boxes and
' saves the user's details as attributes of a UserRegistrationInfo XML node. It registers the user
' through CheckUserAuth when that node's WebRegistered attribute is blank. Control starts in
' button clicks: the proceed handler checks mandatory fields in a fixed order, writes each value,
' tries web registration, and then either closes the form in evaluation mode or switches panels.
' AskQuit and CancelFlag, shared between the handlers and FormClosing, decide whether closing
' prompts the user and which DialogResult the caller gets. The two Create methods write empty XML
' templates whose attribute names match the ones later updated.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32.Registry
Imports Microsoft.Win32
Imports System.Xml

Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

    Public hwnd As Integer = 0 ' window handle of selected window
    Public wMsg As Integer = 0 ' Message to be sent
    Public wParam As Integer = 0 ' first Parameter, if needed
    Public lParam As String = "" ' 2nd Parameter, if needed

    ''' <summary>
    ''' Zero-length array rather than Nothing, so its Length reads 0 and it can be used without a
    ''' null check.
    ''' </summary>
    Public tempA() As Byte = New Byte(-1) {} ' clear array

    'enc just removes the unicode characters, so that I can 
    ' send double byte data, as .Net uses unicode encoding for strings
    Public enc As Encoding = System.Text.Encoding.UTF8

    'url page of the web page to be loaded into web control
    Public myURL As String = ""
    Dim strAppRegister As String = ""
    Private Shared systemShutdown As Boolean = False
#Region "Variables"
    ''' <summary>
    ''' Both threads are built with the form but not started here; a .NET Thread object can be
    ''' started only once, so running the work again needs a new Thread.
    ''' </summary>
    Dim ChkThrd As New Thread(AddressOf UpDateNewsText)
    Dim extract As New Thread(AddressOf extractZipFile)
    Dim ChkThrdStarted As Boolean = False

#End Region


#Region "Varaibles"
    Dim FromRegInfo As Boolean = False
    Dim SyncNseLastUsedDateSet As Boolean = False
    ''' <summary>
    ''' When True, closing the form asks for confirmation through frmMsgExit; the evaluation path
    ''' clears it so the form closes without asking.
    ''' </summary>
    Public AskQuit As Boolean = True
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any handler touches the designer-created controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the key only when all three boxes hold at least four characters. Otherwise the first
    ''' short box gets focus and control falls through to the "Invalid Key!" message, because only
    ''' the success branch exits early.
    ''' </summary>
    Private Sub btnActivate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtCDKey1.Text.Length < 4 Then
            txtCDKey1.Select()
        ElseIf txtCDKey2.Text.Length < 4 Then
            txtCDKey2.Select()
        ElseIf txtCDKey3.Text.Length < 4 Then
            txtCDKey3.Select()
        Else
            ' Each part is trimmed and the slashed Ø is swapped for zero before joining with
            ' hyphens, e.g. "AB1Ø", "CD23", "EF45" become "AB10-CD23-EF45".
            cdKey = txtCDKey1.Text.Trim.Replace("Ø", "0") & "-" & txtCDKey2.Text.Trim.Replace("Ø", "0") & "-" & txtCDKey3.Text.Trim.Replace("Ø", "0")
            If cdKey <> "" Then
                'dekey to set value of serial number
                sftkey = cdKey
                WriteLog("Trying to Decode values", Environment.StackTrace)
                ' sftkey receives the same joined string as cdKey, and the decode step runs on it
                ' before anything is written; ScKey, AcKey and CfKey are handed to DecodeSftKey
                ' along with the key.
                DecodeSftKey(sftkey, ScKey, AcKey, CfKey)
                WriteLog("Trying to update key values", Environment.StackTrace)
                UpdateUserRegInfoXML("CDKey", cdKey)
                WriteLog("Trying to update serial values", Environment.StackTrace)
                ' The CDAttributes node is picked by matching its PrdctCode to MasterCDKey; the
                ' stored value comes from the displayed serialization label, not from the typed
                ' key.
                UpdateUserOtherXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & MasterCDKey & "']", "SerialKey", lblSerializationCode1.Text)
            End If
            Exit Sub
        End If
        MsgBox("Invalid Key!", MsgBoxStyle.OkCancel, sApplicationName)
    End Sub

    ''' <summary>
    ''' All four online support buttons share this handler and open the same support chat page.
    ''' </summary>
    Private Sub PictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnlineSupport4.Click, btnOnlineSupport3.Click, btnOnlineSupport2.Click, btnOnlineSupport1.Click
        LoadExternalUrl("https://chat.vendor.example/CuteSoft_Client/CuteChat/SupportClient.aspx")
    End Sub

#Region "EvaluateOK and Click Here to Activate Online"
    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed2.Click
        ' With On Error Resume Next, a failing statement (an XML write or a web call) is skipped
        ' and execution goes on to the next line, so later fields are still saved and the cursor
        ' is still reset.
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Dim bEnableto1stPanel As Boolean = True
        ' Mandatory fields are checked in a fixed order: e-mail, first name, state, organization,
        ' city, PIN, country, mobile, referred-by, referral source. Only the first failing one
        ' gets a tooltip and focus, and nothing is saved until all pass.
        If Not VarifyEMailID(txteMail.Text.Trim, 255, True) Then
            Me.Cursor = Cursors.Default
            txteMail.Select()
            AddToolTip(txteMail, "Please check e-mail address", "This is mandatory field.", "info")
            bEnableto1stPanel = False
        ElseIf txtFrstName.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtFrstName, Label25.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtFrstName.Select()
        ElseIf txtState.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtState, "State can not be blank.", "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtState.Select()
        ElseIf txtOrg.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtOrg, "Organization can not be blank.", "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtOrg.Select()
        ElseIf txtCity.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtCity, Label24.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtCity.Select()
        ElseIf txtPIN.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtPIN, Label23.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtPIN.Select()
        ElseIf txtCountry.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtCountry, Label22.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtCountry.Select()
        ElseIf txtMobile.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtMobile, Label57.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtMobile.Select()
        ElseIf CmbReffered.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(CmbReffered, Label46.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            CmbReffered.Select()
        ElseIf txtRefferedSource.Text.Trim.Length = 0 Then
            Me.Cursor = Cursors.Default
            AddToolTip(txtRefferedSource, Label53.Text, "This is mandatory field.", "info")
            bEnableto1stPanel = False
            txtRefferedSource.Select()
        Else
            WriteLog("Trying to update User Details", Environment.StackTrace)
            ' Each field is written as an attribute of the UserRegistrationInfo node that
            ' CreateUserInfoXml lays down, one call per attribute.
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "EMail", txteMail.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Salutation", CombSalut.Text)

            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "FName", txtFrstName.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "LName", txtLastName.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Designation", txtDesign.Text)

            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "FlatDoor", txtFloor.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Street", txtStreet.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Landmark", txtLandmark.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "AreaLocality", txtArea.Text)
            ' Address1 joins the four address parts with commas even when some are empty, e.g.
            ' flat "12", street "Main Rd", no landmark and area "North" give "12,Main Rd,,North".
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Address1", txtFloor.Text & "," & txtStreet.Text & "," & txtLandmark.Text & "," & txtArea.Text)

            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "CompanyName", txtOrg.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "State", txtState.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "City", txtCity.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "PinCode", txtPIN.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Country", txtCountry.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "ISD", txtISD.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "STD", txtSTD.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Business", txtBussnessPh.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Mobile", txtMobile.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "Anniversary", txtAnniver.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "BirthDate", txtBirthDay.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "RefferedSource", txtRefferedSource.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "RefferedBy", CmbReffered.Text)
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "ProductUpdates", CheckBox1.Checked)
            ' The greeting labels on all four panels show the salutation, a period, then the first
            ' and last names, e.g. "Dr", "A", "B" give "Dr. A B".
            Lblguest1.Text = CombSalut.Text & ". " & txtFrstName.Text & " " & txtLastName.Text
            Lblguest2.Text = Lblguest1.Text
            Lblguest3.Text = Lblguest1.Text
            Lblguest4.Text = Lblguest1.Text

            WriteLog("User Details updated.", Environment.StackTrace)
            ' Web registration is tried when the stored WebRegistered flag is still blank, or
            ' whenever UpdateRgstrnDetailsOnWeb forces edited details to be sent again.
            If GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "WebRegistered").Trim = "" Or UpdateRgstrnDetailsOnWeb = True Then
                WriteLog("Trying to register user on webserver.", Environment.StackTrace)
                ' The EmailCheck result picks the path: 0 registers a new web user, a positive
                ' value is taken as the existing web user id, and a negative value is only logged.
                Dim RetValue As Long = CheckUserAuth.EmailCheck(txteMail.Text)
                If RetValue = 0 Then

                    CheckUserDtls.Salutation = CombSalut.Text
                    CheckUserDtls.FirstName = txtFrstName.Text
                    CheckUserDtls.LastName = txtLastName.Text
                    CheckUserDtls.CompanyName = txtOrg.Text
                    CheckUserDtls.EmailID = txteMail.Text
                    CheckUserDtls.Designation = txtDesign.Text
                    ' The date picker is briefly switched to month-first so its Text reads as
                    ' MM/dd/yyyy for the web record, then set back to day-first for display; 5
                    ' March 2001 is sent as "03/05/2001".
                    txtBirthDay.CustomFormat = "MM/dd/yyyy"
                    CheckUserDtls.DOB = txtBirthDay.Text.Replace("""", "")
                    txtBirthDay.CustomFormat = "dd/MM/yyyy"
                    txtAnniver.CustomFormat = "MM/dd/yyyy"
                    CheckUserDtls.AnniversaryDate = txtAnniver.Text.Replace("""", "")
                    txtAnniver.CustomFormat = "dd/MM/yyyy"

                    CheckUserDtls.FlatDoorNo = txtFloor.Text
                    CheckUserDtls.StreetRoadNo = txtStreet.Text

                    CheckUserDtls.AreaLocality = txtArea.Text
                    CheckUserDtls.Landmark = txtLandmark.Text

                    CheckUserDtls.State = txtState.Text
                    CheckUserDtls.City = txtCity.Text
                    CheckUserDtls.PinCode = txtPIN.Text

                    CheckUserDtls.Country = txtCountry.Text
                    CheckUserDtls.PhoneNo = txtBussnessPh.Text
                    CheckUserDtls.MobileNo = txtMobile.Text
                    CheckUserDtls.IsSubscribe = CheckBox1.Checked
                    CheckUserDtls.RefferedBy = CmbReffered.Text
                    CheckUserDtls.RefferedSource = txtRefferedSource.Text


                    ' Only a positive id from Register counts as success. It becomes webUsrID and
                    ' WebRegistered is set to "1", which keeps later passes from registering
                    ' again.
                    Dim ReturnedId As Long = CheckUserAuth.Register(CheckUserDtls)
                    If ReturnedId > 0 Then
                        webUsrID = ReturnedId.ToString.Trim()
                        UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "WebRegistered", "1")
                        WriteLog("Registeration of user on webserver succeeded.", Environment.StackTrace)
                    Else
                        WriteLog("Not Registered as webserver", Environment.StackTrace)
                    End If
                ElseIf RetValue > 0 Then
                    webUsrID = RetValue.ToString.Trim()
                    UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "WebRegistered", "1")
                    WriteLog("Registeration of user on webserver succeeded.", Environment.StackTrace)
                Else
                    WriteLog("Not Registered as webserver", Environment.StackTrace)
                End If
            End If

            Me.Cursor = Cursors.Default

            ' In evaluation mode the form closes at once. CategoryIDs gets the product's AccessID
            ' plus a demo flag, e.g. AccessID "7" yields "&accessid=7&demo=Y".
            If Activation.CaseItr = False Then
                If Radio_Eva.Checked = True Then
                    WriteLog("Starting in evaluation mode.", Environment.StackTrace)
                    CategoryIDs = "&accessid=" & GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product[@MasterKey='" & MasterCDKey & "']", "AccessID") & "&demo=Y"

                    CancelFlag = False

                    ' Clearing AskQuit skips the exit confirmation in FormClosing, and with
                    ' CancelFlag False the dialog returns Yes to its caller.
                    AskQuit = False
                    Me.Close()
                    Exit Sub
                End If
            End If
            ' Otherwise the first evaluation panel is shown. When details are being sent again,
            ' the switch goes through ShowPenalbyName instead of toggling the two panels directly.
            If UpdateRgstrnDetailsOnWeb = False Then
                If bEnableto1stPanel Then
                    PnlEvaluate2.Visible = False
                    PnlEvaluate1.Visible = True
                End If
            Else
                ShowPenalbyName("PnlEvaluate1")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same web registration steps as the proceed handler, but only when WebRegistered is
    ''' blank and without the UpdateRgstrnDetailsOnWeb override. It reads whatever values the form's
    ''' fields hold at call time.
    ''' </summary>
    Public Sub CheckNSendUserDetails2Web()
        ' Any exception is caught and discarded, so callers see no error. If it happens before
        ' WebRegistered is written, the flag stays blank and a later call tries again.
        Try
            If GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "WebRegistered").Trim = "" Then
                WriteLog("Trying to register user on webserver.", Environment.StackTrace)
                Dim RetValue As Long = CheckUserAuth.EmailCheck(txteMail.Text)
                If RetValue = 0 Then
                    CheckUserDtls.Salutation = CombSalut.Text
                    CheckUserDtls.FirstName = txtFrstName.Text
                    CheckUserDtls.LastName = txtLastName.Text
                    CheckUserDtls.CompanyName = txtOrg.Text
                    CheckUserDtls.EmailID = txteMail.Text
                    CheckUserDtls.Designation = txtDesign.Text
                    txtBirthDay.CustomFormat = "MM/dd/yyyy"
                    CheckUserDtls.DOB = txtBirthDay.Text.Replace("""", "")
                    txtBirthDay.CustomFormat = "dd/MM/yyyy"
                    txtAnniver.CustomFormat = "MM/dd/yyyy"
                    CheckUserDtls.AnniversaryDate = txtAnniver.Text.Replace("""", "")
                    txtAnniver.CustomFormat = "dd/MM/yyyy"

                    CheckUserDtls.FlatDoorNo = txtFloor.Text
                    CheckUserDtls.StreetRoadNo = txtStreet.Text


                    CheckUserDtls.AreaLocality = txtArea.Text
                    CheckUserDtls.Landmark = txtLandmark.Text

                    CheckUserDtls.State = txtState.Text
                    CheckUserDtls.City = txtCity.Text
                    CheckUserDtls.PinCode = txtPIN.Text

                    CheckUserDtls.Country = txtCountry.Text
                    CheckUserDtls.PhoneNo = txtBussnessPh.Text
                    CheckUserDtls.MobileNo = txtMobile.Text
                    CheckUserDtls.IsSubscribe = CheckBox1.Checked
                    CheckUserDtls.RefferedBy = CmbReffered.Text
                    CheckUserDtls.RefferedSource = txtRefferedSource.Text

                    Dim ReturnedId As Long = CheckUserAuth.Register(CheckUserDtls)
                    If ReturnedId > 0 Then
                        webUsrID = ReturnedId.ToString.Trim()
                        UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "WebRegistered", "1")
                        WriteLog("Registeration of user on webserver succeeded.", Environment.StackTrace)
                    Else
                        WriteLog("Not Registered as webserver", Environment.StackTrace)
                    End If
                ElseIf RetValue > 0 Then
                    webUsrID = RetValue.ToString.Trim()
                    UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "WebRegistered", "1")
                    WriteLog("Registeration of user on webserver succeeded.", Environment.StackTrace)
                Else
                    WriteLog("Not Registered as webserver", Environment.StackTrace)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region


    Private Sub PictureBox14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClickActivateOnline.Click
        OnlineActivation()
    End Sub

    ''' <summary>
    ''' Runs for every close, including the Me.Close in evaluation mode.
    ''' </summary>
    Private Sub frmEvalutation_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' While AskQuit is True, frmMsgExit is shown modally, and a Cancel answer stops the close.
        If AskQuit = True Then
            Dim quits As frmMsgExit = New frmMsgExit()
            Dim res As DialogResult = quits.ShowDialog()
            If res = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' The result handed back to whoever showed this form is Cancel when CancelFlag is set and
        ' Yes otherwise.
        If CancelFlag = True Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If
    End Sub

    ''' <summary>
    ''' Lays down a template with every user attribute present but empty, so later updates and reads
    ''' by attribute name find them. An empty WebRegistered is what makes the registration paths
    ''' contact the web service.
    ''' </summary>
    Private Sub CreateUserInfoXml(ByVal XmlPath As String)
        Dim XmlDoc As New XmlDocument

        Dim root As XmlElement
        root = XmlDoc.CreateElement("root")
        ' Create your element .
        Dim xnode As XmlElement
        xnode = XmlDoc.CreateElement("UserRegistrationInfo")
        xnode.SetAttribute("EMail", "")
        xnode.SetAttribute("Salutation", "")
        xnode.SetAttribute("FName", "")
        xnode.SetAttribute("LName", "")
        xnode.SetAttribute("Designation", "")
        xnode.SetAttribute("FlatDoor", "")
        xnode.SetAttribute("Street", "")
        xnode.SetAttribute("Landmark", "")
        xnode.SetAttribute("AreaLocality", "")
        xnode.SetAttribute("City", "")
        xnode.SetAttribute("State", "")
        xnode.SetAttribute("Country", "")
        xnode.SetAttribute("ISD", "")
        xnode.SetAttribute("STD", "")
        xnode.SetAttribute("PinCode", "")
        xnode.SetAttribute("Business", "")
        xnode.SetAttribute("Mobile", "")
        xnode.SetAttribute("Anniversary", "")
        xnode.SetAttribute("BirthDate", "")
        xnode.SetAttribute("RefferedBy", "")
        xnode.SetAttribute("RefferedSource", "")
        xnode.SetAttribute("ProductUpdates", "")

        xnode.SetAttribute("CompanyName", "")
        xnode.SetAttribute("Address1", "")
        xnode.SetAttribute("Address2", "")
        xnode.SetAttribute("Telephone", "")
        xnode.SetAttribute("Fax", "")

        xnode.SetAttribute("UsersAttribute", "")
        xnode.SetAttribute("DemoPeriod", "")
        xnode.SetAttribute("GetVolumeSerial", "")
        xnode.SetAttribute("GetMotherBoardID", "")
        xnode.SetAttribute("GetProcessorId", "")
        xnode.SetAttribute("getmachine_name", "")
        xnode.SetAttribute("LastActivated", "")
        xnode.SetAttribute("WebRegistered", "")

        ' Add your node to Root 
        root.AppendChild(xnode)
        ' Add your root back to the document
        XmlDoc.AppendChild(root)
        ' Save the data
        XmlDoc.Save(XmlPath)
        ' EncryptData receives the path of the file just saved as plain XML.
        EncryptData(XmlPath)
    End Sub
    ''' <summary>
    ''' Same pattern for the check store: one Check element under root, with all five attributes
    ''' starting empty, saved and then passed to EncryptData.
    ''' </summary>
    Private Sub CreateCheckInfoXml(ByVal XmlPath As String)
        Dim XmlDoc As New XmlDocument

        Dim root As XmlElement
        root = XmlDoc.CreateElement("root")
        ' Create your element .
        Dim xnode As XmlElement
        xnode = XmlDoc.CreateElement("Check")
        xnode.SetAttribute("InstallUpdate", "")
        xnode.SetAttribute("DownloadUpdate", "")
        xnode.SetAttribute("CheckUpdate", "")
        xnode.SetAttribute("InstalledOn", "")
        xnode.SetAttribute("LastUsedOn", "")

        ' Add your node to Root 
        root.AppendChild(xnode)
        ' Add your root back to the document
        XmlDoc.AppendChild(root)
        ' Save the data
        XmlDoc.Save(XmlPath)
        EncryptData(XmlPath)
    End Sub

End Class
