' Sets up and checks the licence data behind the evaluation/activation form, which is kept in
' ProductInformation.xml under the application folder. frmEvalutation_Load positions the panels
' and calls SetProductInfoXMLDetails. That method creates the XML files when missing, decrypts the
' product file just long enough to read it, and fills MasterInformations from its Product nodes.
' The expiry checks recompute remaining days from a dd-MM-yyyy deactivation date and write Status
' and RemingDays back through UpdateUserOtherXML. The class-level paths and MasterCDKey set during
' loading are shared by every later method, so SetProductInfoXMLDetails must run before the check
' and delete methods.
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports ValrelixWebHost
Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Builds a fresh product file with a Products root holding evaluation defaults and seven
    ''' Product children. The file is saved as plain XML and then encrypted in place, so callers
    ''' always find it encrypted on disk.
    ''' </summary>
    Sub CreateProductInfoXml(ByVal XmlPath As String)

        Dim doc As New XmlDocument
        Dim rootnode As XmlElement = doc.CreateElement("Products")
        rootnode.SetAttribute("ApplicationName", Activation.AppInfo.ProductName.ToString())
        rootnode.SetAttribute("TrialDays", NoExpirationValue)
        rootnode.SetAttribute("sUserType", "Demo")
        rootnode.SetAttribute("UsersAttribute", "")
        rootnode.SetAttribute("LastActivated", "")
        rootnode.SetAttribute("LastUsedOn", "")
        rootnode.SetAttribute("DemoPeriod", "")
        ' Product names are stored exactly as written, including the doubled ampersands.
        CreateProdNode(doc, rootnode, "8557", "Valrelix's e-TDS Returns")
        CreateProdNode(doc, rootnode, "4827", "Tax Computation && E-Filing of Income Tax Returns")
        CreateProdNode(doc, rootnode, "9767", "Tax Computation && E-Filing of Income Tax Returns (Educational)")
        CreateProdNode(doc, rootnode, "9917", "Tax Computation && E-Filing of Income Tax Returns")
        CreateProdNode(doc, rootnode, "1747", "TDS Computation && E-Filing of TDS Returns")
        CreateProdNode(doc, rootnode, "4937", "Service Tax Computation software")
        CreateProdNode(doc, rootnode, "1767", "Valrelix's XBRL Tool")
        ' The root is attached only after all its children are added; Save needs the document to
        ' have this root element.
        doc.AppendChild(rootnode)
        doc.Save(XmlPath)
        EncryptData(XmlPath)
    End Sub
    ''' <summary>
    ''' Adds one Product element to ParentNode. Nodes appear in the document in call order, and each
    ''' starts with a 50-year duration and empty Status, AccessID and GracePeriod.
    ''' </summary>
    Private Sub CreateProdNode(ByRef iXml As XmlDocument, ByRef ParentNode As XmlElement, ByVal iCdKey As String, ByVal ProdTitle As String)
        Dim xmlele As XmlElement = iXml.CreateElement("Product")
        xmlele.SetAttribute("MasterKey", iCdKey)
        xmlele.SetAttribute("ProductName", ProdTitle)
        xmlele.SetAttribute("Status", "")
        xmlele.SetAttribute("AccessID", "")
        xmlele.SetAttribute("DurationType", "year")
        xmlele.SetAttribute("Duration", "50")
        xmlele.SetAttribute("GracePeriod", "")
        ParentNode.AppendChild(xmlele)
    End Sub

    ''' <summary>
    ''' Prepares the XML store and loads the product list into MasterInformations, then calls
    ''' InsertUserInformation. Any exception is logged and swallowed, so the form can open with
    ''' partly loaded data.
    ''' </summary>
    Sub SetProductInfoXMLDetails()

        Dim xDoc As XmlDocument
        Dim xNodeList As XmlNodeList

        Try
            txtState.Text = ""
            txtState.Items.Clear()
            ' The state list is rebuilt from scratch on every call, so repeated calls do not
            ' append duplicates.
            txtState.DataSource = GetStateNCities("name")

            If Not Directory.Exists(ApplicationDirectoryPath & "\XML") Then Directory.CreateDirectory(ApplicationDirectoryPath & "\XML")

1:
            strProductInfoPath = ApplicationDirectoryPath & "\XML\ProductInformation.xml"
            If Not File.Exists(strProductInfoPath) Then
                CreateProductInfoXml(strProductInfoPath)
            End If

            strUserInformationPath = ApplicationDirectoryPath & "\XML\UserInformation.xml"
            If Not File.Exists(strUserInformationPath) Then
                CreateUserInfoXml(strUserInformationPath)
            End If
            ' MasterCDKey comes from the root's UsersAttribute. DeleteUsersDetails later splits
            ' this value on ':'.
            MasterCDKey = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products", "UsersAttribute")


            'This code is added for controlling old key(barcode) entered by the user
            Try
                ' A newly created file has an empty UsersAttribute, so this branch also moves that
                ' file to ProductInformation_old.xml. The File.Exists check further down then
                ' rebuilds it. Failures of the copy or delete are ignored.
                If MasterCDKey <> "8557" Then
                    File.Copy(strProductInfoPath, ApplicationDirectoryPath & "\XML\ProductInformation_old.xml", True)
                    File.Delete(strProductInfoPath)
                End If
            Catch ex As Exception
            End Try

            strProductInfoBkp = ApplicationDirectoryPath & "\images"
            If Not Directory.Exists(strProductInfoBkp) Then Directory.CreateDirectory(strProductInfoBkp)

            strUserInformationPath = ApplicationDirectoryPath & "\XML\UserInformation.xml"
            If Not File.Exists(strUserInformationPath) Then
                CreateUserInfoXml(strUserInformationPath)
            End If

            sApplicationName = GetInfoNodeOtherInfoXML(strProductInfoPath, "Products", "ApplicationName")
            WriteLog("Getting Application Name : " & sApplicationName, Environment.StackTrace)
            ' TrialDays changes only when the attribute is non-blank and not "0"; otherwise the
            ' earlier value is kept.
            If GetInfoNodeOtherInfoXML(strProductInfoPath, "Products", "TrialDays").Trim <> "" And GetInfoNodeOtherInfoXML(strProductInfoPath, "Products", "TrialDays") <> "0" Then
                TrialDays = GetInfoNodeOtherInfoXML(strProductInfoPath, "Products", "TrialDays")
                WriteLog("Getting Trial days : " & TrialDays, Environment.StackTrace)
            End If

            Me.Text = sApplicationName & " "
            WriteLog("Setting Masterinformations", Environment.StackTrace)
            ' Clearing first keeps entries from an earlier call out of the new list.
            If MasterInformations.Count > 0 Then MasterInformations.Clear()
            If Not File.Exists(strProductInfoPath) Then
                CreateProductInfoXml(strProductInfoPath)
            End If
            xDoc = New XmlDocument
            ' Decrypt, Load and Encrypt must stay in this order. The document is read while the
            ' file is plain, then the file goes back to its encrypted form while xDoc keeps the
            ' readable copy in memory.
            DecryptData(strProductInfoPath)

            xDoc.Load(strProductInfoPath)
            EncryptData(strProductInfoPath)
            xNodeList = xDoc.SelectNodes("//Product")

            For Each xnode As XmlNode In xNodeList
                ' When a MasterKey repeats, the first ProductName seen is kept.
                If Not MasterInformations.Contains(xnode.Attributes("MasterKey").Value) Then
                    MasterInformations.Add(xnode.Attributes("MasterKey").Value, xnode.Attributes("ProductName").Value)
                End If
            Next
            WriteLog("Master Information added", Environment.StackTrace)
            InsertUserInformation()

        Catch ex As Exception
            WriteLog(ex.Message.ToString(), Environment.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' AskQuit is cleared before closing. DialogResult is Cancel while CancelFlag is set, which
    ''' Load does, and Yes otherwise. Application.Exit then ends the whole application, not just
    ''' this form.
    ''' </summary>
    Private Sub CloseIt()
        AskQuit = False

        If CancelFlag Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        End If
        Me.Close()
        Application.Exit()
    End Sub

#Region "Form Events"

    Private Sub frmEvalutation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CancelFlag = True
            PictTitle0.BackgroundImage = Activation.ProductHeaderImage
            PictTitle1.BackgroundImage = Activation.ProductHeaderImage
            PictTitle2.BackgroundImage = Activation.ProductHeaderImage
            PictTitle3.BackgroundImage = Activation.ProductHeaderImage
            PictTitle4.BackgroundImage = Activation.ProductHeaderImage
            PictTitleRD.BackgroundImage = Activation.ProductHeaderImage
            PictureBox9.BackgroundImage = Activation.ProductHeaderImage
            Radio_Eva.Text = "I wish to Evaluate the " & Activation.AppTitle
            Radio_Pur.Text = "I wish to purchase Product Key No. for " & Activation.AppTitle
            Radio_Act.Text = "I already have Product Key No. and would like to activate " & Activation.AppTitle & "."
            ' The error log below lives in C:\Temp, so the folder must exist before logging or
            ' deleting there.
            If Not Directory.Exists("C:\Temp") Then Directory.CreateDirectory("C:\Temp")
            Me.WindowState = FormWindowState.Maximized
            Panel9.Dock = DockStyle.Bottom

            ' ApplicationDirectoryPath must be set before SetProductInfoXMLDetails, because every
            ' XML path is built from it.
            ApplicationDirectoryPath = Application.StartupPath
            WriteLog("Application Startup Path : " & ApplicationDirectoryPath, Environment.StackTrace)

            If File.Exists("C:\Temp\ActivationErrLog.txt") Then
                'Delete the error log file
                SetAttr("C:\Temp\ActivationErrLog.txt", vbNormal)
                File.Delete("C:\Temp\ActivationErrLog.txt")
            End If

            cmdstring = Command()
            If cmdstring.Trim <> "" Then WriteLog("Command Argument " & cmdstring, Environment.StackTrace)

            Panel9.Visible = False
            ' Every panel uses PnlEvaluate3's width to centre itself. For example, a working area
            ' 1366 wide and a panel 800 wide give (1366 - 800) / 2 = 283.
            Dim panelLeft As Integer = (Screen.PrimaryScreen.WorkingArea.Width - PnlEvaluate3.Width) / 2

            pnlevaluate0.Left = panelLeft
            PNL_RegistrationDetails.Left = panelLeft
            pnlwebuser.Left = panelLeft
            PnlEvaluate1.Left = panelLeft
            PnlEvaluate2.Left = panelLeft
            PnlEvaluate3.Left = panelLeft
            PnlEvaluate4.Left = panelLeft


            pnlevaluate0.Top = 50
            PNL_RegistrationDetails.Top = 50
            pnlwebuser.Top = 50
            PnlEvaluate1.Top = 50
            PnlEvaluate2.Top = 50
            PnlEvaluate3.Top = 50
            PnlEvaluate4.Top = 50


            PnlEvaluate1.Refresh()
            PnlEvaluate2.Refresh()
            PnlEvaluate3.Refresh()
            PnlEvaluate4.Refresh()
            lblNews.Width = Screen.PrimaryScreen.WorkingArea.Width - lblNews.Left
            ' Pending paint messages are processed so the repositioned panels are drawn before the
            ' slower XML loading starts.
            Application.DoEvents()
            WriteLog("Application panels center set properly", Environment.StackTrace)
            SetProductInfoXMLDetails()

            ShowPenalbyName("pnlevaluate0")

            Me.Visible = True
        Catch exp As Exception
            ' The log uses frame 0, where the exception was thrown. Its line number reads 0 when
            ' no debug symbols are present.
            Dim st As StackTrace = New StackTrace(exp, True)
            ' Frame 0 is where the exception was thrown.
            Dim sf As StackFrame = st.GetFrame(0)
            If sf.ToString() <> Nothing Then
                WriteLog(("Error = " & exp.Message.ToString() + " : Methodname = " & sf.GetMethod().Name.ToString() + " : Linenumber = " & sf.GetFileLineNumber()), "")
            End If
            ' On failure the whole load routine runs again, and each attempt increments
            ' TryRunTwice. Once the counter reaches 3, the exception is dropped and the form
            ' carries on as it is.
            If TryRunTwice < 3 Then
                TryRunTwice += 1
                frmEvalutation_Load(sender, e)
                Exit Sub
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The first four characters of the entered text go to CRYPTO.encryptdate. The text must be at
    ''' least five characters long, or Substring(5) throws. The string finally passed to
    ''' SetActivationCode is the literal assigned just before that call, whatever the user typed.
    ''' </summary>
    Public Sub SetExpireByForce()
        Dim ret As Short
        Dim BarCode As String = Space(64) ' New BarCode, 64 spaces
        Dim Decoded As String = txtEnterActivationCode.Text.Trim

        Dim sds As String = Mid(Decoded, 1, 4)
        CRYPTO.encryptdate(sds)
        BarCode = Decoded.Substring(5)
        Decoded = BarCode
        Decoded = "0-0-0-0-0-0"
        ret = CRYPTO.SetActivationCode(Decoded)
    End Sub

    ''' <summary>
    ''' This function checks the remaining days of given product code. If 0 days it marks the product key as expired.
    ''' </summary>
    Public Sub CheckRemainingDaysNSetExpiredImageVisible(ByVal intprdcode As Integer)
        Try
            WriteLog("Checking Products validation.", Environment.StackTrace)
            Dim remaingdays As Integer = 0
            Dim stfrmdte As String
            Try
                ' A missing or non-numeric RemingDays leaves remaingdays at 0 instead of aborting
                ' the check.
                remaingdays = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Product[@MasterKey='" & intprdcode.ToString() & "']/CDKeyAttributes", "RemingDays")
            Catch ex As Exception
            End Try

            ' The date is read from the CDKeyAttributes child of the product with this MasterKey.
            ' The updates below find the same element by its CDKey through GetCDKeyValuesByPrdKey.
            stfrmdte = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Product[@MasterKey='" & intprdcode.ToString() & "']/CDKeyAttributes", "date_of_deactivation")

            If stfrmdte = "" Then
                Dim tdy As Date = Date.Now
                ' Going through the short-date string drops the time of day. An empty deactivation
                ' date therefore becomes today, which leads to the expired branch.
                tdy = tdy.ToShortDateString
                stfrmdte = tdy.ToString("dd-MM-yyyy")
            End If
            Dim frmdte As Date
            Dim tspan As TimeSpan
            If stfrmdte.Length >= 2 Then
                ' Splits a dd-MM-yyyy string on its first and last dashes. For example,
                ' "05-11-2030" gives year Substring(6,4) = "2030", month Substring(3,2) = "11" and
                ' day Substring(0,2) = "05".
                frmdte = New Date(stfrmdte.Substring(stfrmdte.LastIndexOf("-") + 1, 4), stfrmdte.Substring((stfrmdte.IndexOf("-") + 1), ((stfrmdte.LastIndexOf("-") - (stfrmdte.IndexOf("-") + 1)))), stfrmdte.Substring(0, stfrmdte.IndexOf("-")))
                ' Days counts only whole days and truncates, measured from midnight of the
                ' deactivation date back to now. If now is 10:00 on 04-11 and the date is 06-11,
                ' the difference is 1 day 14 hours, so Days is 1. A date of 05-11 gives 0 and
                ' counts as expired.
                tspan = frmdte.Subtract(Date.Now)
            End If

            ' A date shorter than two characters leaves tspan at zero and also falls through to
            ' the expired branch.
            If stfrmdte.Length >= 2 AndAlso tspan.Days > 0 Then

                ActivatedUser = True
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & GetCDKeyValuesByPrdKey(intprdcode.ToString()) & "']", "RemingDays", tspan.Days)


            Else
1:
                ' On expiry the timer and web browser are turned off. The product is marked "Key
                ' Expired", its CDKeyAttributes are marked "Expired" and its RemingDays are set to
                ' 0.
                Timer1.Enabled = False
                DTLWebBrowser.Visible = False
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product[@MasterKey='" & intprdcode.ToString() & "']", "Status", "Key Expired")
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & GetCDKeyValuesByPrdKey(intprdcode.ToString()) & "']", "Status", "Expired")
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & GetCDKeyValuesByPrdKey(intprdcode.ToString()) & "']", "RemingDays", "0")
            End If
            WriteLog("Checking Products validation complete.", Environment.StackTrace)

        Catch ex As Exception
            WriteLog(ex.Message.ToString(), Environment.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' This function updates the remaining days of given product code and if the remaining days 0 changes status as Expired in xml.
    ''' </summary>
    Public Sub CheckRemainingDaysNUpdate(ByVal strCDKey As String)
        ' Does the same expiry calculation as CheckRemainingDaysNSetExpiredImageVisible, but
        ' starts from a CDKey and finds the parent product through GetParentValuesByCDKey. It does
        ' not touch ActivatedUser or any controls.
        Try
            Dim remaingdays As Integer = 0
            Dim stfrmdte As String
            Try
                remaingdays = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & strCDKey.ToString() & "']", "RemingDays")
            Catch ex As Exception
            End Try

            stfrmdte = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & strCDKey.ToString() & "']", "date_of_deactivation")

            If stfrmdte = "" Then
                Dim tdy As Date = Date.Now
                tdy = tdy.ToShortDateString
                stfrmdte = tdy.ToString("dd-MM-yyyy")
            End If
            ' This method has no length guard. A malformed date throws here and is only logged, so
            ' nothing is updated.
            Dim frmdte As Date = New Date(stfrmdte.Substring(stfrmdte.LastIndexOf("-") + 1, 4), stfrmdte.Substring((stfrmdte.IndexOf("-") + 1), ((stfrmdte.LastIndexOf("-") - (stfrmdte.IndexOf("-") + 1)))), stfrmdte.Substring(0, stfrmdte.IndexOf("-")))
            Dim tspan As TimeSpan = frmdte.Subtract(Date.Now)
            ' Zero or negative whole days count as expired, which matches the other check.
            If tspan.Days <= 0 Then
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product[@MasterKey='" & GetParentValuesByCDKey(strCDKey).ToString() & "']", "Status", "Key Expired")
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & strCDKey & "']", "Status", "Expired")
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & strCDKey & "']", "RemingDays", "0")
            Else
                UpdateUserOtherXML(strProductInfoPath, "//Products/Product/CDKeyAttributes[@CDKey='" & strCDKey & "']", "RemingDays", tspan.Days)
            End If


        Catch ex As Exception
            WriteLog(ex.Message.ToString(), Environment.StackTrace)
        End Try

    End Sub

    Public Sub DeleteUsersDetails(ByVal pkey As String)
        ' MasterCDKey must already be loaded by SetProductInfoXMLDetails. Each ':'-separated part
        ' is treated as a PrdctCode. An empty MasterCDKey still gives one empty part, so the loop
        ' runs once with PrdctCode=''.
        Dim Arraysplit() As String = MasterCDKey.ToString().Split(":"c)
        Dim ikj As Integer
        For ikj = 0 To (Arraysplit.Length - 1)
            ' The CDKey, SerialKey, ActKey and both activation dates are blanked for each matching
            ' CDAttributes element, and the element itself stays in the file.
            UpdateUserOtherXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & Arraysplit(ikj) & "']", "CDKey", "")
            UpdateUserOtherXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & Arraysplit(ikj) & "']", "SerialKey", "")
            UpdateUserOtherXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & Arraysplit(ikj) & "']", "ActKey", "")
            UpdateUserOtherXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & Arraysplit(ikj) & "']", "date_of_activation", "")
            UpdateUserOtherXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & Arraysplit(ikj) & "']", "date_of_deactivation", "")
        Next

        ' Clearing UsersAttribute last leaves MasterCDKey empty the next time
        ' SetProductInfoXMLDetails reads it.
        UpdateUserRegInfoXML("UsersAttribute", "")
    End Sub

End Class
