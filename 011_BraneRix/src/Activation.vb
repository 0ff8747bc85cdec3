' Decides at startup whether the product may run, and holds the settings that shape the activation
' and evaluation screens. Shared properties store branding images, file paths, keys and mode flags
' (ITR, TDS, demo registration, existing user), and most image getters fall back to embedded
' resources when nothing was assigned. A few setters also copy the value into global variables
' (MasterCDKey, ControlFile, NoExpirationValue). DoActivation reads those settings and the
' product-info XML to sort the user as activated or not and to check the demo period. It either
' returns at once for a registered activated user or shows the evaluation form modally and reports
' its outcome.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Only shared members are declared, so callers configure the class through its properties before
''' calling DoActivation on an instance.
''' </summary>
Public Class Activation
    Private Shared AppTitleValue As String = My.Application.Info.Title
    Private Shared AppCopyRightValue As String = My.Application.Info.Copyright
    Private Shared SplashImageValue As Image = Nothing
    Private Shared AppVersionValue As Version = My.Application.Info.Version
    ''' <summary>
    ''' The initial values on this and the next lines are copied from the globals when the type is
    ''' first used. Later direct changes to those globals, such as DoActivation assigning
    ''' MasterCDKey, do not flow back into these fields.
    ''' </summary>
    Private Shared ExpirationDaysValue As Integer = NoExpirationValue
    Private Shared CdKeyNoValue As String = MasterCDKey
    Private Shared DemoCdKeyNoValue As String = ""
    Private Shared CdControlFileValue As String = ControlFile
    Private Shared MsgOk1ImageValue As Image = Nothing
    Private Shared MsgOk2ImageValue As Image = Nothing
    Private Shared MsgCancel1ImageValue As Image = Nothing
    Private Shared MsgCancel2ImageValue As Image = Nothing
    Private Shared MsgBackImageValue As Image = Nothing
    ''' <summary>
    ''' Built once at type initialization from whatever ApplicationDirectoryPath held then, before
    ''' DoActivation assigns it from the startup path.
    ''' </summary>
    Private Shared WaitFeaturesFileValue As String = ApplicationDirectoryPath & "\directtaxlaws\HelpFiles\featuresScroll\featuresScroll.html"
    Private Shared WaitProgressBarImageValue As Image = Nothing
    Private Shared WaitNewsImageValue As Image = Nothing
    Private Shared AppInfoValue As AssemblyInfo = My.Application.Info
    Private Shared ShowDemoLabelValue As Boolean = True
    Private Shared ProductHeaderImageValue As Image = Nothing
    Private Shared PurchaseUrlValue As String = Nothing
    Private Shared FormBackgroundImageValue As Image = Nothing
    Private Shared DemoRegistrationValue As Boolean = False
    Private Shared CaseItrValue As Boolean = False
    Private Shared CaseTDSValue As Boolean = False
    Private Shared CaseItr_ExistingUserValue As Boolean = False
    Private Shared CaseItr_StatusValue As String = ""
    Private Shared IsMultiUserValue As Boolean = False
    Private Shared Case_eTdsValue As Boolean = False

    Public Shared Property Case_eTds As Boolean
        Get
            Return Case_eTdsValue
        End Get
        Set(ByVal value As Boolean)
            Case_eTdsValue = value
        End Set
    End Property

    Public Shared Property IsMultiUser As Boolean
        Get
            Return IsMultiUserValue
        End Get
        Set(ByVal value As Boolean)
            IsMultiUserValue = value
        End Set
    End Property

    Public Shared Property CaseItr_Status As String
        Get
            Return CaseItr_StatusValue
        End Get
        Set(ByVal value As String)
            CaseItr_StatusValue = value
        End Set
    End Property

    Public Shared Property CaseItr_ExistingUser As Boolean
        Get
            Return CaseItr_ExistingUserValue
        End Get
        Set(ByVal value As Boolean)
            CaseItr_ExistingUserValue = value
        End Set
    End Property

    Public Shared Property CaseItr As Boolean
        Get
            Return CaseItrValue
        End Get
        Set(ByVal value As Boolean)
            CaseItrValue = value
        End Set
    End Property

    Public Shared Property CaseTDS As Boolean
        Get
            Return CaseTDSValue
        End Get
        Set(ByVal value As Boolean)
            CaseTDSValue = value
        End Set
    End Property

    Public Shared Property DemoRegistration As Boolean
        Get
            Return DemoRegistrationValue
        End Get
        Set(ByVal value As Boolean)
            DemoRegistrationValue = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other image properties except ProductHeaderImage, a Nothing backing field yields
    ''' the embedded default, so assigning Nothing restores the default image.
    ''' </summary>
    Public Shared Property FormBackgroundImage As Image
        Get
            If FormBackgroundImageValue Is Nothing Then
                Return My.Resources._0622b2
            Else
                Return FormBackgroundImageValue
            End If
        End Get
        Set(ByVal value As Image)
            FormBackgroundImageValue = value
        End Set
    End Property

    Public Shared Property PurchaseUrl As String
        Get
            ' Only Nothing selects the built-in store address; an assigned empty string is
            ' returned as is.
            If PurchaseUrlValue Is Nothing Then
                Return "https://www.publisher.example/bookstore/online-cd.aspx"
            Else
                Return PurchaseUrlValue
            End If
        End Get
        Set(ByVal value As String)
            PurchaseUrlValue = value
        End Set
    End Property

    ''' <summary>
    ''' Whether or not a value was set, a read loads logodesktopdtl.jpg from the startup folder when
    ''' that file exists, creating a new Bitmap on each such read and storing it in the backing
    ''' field. Otherwise it returns the embedded logo, not the stored field.
    ''' </summary>
    Public Shared Property ProductHeaderImage As Image
        Get
            If ProductHeaderImageValue Is Nothing Then
                If System.IO.File.Exists(Application.StartupPath & "\logodesktopdtl.jpg") Then
                    ProductHeaderImageValue = New Bitmap(Application.StartupPath & "\logodesktopdtl.jpg")
                    Return ProductHeaderImageValue
                Else
                    Return My.Resources.logodesktopdtl
                End If
            Else
                If System.IO.File.Exists(Application.StartupPath & "\logodesktopdtl.jpg") Then
                    ProductHeaderImageValue = New Bitmap(Application.StartupPath & "\logodesktopdtl.jpg")
                    Return ProductHeaderImageValue
                Else
                    Return My.Resources.logodesktopdtl
                End If
            End If
        End Get
        Set(ByVal value As Image)
            ProductHeaderImageValue = value
        End Set
    End Property

    Public Shared Property ShowDemoLabel As Boolean
        Get
            Return ShowDemoLabelValue
        End Get
        Set(ByVal value As Boolean)
            ShowDemoLabelValue = value
        End Set
    End Property

    Public Shared Property AppInfo As AssemblyInfo
        Get
            Return AppInfoValue
        End Get
        Set(ByVal value As AssemblyInfo)
            If value IsNot Nothing Then
                AppTitle = value.Title
                AppCopyRight = value.Copyright
                AppVersion = value.Version
            End If
            AppInfoValue = value
        End Set
    End Property

    Public Shared Property WaitProgressBarImage As Image
        Get
            If WaitProgressBarImageValue Is Nothing Then
                Return My.Resources.progressbar
            Else
                Return WaitProgressBarImageValue
            End If
        End Get
        Set(ByVal value As Image)
            WaitProgressBarImageValue = value
        End Set
    End Property

    Public Shared Property WaitNewsImage As Image
        Get
            If WaitNewsImageValue Is Nothing Then
                Return My.Resources.bg_news
            Else
                Return WaitNewsImageValue
            End If
        End Get
        Set(ByVal value As Image)
            WaitNewsImageValue = value
        End Set
    End Property

    Public Shared Property WaitFeaturesFile As String
        Get
            Return WaitFeaturesFileValue
        End Get
        Set(ByVal value As String)
            WaitFeaturesFileValue = value
        End Set
    End Property

    Protected Friend Shared Property AppTitle As String
        Get
            Return AppTitleValue
        End Get
        Set(ByVal value As String)
            AppTitleValue = value
        End Set
    End Property

    Protected Friend Shared Property AppCopyRight As String
        Get
            Return AppCopyRightValue
        End Get
        Set(ByVal value As String)
            AppCopyRightValue = value
        End Set
    End Property

    Public Shared Property SplashImage As Image
        Get
            If SplashImageValue Is Nothing Then
                Return My.Resources.loa01
            Else
                Return SplashImageValue
            End If
        End Get
        Set(ByVal value As Image)
            SplashImageValue = value
        End Set
    End Property

    Protected Friend Shared Property AppVersion As Version
        Get
            Return AppVersionValue
        End Get
        Set(ByVal value As Version)
            AppVersionValue = value
        End Set
    End Property

    Public Shared Property ExpirationDays As Integer
        Get
            Return ExpirationDaysValue
        End Get
        Set(ByVal value As Integer)
            ' Keeps the global NoExpirationValue in step with this property on every assignment.
            NoExpirationValue = value
            ExpirationDaysValue = value
        End Set
    End Property

    Public Shared Property CdKeyNo As String
        Get
            Return CdKeyNoValue
        End Get
        Set(ByVal value As String)
            ' The global MasterCDKey receives the same key, so setting CdKeyNo also changes the
            ' key DoActivation starts from.
            MasterCDKey = value
            CdKeyNoValue = value
        End Set
    End Property

    Public Shared Property DemoCdKeyNo As String
        Get
            Return DemoCdKeyNoValue
        End Get
        Set(ByVal value As String)
            DemoCdKeyNoValue = value
        End Set
    End Property

    Public Shared Property CdControlFile As String
        Get
            Return CdControlFileValue
        End Get
        Set(ByVal value As String)
            ' Mirrors the path into the global ControlFile as well.
            ControlFile = value
            CdControlFileValue = value
        End Set
    End Property

    Public Shared Property MsgOk1Image As Image
        Get
            If MsgOk1ImageValue Is Nothing Then
                Return My.Resources.dialog_ok
            Else
                Return MsgOk1ImageValue
            End If
        End Get
        Set(ByVal value As Image)
            MsgOk1ImageValue = value
        End Set
    End Property

    Public Shared Property MsgOk2Image As Image
        Get
            If MsgOk2ImageValue Is Nothing Then
                Return My.Resources.dialog_ok2
            Else
                Return MsgOk2ImageValue
            End If
        End Get
        Set(ByVal value As Image)
            MsgOk2ImageValue = value
        End Set
    End Property

    Public Shared Property MsgCancel1Image As Image
        Get
            If MsgCancel1ImageValue Is Nothing Then
                Return My.Resources.dialog_cancel
            Else
                Return MsgCancel1ImageValue
            End If
        End Get
        Set(ByVal value As Image)
            MsgCancel1ImageValue = value
        End Set
    End Property

    Public Shared Property MsgCancel2Image As Image
        Get
            If MsgCancel2ImageValue Is Nothing Then
                Return My.Resources.dialog_cancel2
            Else
                Return MsgCancel2ImageValue
            End If
        End Get
        Set(ByVal value As Image)
            MsgCancel2ImageValue = value
        End Set
    End Property

    Public Shared Property MsgBackImage As Image
        Get
            If MsgBackImageValue Is Nothing Then
                Return My.Resources.dialog_msg
            Else
                Return MsgBackImageValue
            End If
        End Get
        Set(ByVal value As Image)
            MsgBackImageValue = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the user may proceed, either at once for an activated registered user or
    ''' when the dialog closes with DialogResult.Yes. RegUser always receives bRegisteredUser as it
    ''' stands when the method returns. Every return path disposes the evaluation form held in fEval
    ''' and sets it to Nothing.
    ''' </summary>
    Public Function DoActivation(ByRef RegUser As Boolean) As Boolean
        fEval = New frmEvalutation
        fEval.ShowInTaskbar = True
        fEval.Opacity = 100
        fEval.Visible = False
        ' For ITR without demo registration, an existing user or status "R" (after trimming, so "
        ' R " also matches) keeps the full CdKeyNo. Any other status switches MasterCDKey to
        ' DemoCdKeyNo.
        If CaseItr Then
            If Not DemoRegistration Then
                If CaseItr_ExistingUser Then
                    MasterCDKey = CdKeyNo
                Else
                    If CaseItr_Status.Trim().ToString() = "R" Then
                        MasterCDKey = CdKeyNo
                    Else
                        MasterCDKey = DemoCdKeyNo
                    End If
                End If
            End If
        End If
        ' These globals are assigned on every call, before the product and user details are
        ' loaded.
        ApplicationDirectoryPath = Application.StartupPath
        myComputerName = System.Environment.MachineName
        WriteLog("Machine Name : " & myComputerName, Environment.StackTrace)
        ' 1. Get Information
        fEval.SetProductInfoXMLDetails()
        WriteLog("Product Information and User Information Complete.", Environment.StackTrace)
        Dim windir As String = Environment.GetEnvironmentVariable("windir")

        ' The startup folder replaces the Windows directory, so the oldt.inf expiry marker written
        ' below lands beside the executable.
        windir = Application.StartupPath

        ' Reset on each call so a previous run's renewal state does not carry over.
        bRenewalUser = False
        '2. Setup File & Registry Information
        Check_N_Update_ProductInformationXML()
        Dim UsersAttribute As String
        Dim ArrUsersAttribute() As String
        Dim ii As Integer
        fEval.DTLWebBrowser.ScriptErrorsSuppressed = True
        fEval.Panel13.Top = 0
        fEval.Panel13.Left = 0
        ' Stretches the panel over the primary screen's working area less 50 pixels; a working
        ' height of 1040 gives a panel height of 990.
        fEval.Panel13.Width = Screen.PrimaryScreen.WorkingArea.Width
        fEval.Panel13.Height = Screen.PrimaryScreen.WorkingArea.Height - 50
        fEval.Panel13.Refresh()
        ' When SoftwareKeyCheck is False, the attribute and demo checks are skipped. The
        ' registered test further down then relies on whatever ActivatedUser and bRegisteredUser
        ' already hold.
        If SoftwareKeyCheck Then
            WriteLog("Getting User Attributes.", Environment.StackTrace)
' Target of the GoTo below, which re-runs this whole classification whenever UsersAttribute turns
' out blank.
left1:
            UsersAttribute = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products", "UsersAttribute")
            WriteLog("User Attributes are : " & UsersAttribute, Environment.StackTrace)
            ' Blank, "0" and "1" mark a user who has not activated; any other value, such as
            ' "1001:1002", counts as activated.
            If UsersAttribute.Trim <> "" And UsersAttribute.Trim <> "0" And UsersAttribute.Trim <> "1" Then
                'Valid User
                ActivatedUser = True
                WriteLog("Checking Valid Demo for Activated User.", Environment.StackTrace)
                ' CheckValidDemoPeriod is compared with the literal "Demo"; any other result is
                ' treated as the demo being over.
                If CheckValidDemoPeriod() = "Demo" Then
                    If TrialDays > 0 Then
                        ' Appends the day count to the label's existing text, e.g. "Days left: "
                        ' with TrialDays 12 becomes "Days left: 12".
                        fEval.Label44.Text = fEval.Label44.Text & TrialDays
                        fEval.Label44.Visible = True
                        fEval.Label44.Refresh()
                        ' An activated user cannot choose evaluation, whether or not trial days
                        ' remain.
                        fEval.Radio_Eva.Enabled = False
                    Else
                        fEval.Radio_Eva.Enabled = False
                    End If
                Else
                    fEval.Radio_Eva.Enabled = False
                    ' Expiry is recorded in three places: the encrypted oldt.inf marker, TrialDays
                    ' set to "0" and an emptied DemoPeriod in the product-info XML.
                    System.IO.File.WriteAllText(windir & "\oldt.inf", "Demo Expired")
                    System.IO.File.SetAttributes(windir & "\oldt.inf", IO.FileAttributes.Normal)
                    EncryptData(windir & "\oldt.inf")
                    UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
                    UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
                    WriteLog("Ev0a Expired", Environment.StackTrace)
                End If
            Else
                ActivatedUser = False
                fEval.ShowPenalbyName("pnlevaluate0")
                WriteLog("Checking Valid Demo for Non-activated User.", Environment.StackTrace)
                ' For a user who has not activated, a demo with days left shows the count, a demo
                ' at zero days is marked expired, and a finished demo still enables the evaluation
                ' option.
                If CheckValidDemoPeriod() = "Demo" Then
                    If TrialDays > 0 Then
                        fEval.Label44.Text = fEval.Label44.Text & TrialDays
                        fEval.Label44.Visible = True
                        fEval.Label44.Refresh()
                        fEval.Radio_Eva.Enabled = False
                    Else
                        fEval.Radio_Eva.Enabled = False
                        System.IO.File.WriteAllText(windir & "\oldt.inf", "Demo Expired")
                        System.IO.File.SetAttributes(windir & "\oldt.inf", IO.FileAttributes.Normal)
                        EncryptData(windir & "\oldt.inf")
                        UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
                        UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
                        WriteLog("Eva Expired", Environment.StackTrace)
                    End If
                Else
                    fEval.Radio_Eva.Enabled = True
                    ' Here a failure writing or encrypting the marker is swallowed so the XML
                    ' updates still run; the attribute-reset step used in the other branches is
                    ' not done here.
                    Try
                        System.IO.File.WriteAllText(windir & "\oldt.inf", "Demo Expired")
                        EncryptData(windir & "\oldt.inf")
                    Catch ex As Exception

                    End Try
                    UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
                    UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
                    WriteLog("Eva Expired", Environment.StackTrace)
                End If
            End If
            WriteLog("Checking and re-arranging users details.", Environment.StackTrace)
            ' Runs before UsersAttribute is read again, since this step can change the stored
            ' attribute value.
            fEval.Check_N_Rearrange_Activation_Stage()
            WriteLog("Users details re-arranged properly.", Environment.StackTrace)
            UsersAttribute = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products", "UsersAttribute")
            WriteLog("User attributes for : " & UsersAttribute, Environment.StackTrace)
            ' Each colon-separated part is later passed to CInt, so every part must be numeric;
            ' "1001:1002" yields two entries.
            ArrUsersAttribute = UsersAttribute.Split(":")

            If ActivatedUser Then
                For ii = 0 To ArrUsersAttribute.Length - 1
                    UsersAttribute = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products", "UsersAttribute")
                    ' If the attribute has been emptied since the split, control jumps back to
                    ' left1 and the user is classified again.
                    If UsersAttribute.Trim = "" Then
                        GoTo left1
                    End If
                    fEval.CheckRemainingDaysNSetExpiredImageVisible(CInt(ArrUsersAttribute(ii)))
                Next
                WriteLog("Expiration values checked.", Environment.StackTrace)
                Dim jj As Integer = 0
                ' Runs once per attribute entry. Each pass reloads MasterCDKey from LastActivated
                ' and runs CryptoCls.crypto, then returns as soon as bRegisteredUser is set
                ' afterwards.
                For jj = 0 To ArrUsersAttribute.Length - 1
                    If ActivatedUser Then
                        If CaseItr Then
                            ' An ITR demo registration leaves the loop without any crypto check,
                            ' so it always reaches the dialog.
                            If DemoRegistration Then
                                Exit For
                            End If
                        End If

                        MasterCDKey = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products", "LastActivated")
                        WriteLog("Last activated product by user : " & MasterCDKey, Environment.StackTrace)
                        WriteLog("Checking activation by Crypto.", Environment.StackTrace)
                        Call CryptoCls.crypto()
                        WriteLog("Checking by Crypto sucessfull.", Environment.StackTrace)
                        If bRegisteredUser Then
                            fEval.Dispose()
                            fEval = Nothing
                            RegUser = bRegisteredUser
                            Return True
                        Else
                            WriteLog("Not registered user. 1", Environment.StackTrace)
                            ' An activated but unregistered user is moved to the pnlevaluate1
                            ' panel, and the loop continues with the next entry.
                            fEval.ShowPenalbyName("pnlevaluate1")
                        End If
                    End If
                Next
            Else
                bRegisteredUser = False
                WriteLog("Not registered user. 2", Environment.StackTrace)
                ' When a first name is already stored, the pnlevaluate0 panel is shown here and
                ' again just after; with demo registration the evaluation option is pre-selected
                ' instead.
                If Not DemoRegistration Then
                    Dim strTempUserName As String = GetInfoNodeOtherInfoXML(strUserInformationPath, "//root/UserRegistrationInfo", "FName")
                    If strTempUserName.Trim <> "" Then
                        fEval.ShowPenalbyName("pnlevaluate0")
                    End If
                Else
                    fEval.Radio_Eva.Checked = True
                End If
                fEval.ShowPenalbyName("pnlevaluate0")
            End If
        End If
        If CaseItr Then
            ' An ITR demo registration never returns early, even for an activated registered user;
            ' every other case skips the dialog once both flags are set.
            If DemoRegistration Then
            Else
                If ActivatedUser And bRegisteredUser Then
                    fEval.Dispose()
                    fEval = Nothing
                    RegUser = bRegisteredUser
                    Return True
                End If
            End If
        Else
            If ActivatedUser And bRegisteredUser Then
                fEval.Dispose()
                fEval = Nothing
                RegUser = bRegisteredUser
                Return True
            End If
        End If
        ' The form's timer starts only on paths that will show the dialog.
        fEval.Timer1.Enabled = True
        '-------- Do Activation ------
        If Not ShowDemoLabel Then
            fEval.Label44.Visible = False
        End If
        ' ITR existing users and ITR users with status "R" lose the evaluation option. If it was
        ' pre-selected, the choice moves to Activation so the hidden option cannot remain checked.
        If CaseItr Then
            If CaseItr_ExistingUser Then
                fEval.Radio_Eva.Visible = False
                If fEval.Radio_Eva.Checked Then
                    fEval.Radio_Act.Checked = True
                End If
            Else
                If CaseItr_Status.Trim().ToString() = "R" Then
                    fEval.Radio_Eva.Visible = False
                    If fEval.Radio_Eva.Checked Then
                        fEval.Radio_Act.Checked = True
                    End If
                End If
            End If

        End If

        ' TDS mode applies the same rule, but only on the existing-user flag and without the
        ' status test.
        If CaseTDS Then
            If CaseItr_ExistingUser Then
                fEval.Radio_Eva.Visible = False
                If fEval.Radio_Eva.Checked Then
                    fEval.Radio_Act.Checked = True
                End If
            End If

        End If

        If DemoRegistration Then
            ' Demo registration opens straight on PnlEvaluate1 and hides PictureBox30, overriding
            ' any panel chosen above.
            fEval.ShowPenalbyName("PnlEvaluate1")
            fEval.PictureBox30.Visible = False
        End If
        ' Shows the form modally; only DialogResult.Yes counts as success, and any other result,
        ' including closing the window, returns False.
        If fEval.ShowDialog = DialogResult.Yes Then
            fEval.Dispose()
            fEval = Nothing
            RegUser = bRegisteredUser
            Return True
        Else
            fEval.Dispose()
            fEval = Nothing
            RegUser = bRegisteredUser
            Return False
        End If
    End Function

End Class
