Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports BraneRix
Imports Xunit

' Before the first test of 011: the stand-in server runs (stubs/StandInServer on 8765, started here when CI has not
' started it) and 011's URL settings point at it.
<CollectionDefinition("frmEvalutation")>
Public Class StandInSite
    Implements ICollectionFixture(Of StandInSite)
    ''' <summary>
    ''' Base address for every URL the fixture sets and the tests build; its port must match the
    ''' 8765 passed to the server process started below.
    ''' </summary>
    Public Const Site As String = "http://127.0.0.1:8765/"
    ''' <summary>
    ''' Folder found by climbing up from the test binaries, or the working directory when no
    ''' ancestor has stubs/StandInServer; the tests read the server's data files under it.
    ''' </summary>
    Public Shared ReadOnly Root As String
    ''' <summary>
    ''' Prepended to PATH by the shared constructor; Opens writes one small script per link beneath
    ''' it.
    ''' </summary>
    Shared ReadOnly Links As String = Path.Combine(Path.GetTempPath(), "BraneRix.Tests", "links")

    ''' <summary>
    ''' Runs once, before the collection's first test. It finds Root, makes sure something answers
    ''' at Site, then points the library's URL settings at Site, so any dialog a test creates
    ''' afterwards sends its requests there.
    ''' </summary>
    Shared Sub New()
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Stops at the first ancestor that holds the server folder, or when Parent returns Nothing
        ' past the filesystem root.
        Do Until d Is Nothing OrElse Directory.Exists(Path.Combine(d.FullName, "stubs", "StandInServer"))
            d = d.Parent
        Loop
        Root = If(d Is Nothing, Environment.CurrentDirectory, d.FullName)
        Try
            ' A probe: any response means a server is already listening. GetResponse throws
            ' WebException when the connection is refused and also on an HTTP error status, and
            ' either case starts a server here.
            WebRequest.Create(Site & "qcupload/fileupload.asmx").GetResponse().Close()
        Catch ex As WebException
            ' The port and data folder are passed as arguments; the port matches the one in Site.
            Dim srv As Process = Process.Start("mono", Path.Combine(Root, "stubs/StandInServer/bin/Debug/net48/StandInServer.exe") & " 8765 " & Path.Combine(Root, "stubs/StandInServer/data"))
            ' Only a server started here is killed when the test domain unloads; one that was
            ' already running is left alone.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() srv.Kill()
            ' A fixed two-second wait gives the new process time to start listening; nothing
            ' checks that it did.
            Threading.Thread.Sleep(2000)
        End Try
        ' Settings are written through the late-bound default indexer by name, so each key must
        ' match a setting the library defines.
        Dim s As Object = Global.BraneRix.My.MySettings.Default
        s("ActivationUrl") = Site & "testCDKeyactivation/getcdkeynew.aspx"
        s("ActivationDemoUrl") = Site & "cdkeyonline/submitcduserinfo.aspx"
        s("NewsUrl") = Site & "breakingnews.ashx"
        s("ConnectionCheckUrl") = Site & "qcupload/fileupload.asmx"
        ' The service proxy's Url and the purchase link are plain members, set directly rather
        ' than through the settings.
        ModGlobal.CheckUserAuth.Url = Site & "WSCustomerReg/custreg.asmx"
        Activation.PurchaseUrl = Site & "bookstore/online-cd.aspx"
        ' Links goes first on PATH, so a script written by Opens is found before any other program
        ' of the same name.
        Environment.SetEnvironmentVariable("PATH", Links & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ' True when action hands link to Process.Start. Under Mono, Process.Start runs a URL as a program when a file of
    ' that name lies on PATH: one is put there for link, and it leaves a mark when it runs.
    Public Shared Function Opens(ByVal link As String, ByVal action As Action) As Boolean
        ' The URL's slashes turn into nested folders under Links, so each link gets its own script
        ' path.
        Dim program As String = Path.Combine(Links, link)
        Directory.CreateDirectory(Path.GetDirectoryName(program))
        ' The script only creates link & ".opened"; that file's existence is the proof that
        ' Process.Start launched it.
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "touch """ & program & ".opened""" & vbLf)
        ' Waits for chmod so the script is executable before action can try to run it.
        Process.Start("chmod", "+x """ & program & """").WaitForExit()
        ' Removes a mark left by an earlier call, so only this action's launch counts.
        File.Delete(program & ".opened")
        action()
        ' Polls 50 times at 100 ms, about five seconds, because the launched script may finish
        ' after the action returns.
        For i As Integer = 1 To 50
            If File.Exists(program & ".opened") Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function
End Class

' Jobs B3, B4, B6, B7, B8, B10, B11 of 011 against the stand-ins: the stand-in server, the cryp2007 licence engine
' stand-in and the Outlook stand-in.
<Collection("frmEvalutation")>
Public Class StandInJobsTests
    Const Site As String = StandInSite.Site
    ''' <summary>
    ''' Texts of the message boxes the watcher answered; NewForm clears it, so each test sees only
    ''' its own messages.
    ''' </summary>
    Shared ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Only one watcher exists at a time: NewForm disposes the previous one before starting a new
    ''' one.
    ''' </summary>
    Shared watcher As Timer

    ' The dialog as Activation.DoActivation prepares it. Message boxes are answered (OK) and their text kept.
    Private Shared Function NewForm() As frmEvalutation
        ' Repeats the setup the dialog gets from DoActivation, in its order: application path
        ' without a trailing slash, machine name, fEval, product XML load, then the stage
        ' rearrangement that picks the panel.
        ModGlobal.ApplicationDirectoryPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        ModGlobal.myComputerName = Environment.MachineName
        Dim f As New frmEvalutation
        ModGlobal.fEval = f
        f.SetProductInfoXMLDetails()
        ModGlobal.Check_N_Update_ProductInformationXML()
        f.Check_N_Rearrange_Activation_Stage()
        Messages.Clear()
        If watcher IsNot Nothing Then watcher.Dispose()
        Dim t As New Timer With {.Interval = 200}
        watcher = t
        ' Every 200 ms each open MessageBoxForm is answered with OK. Its text comes from the
        ' private field msgbox_text, or from the caption when that field is absent. Ticks keep
        ' running while a modal box pumps messages, which lets a blocking Click return.
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If o.GetType().Name = "MessageBoxForm" Then
                                       Dim fi As FieldInfo = o.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       Messages.Add(If(fi Is Nothing, o.Text, CStr(fi.GetValue(o))))
                                       o.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        t.Start()
        Return f
    End Function

    ''' <summary>
    ''' Invokes the protected OnClick by reflection, so the control's Click handlers run without a
    ''' user click.
    ''' </summary>
    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function NewMail(job As String) As String
        ' Ticks make each address unique per run, so records left on the server by earlier runs
        ' never match EmailCheck or Register.
        Return job & "." & DateTime.Now.Ticks & "@example.com"
    End Function

    Private Shared Sub FillDetails(f As frmEvalutation, mail As String)
        ' Fills the detail fields the save reads; the missing-field test then blanks one of them.
        f.txteMail.Text = mail
        f.CombSalut.SelectedIndex = 0
        f.txtFrstName.Text = "Asha"
        f.txtLastName.Text = "Rao"
        f.txtOrg.Text = "Rao and Co"
        f.txtState.Text = "Goa"
        f.txtCity.Text = "Panaji"
        f.txtPIN.Text = "403001"
        f.txtCountry.Text = "India"
        f.txtMobile.Text = "9800000001"
        f.CmbReffered.Text = "Friend"
        f.txtRefferedSource.Text = "Seminar"
    End Sub

    ' The stored (encrypted) XML file, read the way the program reads it.
    Private Shared Function Stored(file As String) As XmlDocument
        ' The file stays encrypted on disk: it is decrypted in place, loaded, then encrypted
        ' again, so the program's next read still finds it encrypted. If Load throws, the file is
        ' left decrypted.
        Dim doc As New XmlDocument
        ModGlobal.DecryptData(file)
        doc.Load(file)
        ModGlobal.EncryptData(file)
        Return doc
    End Function

    Private Shared Function UserInfo(attr As String) As String
        ' Reads attributes of the UserRegistrationInfo element; GetAttribute gives an empty string
        ' for an attribute that is not there.
        Return CType(Stored(ModGlobal.strUserInformationPath).SelectSingleNode("//UserRegistrationInfo"), XmlElement).GetAttribute(attr)
    End Function

    ' The stand-in server's record of a registered user.
    Private Shared Function WebUser(mail As String) As XmlElement
        Dim users As New XmlDocument
        users.Load(Path.Combine(StandInSite.Root, "stubs/StandInServer/data/users.xml"))
        ' Reads the server's data file directly, so it sees what the registration call stored; it
        ' returns Nothing when no user has that address.
        Return CType(users.SelectSingleNode("//user[@EmailID='" & mail & "']"), XmlElement)
    End Function

    Private Shared Function ProductStatus() As String
        ' The Status of the product whose MasterKey is the CdKeyNo used throughout these tests.
        Return CType(Stored(ModGlobal.strProductInfoPath).SelectSingleNode("//Product[@MasterKey='8557']"), XmlElement).GetAttribute("Status")
    End Function

    <Fact>
    Public Sub B3_LoginOfRegisteredUserFillsTheForm_WrongPasswordRefused()
        Dim mail As String = NewMail("b3")
        Dim d As New com.valrelix.www.UserDetails With {.EmailID = mail, .FirstName = "Ravi", .LastName = "Nair", .City = "Kochi", .DOB = "07/14/1985"}
        ' Registers through the service first, so a web record with a server-made password exists
        ' for the login to check.
        Assert.True(ModGlobal.CheckUserAuth.Register(d) > 0)
        Dim users As New XmlDocument
        users.Load(Path.Combine(StandInSite.Root, "stubs/StandInServer/data/users.xml"))
        Dim password As String = CType(users.SelectSingleNode("//user[@EmailID='" & mail & "']"), XmlElement).GetAttribute("Password")
        Dim f As frmEvalutation = NewForm()
        f.Radio_extngAcc.Checked = True
        f.TextUserEmail.Text = mail
        ' The stored password plus one extra character must be refused and leave the detail fields
        ' unfilled.
        f.Textpswrd.Text = password & "x"
        Click(f.PictureBox25)
        Assert.Equal("Wrong EmailID or Password.", f.LblWrong.Text)
        Assert.NotEqual(mail, f.txteMail.Text)
        f.Textpswrd.Text = password
        Click(f.PictureBox25)
        Assert.Equal(mail, f.txteMail.Text)
        Assert.Equal("Ravi", f.txtFrstName.Text)
        Assert.Equal("Kochi", f.txtCity.Text)
        ' DOB was sent as month/day/year, so 07/14/1985 must load back as 14 July 1985.
        Assert.Equal(New Date(1985, 7, 14), f.txtBirthDay.Value.Date)
    End Sub

    <Fact>
    Public Sub B4_MissingFieldStopsTheSave()
        Dim f As frmEvalutation = NewForm()
        Dim mail As String = NewMail("b4m")
        FillDetails(f, mail)
        f.txtOrg.Text = ""
        Click(f.btnProceed2)
        Assert.NotEqual(mail, UserInfo("EMail"))
        ' EmailCheck returning 0 shows the address never reached the service.
        Assert.Equal(0L, ModGlobal.CheckUserAuth.EmailCheck(mail))
    End Sub

    <Fact>
    Public Sub B4_DetailsSavedAndRegisteredWithTheService()
        Dim f As frmEvalutation = NewForm()
        Dim mail As String = NewMail("b4")
        FillDetails(f, mail)
        Click(f.btnProceed2)
        Assert.Equal(mail, UserInfo("EMail"))
        Assert.Equal("Panaji", UserInfo("City"))
        Assert.Equal("1", UserInfo("WebRegistered"))
        Dim id As Long = ModGlobal.CheckUserAuth.EmailCheck(mail)
        Assert.True(id > 0)
        ' The id the service holds for the address must be the one the program keeps in webUsrID.
        Assert.Equal(id.ToString(), ModGlobal.webUsrID)
    End Sub

    ' A salutation typed rather than picked, and the two referral fields: saved, sent to the service and loaded back
    ' as entered; the retry sends the organisation too.
    <Fact>
    Public Sub B4_TypedSalutationAndReferralsKeptInFileWebRecordAndReload()
        Dim f As frmEvalutation = NewForm()
        Dim mail As String = NewMail("b4s")
        FillDetails(f, mail)
        f.CombSalut.SelectedIndex = -1
        f.CombSalut.Text = "Mr"
        ' Blanking the saved salutation and the WebRegistered flag makes this save write and send
        ' the details afresh.
        ModGlobal.UpdateUserOtherXML(ModGlobal.strUserInformationPath, "root//UserRegistrationInfo", "Salutation", "")
        ModGlobal.UpdateUserOtherXML(ModGlobal.strUserInformationPath, "root//UserRegistrationInfo", "WebRegistered", "")
        Click(f.btnProceed2)
        Assert.Equal("Mr", UserInfo("Salutation"))
        Assert.Equal("Mr. Asha Rao", f.Lblguest1.Text)
        Dim web As XmlElement = WebUser(mail)
        Assert.Equal({"Mr", "Friend", "Seminar"}, {web.GetAttribute("Salutation"), web.GetAttribute("RefferedBy"), web.GetAttribute("RefferedSource")})
        Dim g As frmEvalutation = NewForm()
        ' InsertUserInformation is private; invoking it on a fresh form loads the saved details
        ' back into the controls.
        GetType(frmEvalutation).GetMethod("InsertUserInformation", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, Nothing)
        Assert.Equal({"Mr. Asha Rao", "Friend", "Seminar"}, {g.Lblguest1.Text, g.CmbReffered.Text, g.txtRefferedSource.Text})

        mail = NewMail("b4t")
        FillDetails(g, mail)
        g.txtOrg.Text = "Nair Traders"
        ' Clearing WebRegistered again makes CheckNSendUserDetails2Web send the second set of
        ' details, including the new organisation.
        ModGlobal.UpdateUserOtherXML(ModGlobal.strUserInformationPath, "root//UserRegistrationInfo", "WebRegistered", "")
        g.CheckNSendUserDetails2Web()
        web = WebUser(mail)
        Assert.Equal({"Nair Traders", "Friend", "Seminar"}, {web.GetAttribute("CompanyName"), web.GetAttribute("RefferedBy"), web.GetAttribute("RefferedSource")})
    End Sub

    <Fact>
    Public Sub B6_OnlineActivationIsRefused()
        Dim f As frmEvalutation = NewForm()
        FillDetails(f, NewMail("b6"))
        ' A key the server refuses; the watcher captures the resulting message text.
        ModGlobal.cdKey = "ABCD-EFGH-IJKL"
        Click(f.btnClickActivateOnline)
        Assert.Contains("Invalid CDKey", Messages)
        Assert.NotEqual("Activated", ProductStatus())
    End Sub

    <Fact>
    Public Sub B7_EngineRefusesTypedCode_ActivationRecordedBehindTheCheck()
        Dim f As frmEvalutation = NewForm()
        f.txtEnterActivationCode.Text = "07EA-ABCD-EFGH-IJKL-MNOP"
        Click(f.btnClick2ActivateProduct)
        Assert.Equal("Invalid activation code. Please check the entered activation code and try again.", Messages.Last())
        Assert.NotEqual("Activated", ProductStatus())
        ModGlobal.pkey = "8557"
        ' Records the activation directly, as after a code the engine accepts; the date uses
        ' day-month-year without leading zeros.
        CreateNUpdateCDAttributes("8557", "ABCD-EFGH-IJKL", "SER-1", Date.Today.ToString("d-M-yyyy"), "", "365")
        Dim n As XmlElement = Stored(ModGlobal.strProductInfoPath).SelectSingleNode("//Product[@MasterKey='8557']/CDKeyAttributes[@CDKey='ABCD-EFGH-IJKL']")
        Assert.Equal("Activated", n.GetAttribute("Status"))
        Assert.Equal("SER-1", n.GetAttribute("SerialKey"))
    End Sub

    <Fact>
    Public Sub B8_PrintFillsTemplate_MailGoesToOutboxWithAttachment()
        Dim f As frmEvalutation = NewForm()
        FillDetails(f, NewMail("b8"))
        ModGlobal.cdKey = "ABCD-EFGH-IJKL"
        Click(f.btnPrintFax)
        ' The print step fills the template, so the key must appear and its !CDKey placeholder
        ' must be gone.
        Dim printed As String = File.ReadAllText(Path.Combine(ModGlobal.ApplicationDirectoryPath, "UserPrintInfo.htm"))
        Assert.Contains("ABCD-EFGH-IJKL", printed)
        Assert.DoesNotContain("!CDKey", printed)
        Dim outbox As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox")
        ' Counting folders before and after proves exactly one new message; the newest one is
        ' taken by name order.
        Dim before As Integer = If(Directory.Exists(outbox), Directory.GetDirectories(outbox).Length, 0)
        Click(f.btnEmail)
        Assert.Contains("eMail has been sent successfully.", Messages)
        Dim sent As String = Directory.GetDirectories(outbox).OrderBy(Function(x) x).Last()
        Assert.Equal(before + 1, Directory.GetDirectories(outbox).Length)
        Assert.Contains("To: support@vendor.example", File.ReadAllText(Path.Combine(sent, "message.txt")))
        Assert.Equal(printed, File.ReadAllText(Path.Combine(sent, "UserPrintInfo.htm")))
    End Sub

    <Fact>
    Public Sub B10_HeadlinesFromTheFeed_ClickOpensTheShownHeadlinesLink()
        Dim f As frmEvalutation = NewForm()
        Dim cache As String = Path.Combine(ModGlobal.ApplicationDirectoryPath, "newfileText.xml")
        ' The cached feed file is deleted, so the headlines come from the server rather than from
        ' an earlier run's file.
        If File.Exists(cache) Then File.Delete(cache)
        f.UpDateNewsText()
        f.UpDateNewsText()
        ' NewsUpdates holds one row per headline: column 0 is the text, column 1 its link.
        Assert.Equal("TDS return due date for the third quarter announced", ModGlobal.NewsUpdates(0, 0).Trim())
        Assert.Equal(Site & "news/tds-q3-due-date.htm", ModGlobal.NewsUpdates(0, 1))
        Dim nextNews As MethodInfo = GetType(frmEvalutation).GetMethod("NextNews", BindingFlags.NonPublic Or BindingFlags.Instance)
        nextNews.Invoke(f, Nothing)
        Assert.Equal(ModGlobal.NewsUpdates(0, 0), f.lblNews.Text)
        ' Two more steps reach the third headline, whose link a click on the label must open.
        For i As Integer = 1 To 2
            f.lblNews.Text = ""
            nextNews.Invoke(f, Nothing)
        Next
        Assert.Equal("Revised rates for payments to contractors", f.lblNews.Text.Trim())
        Assert.True(StandInSite.Opens(Site & "news/contractor-rates.htm", Sub() Click(f.lblNews)))
    End Sub

    <Fact>
    Public Sub B10_AfterTheLastHeadlineTheTickerStartsAgain()
        Dim f As frmEvalutation = NewForm()
        f.UpDateNewsText()
        f.UpDateNewsText()
        Dim nextNews As MethodInfo = GetType(frmEvalutation).GetMethod("NextNews", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim shown As New List(Of String)
        ' Eight steps: the third shown is a known headline, and the first showing again later
        ' proves the ticker wraps back to the start.
        For i As Integer = 1 To 8
            f.lblNews.Text = ""
            nextNews.Invoke(f, Nothing)
            shown.Add(f.lblNews.Text.Trim())
        Next
        Assert.Equal("Revised rates for payments to contractors", shown(2))
        Assert.Contains(shown(0), shown.Skip(3))
    End Sub

    ' The pictures in the registration details dialog (behind the check, as in B11) close it and go back to key entry.
    <Fact>
    Public Sub B11_PictureInRegistrationDialogClosesItAndClearsTheKey()
        Dim f As frmEvalutation = NewForm()
        ModGlobal.pkey = "8557"
        ' An activated key on record makes Check_N_Rearrange_Activation_Stage place the form past
        ' the key check.
        CreateNUpdateCDAttributes("8557", "WXYZ-EFGH-IJKL", "SER-2", Date.Today.ToString("d-M-yyyy"), "", "365")
        f.Check_N_Rearrange_Activation_Stage()
        f.txtCDKey1.Text = "ABCD"
        Dim failure As Exception = Nothing
        ' ShowPnlReg blocks while the registration dialog is open, so the click comes from a timer
        ' tick. Any exception is kept and asserted after the dialog closes, because a throw inside
        ' the tick would not reach the test.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               If Not Application.OpenForms.Cast(Of Form).Any(Function(o) o.Name = "RegistrationInformation" AndAlso o.Visible) Then Return
                               t.Stop()
                               Try
                                   Click(f.Pict_DTL)
                               Catch ex As Exception
                                   failure = ex
                               End Try
                           End Sub
        t.Start()
        f.ShowPnlReg(f.PNL_RegistrationDetails)
        t.Dispose()
        Assert.Null(failure)
        Assert.Equal("", f.txtCDKey1.Text)
    End Sub

    <Fact>
    Public Sub B11_UserDetailsPageWrittenFromStoredDetails()
        Dim f As frmEvalutation = NewForm()
        ModGlobal.pkey = "8557"
        CreateNUpdateCDAttributes("8557", "WXYZ-EFGH-IJKL", "SER-2", Date.Today.ToString("d-M-yyyy"), "", "365")
        f.Check_N_Rearrange_Activation_Stage()
        ' Writes UserDetails.html from the stored details, which must include the activated key
        ' recorded above.
        f.UpdateLVUserRegistrationInfo()
        Dim page As String = File.ReadAllText(Path.Combine(ModGlobal.ApplicationDirectoryPath, "UserDetails.html"))
        Assert.Contains("Valrelix's e-TDS Returns", page)
        Assert.Contains("WXYZ-EFGH-IJKL", page)
    End Sub
End Class
