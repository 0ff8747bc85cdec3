' Drives the evaluation form's activation and news ticker. OnlineActivation builds a GET query
' from the cd key, the form's text boxes and machine identifiers, reads the server reply, and
' dispatches on the letter after the "@" marker. On success it passes the returned code through
' the licensing calls, records activation in the product XML and closes the form.
' OnlineActivationDemo sends a similar registration query and marks the user attribute on any "@"
' reply. UpdateHTMLUserInfo fills the Print.htm template from stored registration values into
' UserPrintInfo.htm, and Timer1_Tick scrolls the news label. Shared state lives in ModGlobal
' (cdKey, sActKey, pkey, bRenewalUser) and in the form's controls.
Imports BraneRix.CRYPTO
Imports POLARZIPLIGHTLib
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.IO

Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Failures in the request only show a message, because s stays empty and no Select Case branch
    ''' matches. Any other exception, including a malformed cd key or reply, is logged and shown by
    ''' the outer Catch.
    ''' </summary>
    Private Sub OnlineActivation()
        Try
            Dim s As String = ""
            Dim strQuery As String
            Dim strResult As String, sPathtoOpen As String
            Me.Cursor = Cursors.WaitCursor
            Dim intAttempt As Short = 0
            Dim strcdkey1 As String = ""
            Dim strcdkey2 As String = ""
            Dim strcdkey3 As String = ""
            ' cdKey is split into four-character groups at offsets 0, 5 and 10, skipping the
            ' separators at 4 and 9. For example, "ABCD-EFGH-IJKL" gives ABCD, EFGH and IJKL. A
            ' key shorter than 14 characters makes Substring throw here.
            strcdkey1 = cdKey.Substring(0, 4)
            strcdkey2 = cdKey.Substring(5, 4)
            strcdkey3 = cdKey.Substring(10, 4)


            ' Each field is appended to the URL as it is, after Trim and doubling any single
            ' quote. The server receives exactly these strings.
            strQuery = My.Settings.ActivationUrl & "?"
            strQuery = strQuery & "cdkey1=" & strcdkey1 & "&cdkey2=" & strcdkey2 & "&cdkey3=" & strcdkey3 & "&srkey1=" & _
            Me.lblSerializationCode1.Text.Trim.Replace("'", "''")
            ' The four address boxes are folded into one add1 value made of labelled segments.
            ' add2 and, below, fax are always sent empty.
            strQuery = strQuery & "&fname=" & Me.txtFrstName.Text.Trim().Replace("'", "''") & "&lname=" & _
            Me.txtLastName.Text.Trim().Replace("'", "''") & "&desig=" & Me.txtDesign.Text.Trim().Replace("'", "''") & _
            "&add1=Flat/Door no. : " & Me.txtFloor.Text.Trim().Replace("'", "''") & ", Street/Rood No. : " & _
            Me.txtStreet.Text.Trim.Replace("'", "''") & ", Landmark : " & Me.txtLandmark.Text.Trim.Replace("'", "''") & _
            ", Area Locality : " & Me.txtArea.Text.Trim.Replace("'", "''") & "&add2=&compname=" & _
            Me.txtOrg.Text.Trim.Replace("'", "''")

            strQuery = strQuery & "&city=" & Me.txtCity.Text.Trim().Replace("'", "''") & _
            "&pincode=" & Me.txtPIN.Text.Trim().Replace("'", "''") & _
            "&state=" & Me.txtState.Text.Trim().Replace("'", "''") & "&country=" & Me.txtCountry.Text.Trim().Replace("'", "''")

            ' machinename, hid3, hid4 and hid5 carry values from ModGlobal helpers, so the request
            ' identifies this machine as well as the user.
            strQuery = strQuery & "&phone=" & Me.txtBussnessPh.Text.Trim().Replace("'", "''") & "&mobile=" & _
            Me.txtMobile.Text.Trim().Replace("'", "''") & "&fax=&email=" & Me.txteMail.Text.Trim.Replace("'", "''") & _
            "&hid3=" & Replace(ModGlobal.getvolumemeserial_id, "'", "''") & "&machinename=" & Replace(ModGlobal.getmachinname, "'", "''") & _
            "&hid4=" & Replace(ModGlobal.getmotherboard_id, "'", "''") & "&hid5=" & Replace(ModGlobal.getprocessor_id, "'", "''")


            ' Referral fields are appended only when ModGlobal.webUsrID is non-blank after Trim.
            If ModGlobal.webUsrID.Trim <> "" Then _
                strQuery = strQuery & "&userid=" & Replace(ModGlobal.webUsrID, "'", "''") & "&refby=" & Replace(Me.txtRefferedSource.Text, "'", "''") & _
            "&refsrc=" & Replace(Me.CmbReffered.Text, "'", "''")

            ' A renewal user sends oldcdkey only when a non-blank old key is stored; otherwise the
            ' request looks like a first activation.
            If bRenewalUser = True Then
                If OldCDKey.Trim() <> "" Then strQuery = strQuery & "&oldcdkey=" & _
                    OldCDKey.ToString().Trim()

            End If

            Try
                WriteLog("Trying to get activation online", Environment.StackTrace)
                Dim activationRequest As Net.HttpWebRequest = Net.WebRequest.Create(strQuery)
                Dim respose As Net.HttpWebResponse = activationRequest.GetResponse()
                Dim sr As New IO.StreamReader(respose.GetResponseStream())
                Dim strRes As String = sr.ReadToEnd()
                sr.Close()
                strResult = strRes
                Me.Cursor = Cursors.Default
                ' Only the text after the first "@" is kept in s. A reply without "@" shows the
                ' error message and leaves s empty.
                If InStr(1, strResult, "@") > 0 Then
                    s = Mid(strResult, InStr(1, strResult, "@") + 1)
                Else
                    MsgBox("Error in Getting Activation Code." & vbCrLf & _
                    "Please try alternate method..", MsgBoxStyle.Information, ModGlobal.sApplicationName)

                End If
            Catch ex As Exception

                Dim st As New StackTrace(ex, True)
                Dim sf As New StackFrame()

                st.GetFrame(2)

                ModGlobal.WriteLog("Error = " & ex.Message.ToString() & " : Methodname = " & sf.GetMethod.Name.ToString() & " : Linenumber = " & sf.GetFileLineNumber(), "")

                MsgBox("Error in Getting Activation Code." & vbCrLf & _
                  "Please try alternate method..", MsgBoxStyle.Information, ModGlobal.sApplicationName)

            End Try

            ' UCase makes the status letter case-insensitive. Letters other than O, N, I, L and E,
            ' or an empty s, fall through with no action.
            Select Case UCase(Mid(s, 1, 1))
                Case "O"
                    WriteLog("activation receved", Environment.StackTrace)
                    ' The first two characters of s (status letter and separator) are dropped and
                    ' the rest is cut at the first "$". For example, s = "O:1234-ABCDEF$x" gives
                    ' "1234-ABCDEF". If there is no "$", InStr returns 0, the length passed to Mid
                    ' becomes -1 and Mid throws.
                    ModGlobal.sActKey = Trim(Mid(s, 3))
                    sActKey = Mid(sActKey, 1, InStr(1, sActKey, "$") - 1)

                    ' The first four characters go to CRYPTO.encryptdate, and Substring(5) drops
                    ' them plus one separator. In the example, "1234" is passed on and sActKey
                    ' becomes "ABCDEF".
                    Dim sdate As String = Mid(sActKey, 1, 4)
                    CRYPTO.encryptdate(sdate)
                    Dim actkey As String = sActKey.Substring(5)
                    sActKey = actkey
                    Dim res As Short
                    ' The licensing setup calls run in this order before the code is set. Their
                    ' return values land in res but no branch depends on them.
                    res = SetGlobals(ModGlobal.pkey, cf)
                    res = SetTrialSettings(0, 15, 1, 25591)
                    res = SetModuleMask(ModGlobal.ModuleMask)
                    Dim Actcode As String

                    Actcode = Space(64)

                    Actcode = sActKey

                    res = SetActivationCode(Actcode)

                    ' The received code is set first so that DecryptActcode can work on it. The
                    ' decrypted result is then set again, and only a return of 1 from that second
                    ' call counts as a valid code.
                    sActKey = DecryptActcode()
                    Dim s1 As String = sActKey

                    WriteLog("Date checked properly.", Environment.StackTrace)
                    If SetActivationCode(s1) = 1 Then
                        Dim s2 As String
                        ' A zero from CheckActivationCode rejects the code. The stored code is
                        ' then overwritten with "0-0-0-0-0-0" so the rejected value does not stay
                        ' active.
                        If CheckActivationCode(NoExpirationValue) = 0 Then
                            s2 = "0-0-0-0-0-0"
                            res = SetActivationCode(s2)
                            MsgBox("Activation not completed. Please try again.", MsgBoxStyle.Information, ModGlobal.sApplicationName)

                        Else
                            WriteLog("Renue User : " & ModGlobal.bRenewalUser, Environment.StackTrace)
                            ' Renewal and first-time users get the same attribute and XML updates;
                            ' only the log text differs.
                            If ModGlobal.bRenewalUser = False Then
                                WriteLog("Not the renewal user.", Environment.StackTrace)
                                ' Stores the cd key, the serial label and the activation and
                                ' deactivation dates, then writes UsersAttribute and
                                ' LastActivated. Finally it sets Status to Activated on the
                                ' product whose MasterKey equals MasterCDKey.
                                CreateNUpdateCDAttributes(ModGlobal.pkey, ModGlobal.cdKey, lblSerializationCode2.Text, ModGlobal.actdate, ModGlobal.deactdate, "365")
                                UpdateUserOtherXML(ModGlobal.strProductInfoPath, "//Products", "UsersAttribute", pkey)
                                UpdateUserOtherXML(ModGlobal.strProductInfoPath, "//Products", "LastActivated", pkey)
                                UpdateUserOtherXML(ModGlobal.strProductInfoPath, "//Products/Product[@MasterKey='" & ModGlobal.MasterCDKey + "']", "Status", "Activated")

                            Else

                                WriteLog("Renewal user.", Environment.StackTrace)
                                CreateNUpdateCDAttributes(ModGlobal.pkey, ModGlobal.cdKey, lblSerializationCode2.Text, ModGlobal.actdate, ModGlobal.deactdate, "365")
                                UpdateUserOtherXML(ModGlobal.strProductInfoPath, "//Products", "UsersAttribute", pkey)
                                UpdateUserOtherXML(ModGlobal.strProductInfoPath, "//Products", "LastActivated", pkey)
                                UpdateUserOtherXML(ModGlobal.strProductInfoPath, "//Products/Product[@MasterKey='" & ModGlobal.MasterCDKey + "']", "Status", "Activated")
                            End If

                            WriteLog("Trying to Change next", Environment.StackTrace)
                            ' Check_N_Rearrange_Activation_Stage runs before the next panel is
                            ' shown.
                            Check_N_Rearrange_Activation_Stage()
                            WriteLog("Check and re-arragment of activation process done.", Environment.StackTrace)
                            ' DoEvents lets PnlEvaluate4 paint before the five-second Sleep, which
                            ' blocks the UI thread until the form closes.
                            ShowPenalbyName("PnlEvaluate4")
                            WriteLog("Next panel shown to user", Environment.StackTrace)
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(5000)
                            WriteLog("Trying to check and re-arragment of activation process.", Environment.StackTrace)
                            ModGlobal.bRegisteredUser = True
                            sPathtoOpen = Application.StartupPath
                            ' Attributes are reset to Normal first because File.Delete fails on a
                            ' read-only file.
                            If IO.File.Exists(sPathtoOpen & "\oldt.inf") = True Then
                                IO.File.SetAttributes(sPathtoOpen & "\oldt.inf", FileAttributes.Normal)
                                IO.File.Delete(sPathtoOpen & "\oldt.inf")
                                sPathtoOpen = ""
                            End If
                            ' These two form flags are cleared just before Me.Close().
                            CancelFlag = False
                            AskQuit = False
                            Me.Close()
                        End If
                    Else
                        MsgBox("Invalid activation code. Please check the entered activation code and try again.", MsgBoxStyle.Information, ModGlobal.sApplicationName)
                    End If

                Case "N"
                    MsgBox("You have already taken activation code once." & vbCrLf & "Please contact Valrelix for another activation Code", MsgBoxStyle.Information, ModGlobal.sApplicationName)
                    ShowPenalbyName("PnlEvaluate1")

                Case "I"
                    MsgBox("Invalid CDKey", MsgBoxStyle.Information, ModGlobal.sApplicationName)
                Case "L"
                    MsgBox("CD has been locked by Valrelix Admin." & vbCrLf & "Please contact Valrelix for further information", MsgBoxStyle.Information, ModGlobal.sApplicationName)
                    System.Windows.Forms.Application.Exit()
                Case "E"
                    MsgBox("CD Key Expired." & vbCrLf & "Please contact Valrelix for further information", MsgBoxStyle.Information, ModGlobal.sApplicationName)
                    ShowPenalbyName("PnlEvaluate1")
            End Select
        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString(), Environment.StackTrace)
            MsgBox(ex.Message, MsgBoxStyle.Information, ModGlobal.sApplicationName)
        End Try
    End Sub

    ''' <summary>
    ''' Registers a demo user. The reply text after "@" is read into sNew, but only the presence of
    ''' "@" matters: it sets UsersAttribute to "1". Every error is logged only, with no message and
    ''' no cursor reset on failure.
    ''' </summary>
    Private Sub OnlineActivationDemo()
        Try
            Dim intAttempt As Short = 0
            Dim strResult As String
            Dim sNew As String
            ' cdinfo is left empty, so the query begins "?cdinfo=&fname=...".
            Dim strQuery As String = My.Settings.ActivationDemoUrl & "?cdinfo="

            strQuery = strQuery & "&fname=" & Me.txtFrstName.Text.Trim().Replace("'", "''") & "&lname=" & _
             Me.txtLastName.Text.Trim().Replace("'", "''") & "&desg=" & Me.txtDesign.Text.Trim().Replace("'", "''") & _
             "&add1=Flat/Door no. : " & Me.txtFloor.Text.Trim().Replace("'", "''") & ", Street/Rood No. : " & _
             Me.txtStreet.Text.Trim.Replace("'", "''") & ", Landmark : " & Me.txtLandmark.Text.Trim.Replace("'", "''") & _
             ", Area Locality : " & Me.txtArea.Text.Trim.Replace("'", "''") & "&add2=&Company=" & _
             Me.txtOrg.Text.Trim.Replace("'", "''")
            strQuery = strQuery & "&city=" & Me.txtCity.Text.Trim().Replace("'", "''") & _
             "&pin=" & Me.txtPIN.Text.Trim().Replace("'", "''") & _
            "&state=" & Me.txtState.Text.Trim().Replace("'", "''") & "&country=" & Me.txtCountry.Text.Trim().Replace("'", "''")
            ' Business and mobile numbers are joined into one conNo value separated by ", ".
            strQuery = strQuery & "&conNo=" & Me.txtBussnessPh.Text.Trim().Replace("'", "''") & ", " & _
            Me.txtMobile.Text.Trim().Replace("'", "''") & "&email=" & Me.txteMail.Text.Trim.Replace("'", "''") & _
            "&cdname=" & ModGlobal.sApplicationName.Trim().Replace("'", "''") & ""
            strQuery = strQuery & "&machinename=" & Replace(ModGlobal.getmachinname, "'", "''") & "&hid4=" & _
              Replace(ModGlobal.getmotherboard_id, "'", "''") & "&hid5=" & _
              Replace(getprocessor_id, "'", "''") & "&refby=" & Replace(Me.txtRefferedSource.Text, "'", "''") & _
            "&refsrc=" & Replace(Me.CmbReffered.Text, "'", "''")

            Try
                Dim activationRequest As Net.HttpWebRequest = Net.WebRequest.Create(strQuery)
                Dim respose As Net.HttpWebResponse = activationRequest.GetResponse()
                Dim sr As New IO.StreamReader(respose.GetResponseStream())
                Dim strRes As String = sr.ReadToEnd()
                sr.Close()
                strResult = strRes
                Me.Cursor = Cursors.Default
                If InStr(1, strResult, "@") > 0 Then
                    sNew = Mid(strResult, InStr(1, strResult, "@") + 1)
                    ' Substring(0, 2) takes the drive from ApplicationDirectoryPath. For example,
                    ' "C:\App" makes the target ProductInfo.xml under the fixed folder on drive
                    ' C:. A path shorter than two characters throws and is logged.
                    ModGlobal.UpdateUserOtherXML(ModGlobal.ApplicationDirectoryPath.Substring(0, 2) + "\ValrelixTRTDataStore\DBFiles\ProductInfo.xml", "//root/UserRegistrationInfo", "UsersAttribute", "1")
                End If
            Catch ex As Exception
                ModGlobal.WriteLog(ex.Message.ToString(), Environment.StackTrace)
            End Try


        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString(), Environment.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Focus entering TextBox16 is moved straight to btnProceed2, so the box never keeps focus.
    ''' </summary>
    Private Sub TextBox16_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.Enter
        btnProceed2.Select()
    End Sub

    ''' <summary>
    ''' Does nothing when Print.htm is missing. Each placeholder is replaced by String.Replace,
    ''' which matches case exactly, so template tokens must match these spellings exactly. Errors
    ''' are logged and no file is written past the failing step.
    ''' </summary>
    Private Sub UpdateHTMLUserInfo()

        ModGlobal.WriteLog("Filling information to HTML", Environment.StackTrace)
        Dim sData As String = ""
        Try

            If File.Exists(ModGlobal.ApplicationDirectoryPath & "\Print.htm") Then
                sData = File.ReadAllText(ModGlobal.ApplicationDirectoryPath & "\Print.htm")
                ' ToShortDateString is parsed back by CDate in the current culture and
                ' reformatted. For example, the 5th of March prints as "05-03-" followed by the
                ' four-digit year.
                sData = sData.Replace("<!Date>", CDate(Date.Now.ToShortDateString).ToString("dd-MM-yyyy"))
                sData = sData.Replace("!CDKey", ModGlobal.cdKey)
                sData = sData.Replace("!SerialKey", lblSerializationCode1.Text)
                ' Most values come from the stored registration XML at strUserInformationPath, not
                ' from the form fields.
                sData = sData.Replace("!ActKey", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "ActKey"))
                sData = sData.Replace("!Email", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "EMail"))

                sData = sData.Replace("!Mr", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Salutation"))
                sData = sData.Replace("!FirstName", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "FName"))
                sData = sData.Replace("!LastName", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "LName"))
                sData = sData.Replace("!Desiganation", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Designation"))
                sData = sData.Replace("!No", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "FlatDoor"))
                sData = sData.Replace("!Street", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Street"))
                sData = sData.Replace("!Landmark", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Landmark"))
                sData = sData.Replace("!Locality", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "AreaLocality"))
                sData = sData.Replace("!State", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "State"))
                sData = sData.Replace("!City", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "City"))
                sData = sData.Replace("!zipcode", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "PinCode"))
                sData = sData.Replace("!Country", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Country"))
                sData = sData.Replace("!ISDCode", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "ISD"))
                sData = sData.Replace("!STDCode", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "STD"))
                sData = sData.Replace("!BusinessPhone", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Business"))
                sData = sData.Replace("!MobilePhone", GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Mobile"))
                sData = sData.Replace("<!AppTitle>", Activation.AppTitle.ToString())
                Dim anniversary As String

                anniversary = GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "Anniversary")

                ' Double quotes are stripped from the anniversary and birth date values before
                ' insertion.
                sData = sData.Replace("!Anniversary", anniversary.Replace("""", ""))

                Dim Birthdate As String


                Birthdate = GetInfoNodeOtherInfoXML(ModGlobal.strUserInformationPath, "//root/UserRegistrationInfo", "BirthDate")

                sData = sData.Replace("!BirthDate", Birthdate.Replace("""", ""))



                ' !Name is built from the current form controls rather than the stored XML.
                sData = sData.Replace("!Name", CombSalut.Text + " " + txtFrstName.Text + " " + txtLastName.Text)

                ' Any earlier UserPrintInfo.htm is unprotected and deleted, so WriteAllText below
                ' creates it fresh. The lowercased path names the same file because Windows paths
                ' are case-insensitive.
                If File.Exists(ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm") Then
                    ModGlobal.WriteLog("Setting file attributes : " & ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm", Environment.StackTrace)
                    File.SetAttributes(ModGlobal.ApplicationDirectoryPath.ToLower & "\UserPrintInfo.htm", FileAttributes.Normal)
                    ModGlobal.WriteLog("Trying to delete old file : " & ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm", Environment.StackTrace)
                    File.Delete(ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm")
                End If
                ModGlobal.WriteLog("Trying to write information on HTML : " & ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm", Environment.StackTrace)
                File.WriteAllText(ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm", sData)
                ' The generated page is opened only when strEmail_Body is empty.
                If strEmail_Body = "" Then ModGlobal.LoadExternalUrl(ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm")
            End If

        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString(), Environment.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Each tick moves the first character to the end, then shows all but the last character, so
    ''' the label loses one character per tick. For example, "abcd" shows "bcd", then "cd", then
    ''' "d", then "". An empty label makes the next tick call NextNews; if that leaves it empty, the
    ''' ticker is hidden and bolNewsUpdated is cleared.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Once newfileText.xml exists, the tick interval is set to 80 ms.
        If System.IO.File.Exists(ModGlobal.ApplicationDirectoryPath & "\newfileText.xml") = True Then
            Timer1.Interval = 80
        End If
        If lblNews.Text = "" Then NextNews()
        Dim oldstring As String = lblNews.Text

        Dim firstChar As String
        If oldstring <> "" Then
            lblNews.Visible = True
            PictureBox5.Visible = True
            System.Windows.Forms.Application.DoEvents()
            ' Len(oldstring) - (Len(oldstring) - 1) is always 1, so firstChar is the first character.
            firstChar = Mid(oldstring, 1, Len(oldstring) - (Len(oldstring) - 1))
            Dim rest As String = Mid(oldstring, 2, Len(oldstring))
            oldstring = rest & firstChar
            lblNews.Text = Mid(oldstring, 1, Len(oldstring) - 1)
            lblNews.Visible = True
            lblNews.Refresh()
            System.Windows.Forms.Application.DoEvents()
        Else
            lblNews.Visible = False
            PictureBox5.Visible = False
            bolNewsUpdated = False
        End If
    End Sub

End Class
