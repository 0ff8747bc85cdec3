' Drives the login and activation stages of the evaluation form. An account login fetches the
' user's record from a web service and copies it into the registration fields, falling back to
' referral values from the local user-information file. A three-part CD key is decoded and
' checked, and then the online or offline activation panel is shown based on connectivity.
' Check_N_Rearrange_Activation_Stage rebuilds every product and key status in the product-info
' file. FromRegInfo is set by the registration-page handlers and changes what PictureBox30 does.
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports POLARZIPLIGHTLib
Imports System.Text.RegularExpressions
Imports System.Drawing.Drawing2D


Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles the login step. The Radio_contvistr choice goes straight to PnlEvaluate2 with no web
    ''' call. Radio_extngAcc needs a connection, a valid email and a non-blank password before it
    ''' calls CheckUserAuth.Login. Any exception resets the cursor and is logged, so the user sees
    ''' no error.
    ''' </summary>
    Private Sub PictureBox25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox25.Click
        Try
            Cursor = Cursors.Default
            LblWrong.Visible = False
            ' This flag and the proceed button are set before validation, so they stay set even
            ' when a check below exits early.
            UpdateRgstrnDetailsOnWeb = True
            btnProceed2.Visible = True
            LblWrong.Refresh()
            If Radio_contvistr.Checked = True Then
                WriteLog("Skipping web information now getting information by user.", Environment.StackTrace)
                ShowPenalbyName("PnlEvaluate2")
            End If
            If Radio_extngAcc.Checked = True Then
                If IsConnectionAvailable() = True Then
                    ' The validator returns an empty string when the email is acceptable, and
                    ' otherwise a message. The same message is computed again as the tooltip text.
                    If VarifyEMailIDWithoutMsgBox(TextUserEmail.Text, 255, True) <> "" Then
                        AddToolTip(TextUserEmail, "Email not valid or blank.", VarifyEMailIDWithoutMsgBox(TextUserEmail.Text, 255, True), "info")
                        TextUserEmail.Select()
                        Exit Sub
                    End If
                    If Textpswrd.Text.Trim = "" Then
                        AddToolTip(Textpswrd, "Blank password.", "Please check password.", "info")
                        Textpswrd.Select()
                        Exit Sub
                    End If
                    Me.Cursor = Cursors.WaitCursor
                    CheckUserobjLogin.EmailID = TextUserEmail.Text
                    CheckUserobjLogin.Password = Textpswrd.Text
                    Dim foundNode As System.Xml.XmlElement = CheckUserAuth.Login(CheckUserobjLogin)
                    Dim loginReply As String = foundNode.InnerXml
                    ' A reply containing a Response element of 0 counts as a failed login. Any
                    ' other reply is treated as a user record and passed on whole.
                    If loginReply.Contains("<Response>0</Response>") = True Then
                        Me.Cursor = Cursors.Default
                        LblWrong.Text = "Wrong EmailID or Password."
                        LblWrong.Visible = True
                        LblWrong.Refresh()
                        Exit Sub
                    Else
                        FillUserInformationFromNet(foundNode)
                    End If
                Else
                    AddToolTip(TextUserEmail, "No internet access", "Please Check internet connection.", "info")
                    LblWrong.Text = "No internet connection. Please check."
                    LblWrong.Visible = True
                    LblWrong.Refresh()
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the returned XmlElement into a DataSet with an inferred schema and copies the fields
    ''' of the first table's first row into the form. It then shows PnlEvaluate2. Any exception not
    ''' caught by an inner block skips the rest, including the panel change.
    ''' </summary>
    Public Sub FillUserInformationFromNet(ByVal userRecord As System.Xml.XmlElement)
        Try
            Dim sReader As New XmlNodeReader(userRecord)
            Dim dsActData As New Data.DataSet
            dsActData.ReadXml(sReader, XmlReadMode.Auto)
            For index As Integer = 0 To dsActData.Tables(0).Rows.Count - 1
                Dim webDate As String
                Dim parsedDate As DateTime
                WriteLog("Setting User Information into application", Environment.StackTrace)
                txteMail.Text = dsActData.Tables(0).Rows(0)("EmailID").ToString
                txteMail.Enabled = False
                ' Locks the email box and tags it "ByWebService" so that other code can tell the
                ' address came from the server.
                txteMail.Tag = "ByWebService"
                webUsrID = dsActData.Tables(0).Rows(0)("UserID").ToString
                CombSalut.Text = dsActData.Tables(0).Rows(0)("Salutation").ToString
                txtFrstName.Text = dsActData.Tables(0).Rows(0)("FName").ToString
                txtLastName.Text = dsActData.Tables(0).Rows(0)("LName").ToString
                ' Only CompanyName is checked for DBNull. The other fields use ToString, which
                ' turns a DBNull into an empty string.
                If IsDBNull(dsActData.Tables(0).Rows(0)("CompanyName")) = False Then
                    txtOrg.Text = dsActData.Tables(0).Rows(0)("CompanyName").ToString
                End If
                txtDesign.Text = dsActData.Tables(0).Rows(0)("Designation").ToString
                txtFloor.Text = dsActData.Tables(0).Rows(0)("FlatDoorNo").ToString
                txtStreet.Text = dsActData.Tables(0).Rows(0)("StreetRoadNo").ToString
                txtLandmark.Text = dsActData.Tables(0).Rows(0)("Landmark").ToString
                txtArea.Text = dsActData.Tables(0).Rows(0)("AreaLocality").ToString
                txtState.Text = dsActData.Tables(0).Rows(0)("State").ToString
                txtCity.Text = dsActData.Tables(0).Rows(0)("City").ToString
                txtPIN.Text = dsActData.Tables(0).Rows(0)("PinCode").ToString
                txtCountry.Text = dsActData.Tables(0).Rows(0)("Country").ToString
                txtBussnessPh.Text = dsActData.Tables(0).Rows(0)("PhoneNo").ToString
                txtMobile.Text = dsActData.Tables(0).Rows(0)("MobileNo").ToString
                webDate = dsActData.Tables(0).Rows(0)("DOB").ToString
                Try
                    If webDate.Trim = "" Then
                    Else
                        ' DOB is read as M/D/YYYY: the month comes before the first slash, the day
                        ' sits between the slashes, and the four characters after the last slash
                        ' are the year. "7/14/1985" gives year 1985, month 7, day 14. A bad format
                        ' is logged, and the anniversary date is still read.
                        Try
                            parsedDate = New DateTime(webDate.Substring(webDate.LastIndexOf("/") + 1, 4), webDate.Substring(0, webDate.IndexOf("/")), webDate.Substring(webDate.IndexOf("/") + 1, (webDate.LastIndexOf("/") - (webDate.IndexOf("/") + 1))))
                            txtBirthDay.Value = parsedDate
                        Catch ex As Exception
                            WriteLog(ex.Message.ToString, Environment.StackTrace)
                        End Try
                    End If
                    ' The anniversary date uses the same month/day/year split as DOB. A bad value
                    ' here is swallowed by the surrounding Try, so only the anniversary picker is
                    ' left unchanged and the copy goes on.
                    webDate = dsActData.Tables(0).Rows(0)("AnniversaryDate").ToString
                    If webDate.Trim = "" Then
                        ' A blank anniversary date leaves the anniversary picker as it is.
                    Else
                        parsedDate = New DateTime(webDate.Substring(webDate.LastIndexOf("/") + 1, 4), webDate.Substring(0, webDate.IndexOf("/")), webDate.Substring(webDate.IndexOf("/") + 1, (webDate.LastIndexOf("/") - (webDate.IndexOf("/") + 1))))
                        txtAnniver.Value = parsedDate
                    End If
                Catch ex As Exception
                End Try
                ' These hold the referral values last saved locally. They are used only when the
                ' web record leaves the matching field blank.
                Dim strOLDReff As String = ""
                Dim strOLDReffR As String = ""
                Try
                    If System.IO.File.Exists(strUserInformationPath) = True Then
                        ' The file is decrypted in place, read as text and then encrypted again.
                        ' The reads must happen between those two calls.
                        DecryptData(strUserInformationPath)
                        Dim UserContent As String = System.IO.File.ReadAllText(strUserInformationPath)
                        ' The non-greedy group captures one quoted attribute value. When there is
                        ' no match, the group value is an empty string.
                        strOLDReff = Regex.Match(UserContent, "RefferedBy=""(.*?)""", RegexOptions.IgnoreCase).Groups(1).Value.ToString
                        strOLDReffR = Regex.Match(UserContent, "RefferedSource=""(.*?)""", RegexOptions.IgnoreCase).Groups(1).Value.ToString
                        EncryptData(strUserInformationPath)
                    End If

                Catch ex As Exception
                End Try
                Try
                    ' The web value wins when it is non-blank; otherwise the local value is used.
                    ' Each field has its own Try, so a missing column affects only that field.
                    If dsActData.Tables(0).Rows(0)("RefferedBy").ToString.Trim = "" Then
                        CmbReffered.Text = strOLDReff
                    Else
                        CmbReffered.Text = dsActData.Tables(0).Rows(0)("RefferedBy").ToString
                    End If
                Catch ex As Exception
                End Try
                Try
                    If dsActData.Tables(0).Rows(0)("RefferedSource").ToString.Trim = "" Then
                        txtRefferedSource.Text = strOLDReffR
                    Else
                        txtRefferedSource.Text = dsActData.Tables(0).Rows(0)("RefferedSource").ToString
                    End If
                Catch ex As Exception
                End Try
                ' CBool accepts "True"/"False" or numeric text. Any other value throws into the
                ' outer Catch, so the guest labels and the panel change are skipped.
                CheckBox1.Checked = CBool(dsActData.Tables(0).Rows(0)("IsSubscribe").ToString)
                ' A blank first name, or "0", shows the machine name instead. Otherwise salutation
                ' "Dr", first "A" and last "B" give "Dr. A B", and that text is copied to all four
                ' guest labels.
                If txtFrstName.Text.Trim = "" Or txtFrstName.Text.Trim = "0" Then
                    Lblguest1.Text = myComputerName
                Else
                    Lblguest1.Text = CombSalut.Text & ". " & txtFrstName.Text & " " & txtLastName.Text
                End If
                Lblguest2.Text = Lblguest1.Text
                Lblguest3.Text = Lblguest1.Text
                Lblguest4.Text = Lblguest1.Text
            Next
            ShowPenalbyName("PnlEvaluate2")
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the forgotten-password page in an external browser.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LoadExternalUrl("https://www.publisher.example/forgetpassword.aspx")
    End Sub

    ''' <summary>
    ''' After a registration-page handler has set FromRegInfo, this shows the browser view and
    ''' starts Timer1 rather than going back to PnlEvaluate2.
    ''' </summary>
    Private Sub PictureBox30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox30.Click
        If FromRegInfo = True Then
            DTLWebBrowser.Visible = True
            Panel9.Visible = True
            Timer1.Enabled = True
            Application.DoEvents()
            Exit Sub
        End If
        ShowPenalbyName("pnlevaluate2")
    End Sub

    ''' <summary>
    ''' Builds the CD key from the three boxes and validates it, but only while Panel6 is visible.
    ''' Label45 works as a busy indicator and is hidden on every exit path.
    ''' </summary>
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Label45.Visible = True
        Label45.BringToFront()
        Label45.Refresh()
        pkey = ""
        cf = ""
        If Panel6.Visible = True Then
            ShowPenalbyName("PnlEvaluate3")
            ' A slashed-zero character typed in any part is replaced with "0" before the parts are
            ' joined with dashes.
            cdKey = txtCDKey1.Text.Trim.Replace("Ø", "0") & "-" & txtCDKey2.Text.Trim.Replace("Ø", "0") & "-" & txtCDKey3.Text.Trim.Replace("Ø", "0")
            ModuleMask = 6
            ' Decoding runs first and sets the crypto key values. CryptoCls.crypto() is then
            ' called before the key is checked.
            MasterCDKey = DecodeSftKeyNSetCrypto(cdKey, ScKey, AcKey, CfKey)
            CryptoCls.crypto()
            ' CheckCDKey returning any object is treated as an invalid key. Only Nothing lets
            ' activation go on.
            If CheckCDKey(cdKey) IsNot Nothing Then
                Label45.Visible = False
                Application.DoEvents()
                MsgBox("Invalid Key!", MsgBoxStyle.OkCancel + MsgBoxStyle.OkOnly, sApplicationName)
                Exit Sub
            Else
                ' Picks the same images and panel as the online or offline button handlers below,
                ' so the default view matches the current connectivity.
                If IsConnectionAvailable() Then
                    PictStep1RegStep2.Image = PictStep1RegStep2a.Image
                    btnActivateOnline1.BackgroundImage = btnActivateOnline.BackgroundImage
                    btnActivateOffline1.BackgroundImage = btnActivateOffline.BackgroundImage
                    Panel11.Visible = True
                    Panel12.Visible = False
                Else
                    PictStep1RegStep2.Image = PictStep1RegStep2b.Image
                    btnActivateOnline1.BackgroundImage = btnActivateOnline2.BackgroundImage
                    btnActivateOffline1.BackgroundImage = btnActivateOffline2.BackgroundImage
                    Panel12.Visible = True
                    Panel11.Visible = False
                End If
                Label45.Visible = False
                Application.DoEvents()
            End If
        End If
        Label45.Visible = False
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The online and offline handlers are mirrors of each other. Each swaps the step image and
    ''' button backgrounds and shows only its own panel, either Panel11 or Panel12.
    ''' </summary>
    Private Sub PictureBox32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivateOnline1.Click
        PictStep1RegStep2.Image = PictStep1RegStep2a.Image
        btnActivateOnline1.BackgroundImage = btnActivateOnline.BackgroundImage
        btnActivateOffline1.BackgroundImage = btnActivateOffline.BackgroundImage
        Panel11.Visible = True
        Panel12.Visible = False
    End Sub
    Private Sub PictureBox33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivateOffline1.Click
        PictStep1RegStep2.Image = PictStep1RegStep2b.Image
        btnActivateOnline1.BackgroundImage = btnActivateOnline2.BackgroundImage
        btnActivateOffline1.BackgroundImage = btnActivateOffline2.BackgroundImage
        Panel12.Visible = True
        Panel11.Visible = False
    End Sub

    ''' <summary>
    ''' Unpacks every file in Temp.zip in the application directory into the Temp subfolder,
    ''' replacing existing files. Failures are only logged.
    ''' </summary>
    Public Sub extractZipFile()
        Try
            Dim zip As ZIPLight = New ZIPLight()
            zip.ZipFileName = ApplicationDirectoryPath & "\Temp.zip"
            zip.FilesToProcess = "*.*"
            zip.ExtractDirectory = ApplicationDirectoryPath & "\Temp"
            zip.Overwrite = True
            zip.Extract()
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the RegistrationInformation form if it is open, then resets the CD-key entry and
    ''' returns to PnlEvaluate1. Setting FromRegInfo here is what makes PictureBox30 reopen the
    ''' browser view later.
    ''' </summary>
    Private Sub Pict_DTL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pict_DTL.Click, Pict_CL.Click, Pict_All.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name = "RegistrationInformation" Then
                ' Closing the form changes OpenForms, so the loop ends here.
                frm.Close()
                Exit For
            End If
        Next
        FromRegInfo = True
        Panel6.Visible = False
        txtCDKey1.Text = ""
        txtCDKey2.Text = ""
        txtCDKey3.Text = ""
        Timer1.Enabled = False
        Panel9.Visible = False
        ShowPenalbyName("PnlEvaluate1")
        Application.DoEvents()
        Exit Sub
    End Sub

    ''' <summary>
    ''' After each navigation, the UserDetails.html file in the application directory is deleted if
    ''' present. Failures are logged.
    ''' </summary>
    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Try
            If System.IO.File.Exists(ApplicationDirectoryPath + "\UserDetails.html") = True Then
                System.IO.File.Delete(ApplicationDirectoryPath + "\UserDetails.html")
            End If
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    Private Sub WebBrowser1_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.StatusTextChanged
        ' The page signals through its status text. "Activate" or "Renew" runs the same reset as
        ' Pict_DTL_Click, and "Renew" also sets bRenewalUser.
        If WebBrowser1.StatusText = "Activate" Or WebBrowser1.StatusText = "Renew" Then
            If WebBrowser1.StatusText = "Renew" Then
                bRenewalUser = True
            End If
            ' Clears the page's status text after it has been read.
            WebBrowser1.Document.Window.StatusBarText = ""
            For Each frm As Form In Application.OpenForms
                If frm.Name = "RegistrationInformation" Then
                    ' Closing the form changes OpenForms, so the loop ends here.
                    frm.Close()
                    Exit For
                End If
            Next
            FromRegInfo = True
            Panel6.Visible = False
            txtCDKey1.Text = ""
            txtCDKey2.Text = ""
            txtCDKey3.Text = ""
            Timer1.Enabled = False
            Panel9.Visible = False
            ShowPenalbyName("PnlEvaluate1")
            Application.DoEvents()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every status in the product-info file. It first marks all products "Not
    ''' Activated", then checks each key's serial and expiry, and re-marks a key and its parent
    ''' product "Activated". It also builds the UsersAttribute list of master keys. When TrialDays1
    ''' is "RunningBackDate", no activation writes happen, so products stay "Not Activated".
    ''' </summary>
    Sub Check_N_Rearrange_Activation_Stage()
        Try
            DBProductInfom = Nothing
            DBProductInfom = New Data.DataSet
            DecryptData(strProductInfoPath)
            DBProductInfom.ReadXml(strProductInfoPath)
            EncryptData(strProductInfoPath)
            Dim ActData As New Data.DataTable("CDKeyAttributes")
            Dim dataView As Data.DataView
            ActData.Clear()
            Dim MainProps As String, KeyProps As String
            WriteLog("Checking KeyAttributes In Arrangment", Environment.StackTrace)
            ' Without a CDKeyAttributes table there are no keys to judge, so nothing is changed,
            ' including the product statuses.
            If DBProductInfom.Tables("CDKeyAttributes") Is Nothing Then
                WriteLog("KeyAttributes not found.", Environment.StackTrace)
                Exit Sub
            End If
Check1b:
            ' A copy of the key table is sorted by date_of_activation, newest first. This order
            ' drives how KeyProps is built below, while the status loop uses the unsorted table.
            ActData.Merge(DBProductInfom.Tables("CDKeyAttributes"))
            dataView = ActData.DefaultView
            dataView.Sort = "date_of_activation DESC"
            MainProps = ""
            KeyProps = ""
            ActData = dataView.ToTable
            WriteLog("KeyAttributes re-arranged properly.", Environment.StackTrace)
            For index As Integer = 0 To DBProductInfom.Tables("Product").Rows.Count - 1
                WriteLog("Updating Non-activated user.", Environment.StackTrace)
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product[@MasterKey='" & DBProductInfom.Tables("Product").Rows(index).Item("MasterKey").ToString & "']", "Status", "Not Activated")
                WriteLog("Updation Non-activated completed.", Environment.StackTrace)
            Next
            For index As Integer = 0 To DBProductInfom.Tables("CDKeyAttributes").Rows.Count - 1
                Dim deactivationDate As String
                ' A serial key that does not match this machine marks the key "Key Not Valid",
                ' warns the user and asks the application to exit.
                If MatchSerializationCodeWithMachine(DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("SerialKey").ToString).Trim = "Not Matched" Then
                    WriteLog("No match found for serial key : " & DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("SerialKey").ToString, Environment.StackTrace)
                    UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString & "']", "Status", "Key Not Valid")
                    MsgBox("Activation file croupted. You need to re-activate all modules again.", MsgBoxStyle.Critical, sApplicationName)
                    Application.Exit()
                End If
                ' A blank deactivation date is replaced with today's date in dd-MM-yyyy form. That
                ' gives a difference of zero days, so such a key never counts as expired.
                deactivationDate = DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("date_of_deactivation").ToString
                If deactivationDate = "" Then
                    Dim currentDate As Date
                    currentDate = Date.Now
                    currentDate = CDate(currentDate.ToShortDateString)
                    deactivationDate = currentDate.ToString("dd-MM-yyyy")
                End If
                If deactivationDate.Length < 2 Then
                    Continue For
                End If
                ' Parsed as day-month-year. For "05-03-yyyy", the day is the text before the first
                ' dash (05), the month is between the dashes (03), and the year is the four
                ' characters after the last dash.
                Dim dtNow As Date = New DateTime(deactivationDate.Substring(deactivationDate.LastIndexOf("-") + 1, 4), deactivationDate.Substring(deactivationDate.IndexOf("-") + 1, (deactivationDate.LastIndexOf("-") - (deactivationDate.IndexOf("-") + 1))), deactivationDate.Substring(0, deactivationDate.IndexOf("-")))
                Dim difference As TimeSpan = dtNow.Subtract(Date.Now)
                ' TimeSpan.Days truncates toward zero, and dtNow is midnight. On the deactivation
                ' day itself the result is 0, so the key is still valid. At 10:00 the next day it
                ' is -1, so the key is expired.
                If difference.Days < 0 Then
                    UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString & "']", "Status", "Key Expired")
                    Continue For
                End If
                Dim strStatus As String
                strStatus = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString & "']", "Status")
                ' For a key that was already "Activated", the parent product's AccessID is added
                ' to CategoryIDs. The first ID is prefixed with "&accessid=" and later ones are
                ' joined with "|", so IDs A then B give "&accessid=A|B". This method only appends
                ' to CategoryIDs and never resets it.
                If strStatus = "Activated" Then
                    If Not CategoryIDs.Trim = "" Then
                        CategoryIDs = CategoryIDs & "|" & GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product[@MasterKey='" & GetParentValuesByCDKey(DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString) & "']", "AccessID")
                    Else
                        CategoryIDs = "&accessid=" & GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product[@MasterKey='" & GetParentValuesByCDKey(DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString) & "']", "AccessID")
                    End If
                End If
                ' This write restores the key and its parent product after the earlier reset to
                ' "Not Activated".
                If TrialDays1 <> "RunningBackDate" Then
                    UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString & "']", "Status", "Activated")
                    UpdateUserOtherXML(strProductInfoPath, "//Products/Product[@MasterKey='" & GetParentValuesByCDKey(DBProductInfom.Tables("CDKeyAttributes").Rows(index).Item("CDKey").ToString) & "']", "Status", "Activated")
                End If
            Next
            WriteLog("Checking activated modules.", Environment.StackTrace)
            For index As Integer = 0 To ActData.Rows.Count - 1
                If TrialDays1 <> "RunningBackDate" Then
                    ' Each master key is added once and prepended with ":". Because the rows are
                    ' newest first, keys P1 (newest) and P2 give "P2:P1".
                    If Not (KeyProps.Contains(GetParentValuesByCDKey(ActData.Rows(index).Item("CDKey").ToString))) Then
                        If KeyProps.Trim = "" Then
                            KeyProps = GetParentValuesByCDKey(ActData.Rows(index).Item("CDKey").ToString)
                        Else
                            KeyProps = GetParentValuesByCDKey(ActData.Rows(index).Item("CDKey").ToString) & ":" & KeyProps
                        End If
                        ' The product is marked "Activated" only when RemingDays is neither "0"
                        ' nor blank and converts to a positive integer. CInt runs only after the
                        ' text checks pass.
                        If (ActData.Rows(index).Item("RemingDays") <> "0" _
                            And ActData.Rows(index).Item("RemingDays") <> "") _
                            AndAlso (CInt(ActData.Rows(index).Item("RemingDays")) > 0) Then
                            If TrialDays1 <> "RunningBackDate" Then
                                UpdateUserOtherXML(strProductInfoPath, "//Products/Product[@MasterKey='" & GetParentValuesByCDKey(ActData.Rows(index).Item("CDKey").ToString) & "']", "Status", "Activated")
                            End If
                        End If
                    End If
                End If
            Next
            WriteLog("Checking complete for activated modules.", Environment.StackTrace)
            ' UsersAttribute is written only when at least one master key was collected.
            If KeyProps.Trim <> "" Then
                UpdateUserAttributes(strProductInfoPath, "//Products", "UsersAttribute", KeyProps)
                WriteLog("UserAttributes rearranged properly.", Environment.StackTrace)
            End If
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the password box runs the same login as the button.
    ''' </summary>
    Private Sub Textpswrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textpswrd.KeyDown
        If e.KeyValue = Keys.Enter Then
            PictureBox25_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Editing either login field hides the error label and switches the choice to the
    ''' existing-account option.
    ''' </summary>
    Private Sub TextUserEmail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextUserEmail.TextChanged, Textpswrd.TextChanged
        Try
            LblWrong.Visible = False
            Radio_extngAcc.Checked = True
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
End Class
