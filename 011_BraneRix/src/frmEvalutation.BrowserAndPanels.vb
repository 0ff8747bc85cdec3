' Fills the registration fields from the user information XML and drives the evaluation form's
' embedded browser and its panels. InsertUserInformation copies each UserRegistrationInfo value
' into a control and then builds the greeting labels. The Navigating handler cancels certain page
' addresses and turns them into local actions: showing a panel, starting a helper program, or
' redirecting. The Navigated handler refreshes the update label, handles a few addresses after
' load, and brings the browser to the front. ShowPenalbyName shows exactly one named panel and
' sizes it to fit under Panel2. The CD-key handler splits one pasted key across three boxes.
Imports System.Net.NetworkInformation

Imports System.Threading
Imports Polarsoft.POLARZIPLIGHTLib
Imports System.IO
Imports Microsoft.Win32
Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every value comes from the same //UserRegistrationInfo node of strUserInformationPath, one
    ''' lookup per field, and is assigned as text without validation.
    ''' </summary>
    Private Sub InsertUserInformation()
        Dim InformationValue As String = ""
        WriteLog("Setting User Information into application", Environment.StackTrace)
        txteMail.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "EMail")
        CombSalut.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Salutation")
        txtFrstName.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "FName")
        txtLastName.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "LName")
        txtDesign.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Designation")
        txtFloor.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "FlatDoor")
        txtStreet.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Street")
        txtLandmark.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Landmark")
        txtArea.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "AreaLocality")
        txtState.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "State")
        txtCity.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "City")
        txtCountry.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Country")
        txtISD.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "ISD")
        txtSTD.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "STD")
        txtBussnessPh.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Business")
        txtMobile.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Mobile")
        CmbReffered.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "RefferedBy")
        txtRefferedSource.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "RefferedSource")
        ' Double quotes are stripped before CDate. An empty or unparsable date throws and is
        ' swallowed, so the picker keeps its previous value.
        Try
            txtAnniver.Value = CDate(GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "Anniversary").Replace("""", ""))
        Catch ex As Exception
        End Try
        Try
            txtBirthDay.Value = CDate(GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "BirthDate").Replace("""", ""))
        Catch ex As Exception
        End Try
        txtOrg.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "CompanyName")

        txtPIN.Text = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "PinCode")
        ' The value is checked for blank first because assigning it to Checked converts the text
        ' to Boolean. Non-blank text such as "True" or "False" sets the box, and a blank value
        ' leaves it unchanged.
        InformationValue = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "ProductUpdates")
        If Not InformationValue.Trim = "" Then
            CheckBox1.Checked = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "ProductUpdates")
        End If
        ' A blank first name, or one stored as "0", counts as no registration, so the greeting
        ' falls back to the computer name.
        If txtFrstName.Text.Trim = "" Or txtFrstName.Text.Trim = "0" Then
            Lblguest1.Text = myComputerName
        Else
            ' The salutation is the text set above, whether or not it matches a combo item.
            Lblguest1.Text = CombSalut.Text & ". " & txtFrstName.Text & " " & txtLastName.Text
        End If
        ' All four greeting labels show the same text, so changing the format above changes them
        ' all.
        Lblguest2.Text = Lblguest1.Text
        Lblguest3.Text = Lblguest1.Text
        Lblguest4.Text = Lblguest1.Text
        ' The backup runs only after every field has been read, so a bad date cannot stop it.
        TakeBackupofProductInfo(strUserInformationPath)
        WriteLog("Information into application completed.", Environment.StackTrace)
    End Sub

    Private Sub DTLWebBrowser_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles DTLWebBrowser.Navigated

        ' Substring(0, 2) keeps only the drive of the application path, for example "D:" from
        ' "D:\App", so the update file is looked for at the root of that drive.
        If IO.File.Exists(ApplicationDirectoryPath.Substring(0, 2) & "\" & "ValrelixDataStoreOnlineDVD\DBFiles\TOL_Liveupdate.xml") Then
            ' The XPath picks the TOL_LIVEUPDATE element whose LiveUpdateNo is greater than every
            ' preceding and following sibling's, so it is the highest number. For example, 3, 7
            ' and 5 select 7. If two elements share the highest number, neither one matches.
            updatedversion = GetInfoNodeOtherInfoXML(ApplicationDirectoryPath.Substring(0, 2) & "\" & "ValrelixDataStoreOnlineDVD\DBFiles\TOL_Liveupdate.xml", "//TOL_LIVEUPDATE[not(@LiveUpdateNo <= preceding-sibling::TOL_LIVEUPDATE/@LiveUpdateNo) and not(@LiveUpdateNo <=following-sibling::TOL_LIVEUPDATE/@LiveUpdateNo)]", "LiveUpdateNo")
            ' A second lookup fetches the Desciption attribute of that same number, and the result
            ' is wrapped in brackets, e.g. "[Updated upto version no 7 <description>]".
            updatedversion = "[Updated upto version no " & updatedversion & " " & GetInfoNodeOtherInfoXML(ApplicationDirectoryPath.Substring(0, 2) & "\" & "ValrelixDataStoreOnlineDVD\DBFiles\TOL_Liveupdate.xml", "//TOL_LIVEUPDATE[(@LiveUpdateNo=""" & updatedversion & """)]", "Desciption") & "]"
            updatedversion = updatedversion.Replace(" As on", " as on")
            lbUserUpdatedUpto.Text = updatedversion
        End If
        ' Only addresses that finish loading get here. Addresses that Navigating cancels do not
        ' complete navigation.
        If e.Url.AbsoluteUri.ToLower.Contains("exit.htm") Then
            Dim objMsgExit As New frmMsgExit
            objMsgExit.ShowDialog()
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("fillableforms.aspx") Then 'If get action fillableforms then open this form
            Dim ITRFFormsProcess() As Process
            ITRFFormsProcess = Process.GetProcessesByName("ITRF_Forms2010")
            If ITRFFormsProcess.Length = 0 Then
                If IO.File.Exists(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe") Then
                    Process.Start(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe")
                End If
            Else
                KillProcess("ITRF_Forms2010")
                If IO.File.Exists(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe") Then
                    Process.Start(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe")
                End If
            End If
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("whatsnew.aspx") Then
            ' The popup program is started only when no process of that name is running.
            Dim PopupinfoProgress() As Process
            PopupinfoProgress = Process.GetProcessesByName("PopupinfoTOL")
            If PopupinfoProgress.Length = 0 Then
                If IO.File.Exists(ApplicationDirectoryPath & "\PopupinfoTOL.exe") Then
                    KillProcess("PopupinfoTOL")
                    Process.Start(ApplicationDirectoryPath & "\PopupinfoTOL.exe")
                End If
            End If
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("notvaliduser.aspx") Then
            ' The page is swapped for start.aspx on the same path with the valid and multi flags
            ' added as a new query string.
            NavigateNewUrl(e.Url.AbsoluteUri.ToLower.Replace("notvaliduser.aspx", "start.aspx") & "?valid=Y&multi=Y", False)
        End If
        ' This runs even when the update file is absent, so the label then shows whatever
        ' updatedversion already held.
        lbUserUpdatedUpto.Text = updatedversion
        ' Errors from logging or from sending details are swallowed, so the panel below is still
        ' hidden and the browser still comes to the front.
        Try
            WriteLog("ActivatedUser = " & ActivatedUser, "")
            If ActivatedUser = True Then
                CheckNSendUserDetails2Web()
            End If
        Catch ex As Exception

        End Try
        Panel13.Visible = False
        DTLWebBrowser.BringToFront()
    End Sub
    ''' <summary>
    ''' Each intercepted address sets e.Cancel, so the browser stays on its current page while the
    ''' form acts locally.
    ''' </summary>
    Private Sub DTLWebBrowser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles DTLWebBrowser.Navigating

        ' The title is rebuilt on every navigation from the executing assembly's version.
        Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        Me.Text = sApplicationName & " [Version : " & ver.ToString & "]"
        If e.Url.AbsoluteUri.ToLower.Contains("exit.htm") Then
            Dim objMsgExit As New frmMsgExit
            objMsgExit.ShowDialog()
            e.Cancel = True
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("upgradecd.htm") Then
            ' There are two outcomes with one dialog instance. No drive found shows PictureBox1. A
            ' drive without the upgrade program shows PictureBox2. Otherwise the program is
            ' started unless it is already running.
            Dim driveName As String = ""
            e.Cancel = True
            driveName = GetDriveName()
            Dim alert_msg As New frmMsgShow
            If driveName = "" Then
                alert_msg.PictureBox2.Visible = False
                alert_msg.PictureBox1.Visible = True
                alert_msg.ShowDialog()
                alert_msg.Close()
                Application.DoEvents()
            End If
            If (Not driveName = "") Then
                If Not IO.File.Exists(driveName & "TOLUPGRADEQTYNEW.EXE") Then
                    alert_msg.PictureBox1.Visible = False
                    alert_msg.PictureBox2.Visible = True
                    alert_msg.ShowDialog()
                    alert_msg.Close()
                    Application.DoEvents()
                Else
                    Dim TOLUPGRADEQTYNEWProgress() As Process
                    TOLUPGRADEQTYNEWProgress = Process.GetProcessesByName("TOLUPGRADEQTYNEW")
                    If TOLUPGRADEQTYNEWProgress.Length = 0 Then
                        If IO.File.Exists(driveName & "TOLUPGRADEQTYNEW.exe") Then
                            Process.Start(driveName & "TOLUPGRADEQTYNEW.exe")
                        End If
                    End If
                End If
            End If
            ' Refreshing reloads the current page, because the upgrade link itself was cancelled.
            DTLWebBrowser.Refresh()
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("registrationdetails.aspx") Then
            e.Cancel = True
            ShowPnlReg(PNL_RegistrationDetails)
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("subscriptiondetails.aspx") Then
            e.Cancel = True
            PictureBox27.Visible = False
            UpdateRgstrnDetailsOnWeb = True
            btnProceed2.Visible = False
            btnBack.Tag = "DTLWebBrowser"
            ShowPenalbyName("PnlEvaluate2")
            btnBack.Focus()
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("activateplan.htm") Then
            e.Cancel = True
            ShowPnlReg(PNL_RegistrationDetails)
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("navcancl.htm") Or e.Url.AbsoluteUri.ToLower.Contains("gotoapplication") Then
            NavigateNewUrl("&valid=Y&multi=Y", True)
            e.Cancel = True
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("fillableforms.aspx") Then 'If get action fillableforms then open this form
            Dim ITRFFormsProcess() As Process
            ITRFFormsProcess = Process.GetProcessesByName("ITRF_Forms2010")
            If ITRFFormsProcess.Length = 0 Then
                If IO.File.Exists(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe") Then
                    Process.Start(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe")
                End If
            Else
                KillProcess("ITRF_Forms2010")
                If IO.File.Exists(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe") Then
                    Process.Start(ApplicationDirectoryPath & "\bin\ITRF_Forms2010.exe")
                End If
            End If
            e.Cancel = True
        ElseIf e.Url.AbsoluteUri.ToLower.Contains("liveupdate.aspx") Then
            ' Two spellings of the process name are checked, and the updater is started only when
            ' neither lookup finds a running process.
            Dim TOLLiveupdateProgress() As Process
            TOLLiveupdateProgress = Process.GetProcessesByName("TOLLiveupdate")
            If TOLLiveupdateProgress.Length = 0 Then
                Dim TOLLiveUpdateProcesses() As Process
                TOLLiveUpdateProcesses = Process.GetProcessesByName("TOLLiveUpdate")
                If TOLLiveUpdateProcesses.Length = 0 Then
                    If IO.File.Exists(ApplicationDirectoryPath & "\bin\TOLLiveupdate.exe") Then
                        Process.Start(ApplicationDirectoryPath & "\bin\TOLLiveupdate.exe")
                        ' The two-second sleep runs on the UI thread, so the form freezes briefly
                        ' before MaximixeDownloader runs.
                        Threading.Thread.Sleep(2000)
                    End If
                End If
            End If
            e.Cancel = True
            MaximixeDownloader()
        End If
    End Sub
    Private Sub btnPurchase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadExternalUrl("https://www.publisher.example/bookstore/online-cd.aspx")
    End Sub
    ''' <summary>
    ''' The parameter is ByRef, so lowercasing it also changes a variable the caller passed in. Each
    ''' known panel is visible only when its name matches, and an unknown name hides every panel and
    ''' the browser.
    ''' </summary>
    Sub ShowPenalbyName(ByRef PenalVisibleName As String)
        ' The e-mail box can be edited only while Radio_contvistr is checked, whatever panel is
        ' shown.
        If Radio_contvistr.Checked = True Then
            txteMail.Enabled = True
        Else
            txteMail.Enabled = False
        End If
        PenalVisibleName = PenalVisibleName.ToLower
        If PenalVisibleName = "pnlwebuser" Then
            pnlwebuser.Visible = True
        Else
            pnlwebuser.Visible = False
        End If
        If PenalVisibleName = "pnlevaluate0" Then
            pnlevaluate0.Visible = True
        Else
            pnlevaluate0.Visible = False
        End If
        If PenalVisibleName = "pnlevaluate1" Then
            PnlEvaluate1.Visible = True
        Else
            PnlEvaluate1.Visible = False
        End If
        If PenalVisibleName = "pnlevaluate2" Then
            PnlEvaluate2.Visible = True
        Else
            PnlEvaluate2.Visible = False
        End If
        If PenalVisibleName = "pnlevaluate3" Then
            PnlEvaluate3.Visible = True
        Else
            PnlEvaluate3.Visible = False
        End If
        If PenalVisibleName = "pnl_registrationdetails" Then
            PNL_RegistrationDetails.Visible = True
        Else
            PNL_RegistrationDetails.Visible = False
        End If
        If PenalVisibleName = "pnlevaluate4" Then
            PnlEvaluate4.Visible = True
            ' PnlCon is raised before layout so that it sits above the panel's other children once
            ' visible.
            PnlCon.BringToFront()
            Application.DoEvents()
        Else
            PnlEvaluate4.Visible = False
        End If
        If PenalVisibleName = "dtlwebbrowser" Then
            DTLWebBrowser.Visible = True
        Else
            DTLWebBrowser.Visible = False
        End If
        Application.DoEvents()
        ' Each panel is placed directly below Panel2 and filled down to 38 pixels above the form's
        ' bottom. For example, a 700-pixel form with a 100-pixel Panel2 gives a 562-pixel panel.
        Select Case PenalVisibleName
            Case "pnlevaluate0"
                Application.DoEvents()
                pnlevaluate0.Top = Panel2.Height
                pnlevaluate0.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
                ' The inner panel is centred vertically and then pushed down by half the title
                ' height. For example, with heights 562, 200 and 40: 281 - 100 + 20 = 201. The
                ' Double results convert to the Integer position.
                Panel14.Top = ((pnlevaluate0.Height / 2) - (Panel14.Height / 2)) + (PictTitle0.Height / 2)
                Panel14.Left = (pnlevaluate0.Width / 2) - (Panel14.Width / 2)
            Case "pnlwebuser"
                Application.DoEvents()
                pnlwebuser.Top = Panel2.Height
                pnlwebuser.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
                Panel16.Top = ((pnlwebuser.Height / 2) - (Panel16.Height / 2)) + (PictureBox9.Height / 2)
                Panel16.Left = (pnlwebuser.Width / 2) - (Panel16.Width / 2)
                ' Label71 is placed directly above Panel16 and aligned with its left edge.
                Label71.Top = Panel16.Top - Label71.Height
                Label71.Left = Panel16.Left
                txtBirthDay.Text = ""
                Application.DoEvents()
            Case "pnlevaluate2"
                Application.DoEvents()
                PnlEvaluate2.Top = Panel2.Height
                PnlEvaluate2.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
            Case "pnlevaluate1"
                Application.DoEvents()
                PnlEvaluate1.Top = Panel2.Height
                PnlEvaluate1.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
                PnlCdKey.Top = ((PnlEvaluate1.Height / 2) - (PnlCdKey.Height / 2)) + (PictTitle1.Height / 2)

                Application.DoEvents()
            Case "pnlevaluate3"
                Application.DoEvents()
                PnlEvaluate3.Top = Panel2.Height
                PnlEvaluate3.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
            Case "pnlevaluate4"
                Application.DoEvents()
                PnlEvaluate4.Top = Panel2.Height
                PnlEvaluate4.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
                ' PnlCon is centred within Panel7 rather than within PnlEvaluate4.
                PnlCon.Top = (Panel7.Height / 2) - (PnlCon.Height / 2)
                PnlCon.Left = (Panel7.Width / 2) - (PnlCon.Width / 2)
                Application.DoEvents()
            Case "pnl_registrationdetails"
                Application.DoEvents()
                PNL_RegistrationDetails.Top = Panel2.Height
                PNL_RegistrationDetails.Height = Me.Height - Panel2.Height - 38
                Application.DoEvents()
        End Select
    End Sub
    ''' <summary>
    ''' One handler serves all three key boxes. On Error Resume Next means a clipboard too short for
    ''' a Substring leaves that box unchanged and moves on to the next line.
    ''' </summary>
    Private Sub txtCDKey1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCDKey1.KeyDown, txtCDKey3.KeyDown, txtCDKey2.KeyDown

        On Error Resume Next
        If e.KeyCode = Keys.V And e.Control = True Then
            ' A box that already holds four characters skips the split-paste.
            If sender.text.length = 4 Then
                Exit Sub
            End If
            Dim strCdKey As String = Clipboard.GetText
            If sender.name.ToString.Contains("txtCDKey") Then
                ' The pasted key is expected in 4-1-4-1-4 form. For example, "ABCD-EFGH-IJKL"
                ' gives "ABCD", "EFGH" and "IJKL", taken from offsets 0, 5 and 10, and the
                ' separators are dropped.
                txtCDKey1.Text = strCdKey.Substring(0, 4)
                txtCDKey2.Text = strCdKey.Substring(5, 4)
                txtCDKey3.Text = strCdKey.Substring(10, 4)
                ' Focus moves to the last box because all three are filled in one paste.
                txtCDKey3.Focus()
            End If
        End If
        If e.KeyValue = Keys.Enter Then

        End If
    End Sub
End Class
