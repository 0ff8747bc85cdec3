Imports System.Net
Imports System.IO
Imports BraneRix.com.valrelix.www
Imports System.Text
Imports System.Security.Cryptography
Imports System.Management
Imports System.Xml
Imports System.Text.RegularExpressions
''' <summary>
''' Shared state and helpers for product activation, trial tracking and setup. The public fields
''' below are read and written by the methods in this module. Most methods depend on fields such as
''' strProductInfoPath, pkey, fEval and the part/macpart fields having been set by an earlier call.
''' </summary>
Module ModGlobal

#Region "Global Variable"
    ''' <summary>
    ''' Base folder for the local .url file and the search index. NavigateNewUrl takes its first two
    ''' characters as a drive, so it must start with a drive letter and colon; for example, "D:\App"
    ''' gives "D:".
    ''' </summary>
    Public ApplicationDirectoryPath As String = ""
    Public myComputerName As String = ""
    ''' <summary>
    ''' Key shown on the form labels by ResetSerialNumber and named in log lines while key
    ''' attributes are written.
    ''' </summary>
    Public cdKey As String = ""
    Public sftkey As String = ""
    Public NoExpirationValue As Integer = 25591
    Public bRenewalUser As Boolean = False
    ''' <summary>
    ''' DecodeSftKey replaces this with the number decoded from the software key. SetSerialNumber
    ''' then uses it as the PrdctCode to look up the stored serialization code.
    ''' </summary>
    Public MasterCDKey As String = "8557"
    Public MasterInformations As New Hashtable
    ''' <summary>
    ''' Path of the product information XML. Between edits it is kept encoded on disk, and each edit
    ''' runs DecryptData first and EncryptData after saving.
    ''' </summary>
    Public strProductInfoPath = ""
    Public strUserInformationPath = ""
    ''' <summary>
    ''' Backup location for product information. TakeBackupofProductInfo, RestoreProductInfo and
    ''' OverWriteProductInfoIfCroupted each build their own path from it.
    ''' </summary>
    Public strProductInfoBkp = ""

    Public AcKey As Long
    Public CfKey As Long
    Public ScKey As Integer
    ''' <summary>
    ''' MasterKey value of the Product element to work on. It is pasted into XPath inside single
    ''' quotes, so it must be set before the key-attribute methods run and must not contain a quote.
    ''' </summary>
    Public pkey As String
    Public cf As String
    Public bRegisteredUser As Boolean
    Public deactdate As String
    Public ModuleMask As Int16 = 6
    ''' <summary>
    ''' Length of the trial in days. CheckValidDemoPeriod does nothing while it is 0, and
    ''' GetEvluationRemainingDaysLeft lowers it by the days already used.
    ''' </summary>
    Public TrialDays As Int16 = 0
    ''' <summary>
    ''' When this holds "RunningBackDate", NavigateNewUrl does not write today's date as LastUsedOn.
    ''' </summary>
    Public TrialDays1 As String = ""
    Public sys_date As Date
    ''' <summary>
    ''' Machine address text, reversed from what CryptoCls.GetMACAddress gives, or a random 14-digit
    ''' string when none is found. Its first 12 characters are cut into macpart1 to macpart3, so it
    ''' must be at least 12 long.
    ''' </summary>
    Public Machinemacaddress As String
    Public getvolumemeserial_id As String
    Public getmotherboard_id As String
    Public getprocessor_id As String
    Public getmachinname As String
    Public actdate As String
    ''' <summary>
    ''' part1 is the uppercased serialization code split at "-", and part2 is part1(1) split at
    ''' spaces. decryptedserialcode reads both.
    ''' </summary>
    Public part1() As String
    Public part2() As String
    ''' <summary>
    ''' Four-character slices of Machinemacaddress taken at offsets 0, 4 and 8. decryptedserialcode
    ''' weaves them into the serialization code.
    ''' </summary>
    Public macpart1 As String
    Public macpart2 As String
    Public macpart3 As String
    Public macpart4 As String
    Public ControlFile As String = "DEFAE"
    Public value1 As String
    Public sApplicationName As String = ""
    Public SoftwareKeyCheck As Boolean = True
    Public UpgradedUser As Boolean = False
    Public OldCDKey As String = ""
    Public updatedversion As String = ""
    Public NewsUpdates(0, 0) As String
    Public NewsCounter As Integer
    Public bolNewsUpdated As Boolean
    Public CommandLineArg As String
    ''' <summary>
    ''' Evaluation form whose panels, browser and labels are driven by NavigateNewUrl, DecodeSftKey
    ''' and ResetSerialNumber. It must be assigned before any of them run.
    ''' </summary>
    Public fEval As frmEvalutation

    Public sRKey As String

    Public sCDKey As String
    Public sActKey As String

    Public sTextFileKey As String
    Public sTextFileKey1 As String
    Public sTextFileKey2 As String
    Public sTextFileKey3 As String

    ''' <summary>
    ''' Folder for ActivationErrLog.txt. WriteLog creates it when the log file is missing.
    ''' </summary>
    Public TempPath As String = "C:\Temp"
    ''' <summary>
    ''' While this equals "upgrading", EncryptData leaves files as they are.
    ''' </summary>
    Public cmdstring As String = ""
    Public ServerStarted As Boolean = False
    Public defaulPort As Integer = 7757
    Public TryRunTwice As Integer = 0
    Public ActivatedUser As Boolean = False
    Public DBProductInfom As New DataSet
    Public CheckUserAuth As New BraneRix.com.valrelix.www.CustReg
    Public CheckUserDtls As New BraneRix.com.valrelix.www.UserDetails
    Public CheckUserobjLogin As New BraneRix.com.valrelix.www.Login
    Public webUsrID As String = ""
    Public UpdateRgstrnDetailsOnWeb As Boolean = False
    ''' <summary>
    ''' When True, MatchSerializationCodeWithMachine accepts a serialization code that failed all of
    ''' its other checks.
    ''' </summary>
    Public netDisable As Boolean = False
    ''' <summary>
    ''' Extra days added after the grace period and the duration when the deactivation date is
    ''' worked out.
    ''' </summary>
    Public CrryForwdDaysLeft As Int32 = 0
    ''' <summary>
    ''' Appended to the start query before that query is encrypted in NavigateNewUrl.
    ''' </summary>
    Public CategoryIDs As String = ""
    ''' <summary>
    ''' Both are written into each new CDKeyAttributes element: Multiuser as "1" or "0", and
    ''' MultiFileData as given.
    ''' </summary>
    Public CheckMultiUser As Boolean = False
    Public MultiDataFile As String = ""
#End Region

    ''' <summary>
    ''' Kills every running process with the given name and logs each one.
    ''' Process.GetProcessesByName takes the name without ".exe". A name of "tolliveupdate", in any
    ''' letter case, is logged but left running. Returns True also when no process matches, and
    ''' False only when an exception is caught.
    ''' </summary>
    Public Function KillProcess(ByRef ApplicationName As String) As Boolean

        Try
            Dim proclist() As Process
            'Returns an array
            proclist = Process.GetProcessesByName(ApplicationName)

            Dim proc As Process
            'Declare variable of process datatype

            For Each proc In proclist
                WriteLog("Killing application : " & ApplicationName.ToLower)
                If ApplicationName.ToLower = "tolliveupdate" Then
                Else
                    proc.Kill()
                End If

            Next

            KillProcess = True
        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString & " : Linenumber = " & currFrame.GetFileLineNumber)
            KillProcess = False
        End Try
    End Function

    ''' <summary>
    ''' key is set from the key string on each Encrypt or Decrypt call. That string must encode to
    ''' exactly 8 UTF-8 bytes, the DES key size, or creating the transform throws. IV never changes,
    ''' so equal text under an equal key always gives equal Base64.
    ''' </summary>
    Private key() As Byte = {}
    Private IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

    ''' <summary>
    ''' Reverses Encrypt: the Base64 text is decoded, run through DES with the module key and IV
    ''' (the provider's default CBC mode and PKCS7 padding), and read back as UTF-8. On bad Base64,
    ''' a wrong key or bad padding, the exception message is returned in place of the text. The
    ''' result's type therefore cannot tell a caller that decryption failed.
    ''' </summary>
    Public Function Decrypt(ByVal stringToDecrypt As String, ByVal sEncryptionKey As String) As String
        Dim inputByteArray(stringToDecrypt.Length) As Byte
        Try
            key = System.Text.Encoding.UTF8.GetBytes(sEncryptionKey)
            'DESCryptoServiceProvider: Defines a wrapper object to access the cryptographic service provider (CSP) version of the DES algorithm.
            Dim des As New DESCryptoServiceProvider
            inputByteArray = Convert.FromBase64String(stringToDecrypt)
            'All of the bytes made within call are held in memory, within an internal array.
            Dim ms As New System.IO.MemoryStream
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            Return encoding.GetString(ms.ToArray)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Turns the text into UTF-8 bytes, DES-encrypts them with the key string and the fixed IV, and
    ''' returns Base64. As in Decrypt, any failure returns the exception message. Example:
    ''' Decrypt(Encrypt("valid=Y", k), k) gives back "valid=Y" for an 8-byte key k.
    ''' </summary>
    Public Function Encrypt(ByVal stringToEncrypt As String, ByVal SEncryptionKey As String) As String
        Try
            key = System.Text.Encoding.UTF8.GetBytes(SEncryptionKey)
            Dim des As New DESCryptoServiceProvider
            Dim inputByteArray() As Byte
            inputByteArray = Encoding.UTF8.GetBytes(stringToEncrypt)
            Dim ms As New System.IO.MemoryStream
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Shows the browser panel and points the form's browser at the local server. On a first run it
    ''' navigates only when the .url file exists beside the application. It then opens start.aspx
    ''' with an encrypted query, backs up product information and, unless TrialDays1 is
    ''' "RunningBackDate", stamps today's date as LastUsedOn. Otherwise nUrl must be a path such as
    ''' "/page.aspx"; it is ByRef, so the caller's variable ends up holding the full URL. Any
    ''' failure, such as fEval not being set, is only logged.
    ''' </summary>
    Public Sub NavigateNewUrl(ByRef nUrl As String, ByRef runningFirst As Boolean)
        Try
            fEval.Panel13.Visible = True
            fEval.Panel13.BringToFront()

            If runningFirst Then
                If File.Exists(ApplicationDirectoryPath & "\Valrelix_DTL.url") Then
                    WriteLog("Url found proper.", Environment.StackTrace)
                    fEval.Panel9.Visible = True
                    Dim vurl As String = File.ReadAllText(ApplicationDirectoryPath & "\Valrelix_DTL.url").Replace(vbLf, "").Replace(vbCrLf, "")
                    WriteLog("Trying using port : " & defaulPort, Environment.StackTrace)
                    ' The text "valid=Y&multi=Y" plus CategoryIDs is DES-encrypted and sent as
                    ' Base64 after the "?".
                    fEval.DTLWebBrowser.Navigate("http://localhost:" & defaulPort & "/start.aspx?" & Encrypt("valid=Y" & "&multi=Y" & CategoryIDs, "CHANGEME"))
                    WriteLog("Trying to make a backup" & defaulPort, Environment.StackTrace)
                    ' The backup is taken before LastUsedOn is written, so the .bkp copy holds the
                    ' state from before this run's date stamp.
                    TakeBackupofProductInfo(strProductInfoPath)
                    WriteLog("Backup completed." & defaulPort, Environment.StackTrace)
                    If TrialDays1 <> "RunningBackDate" Then
                        ' Check.xml sits on the same drive as the application folder, and the date
                        ' is written as dd-MM-yyyy. Check.xml is backed up after this write,
                        ' unlike product information, which was backed up before it.
                        UpdateUserOtherXML(ApplicationDirectoryPath.Substring(0, 2) & "\ValrelixDataStoreOnlineDVD\DBFiles\Check.xml", "//Check[@InstallUpdate]", "LastUsedOn", Now.Date.ToString("dd-MM-yyyy"))
                        UpdateUserOtherXML(strProductInfoPath, "//Products", "LastUsedOn", Now.Date.ToString("dd-MM-yyyy"))
                        TakeBackupofProductInfo(ApplicationDirectoryPath.Substring(0, 2) & "\ValrelixDataStoreOnlineDVD\DBFiles\Check.xml")
                        WriteLog("Last access date written in database.", Environment.StackTrace)
                    End If
                End If

            Else
                fEval.Panel9.Visible = True
                nUrl = "http://localhost:" & defaulPort & nUrl
                fEval.DTLWebBrowser.Navigate(nUrl)
            End If
            ' These run in both branches, so the browser is shown even when the .url file was
            ' missing and nothing was navigated.
            fEval.Panel2.Hide()
            fEval.DTLWebBrowser.Visible = True
            fEval.Panel9.Dock = DockStyle.Bottom

        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the URL to the shell, which opens it with the default handler. Any failure, such as no
    ''' handler being registered, shows a message box instead of throwing.
    ''' </summary>
    Public Sub LoadExternalUrl(ByVal sUrl As String)
        On Error GoTo L0
        Process.Start(sUrl)
        Exit Sub
L0:
        MsgBox("You are not able to take activation-code Online" & vbLf & "Please try alternate method or contact to Valrelix", MsgBoxStyle.Information, sApplicationName)
    End Sub

#Region "Back Up using xml file"

    ''' <summary>
    ''' Works out when an activation ends. It decodes the product information file in place and
    ''' leaves it decoded. It reads DurationType, Duration and GracePeriod from the Product whose
    ''' MasterKey is pkey; the last match wins, and no match leaves all three blank. It then adds
    ''' the grace period, the duration and CrryForwdDaysLeft to dacdate. With daysORdate "date" it
    ''' returns the end date as d-M-yyyy without leading zeros. With "days" it returns the days from
    ''' today to that date, negative once the date has passed. Any other value, or any exception
    ''' such as a non-numeric duration, gives "".
    ''' </summary>
    Public Function CalculateDateOfDeactivationWithGracePeriod(ByVal prdkey As String, ByVal dacdate As String, ByVal daysORdate As String) As String

        Try
            WriteLog("Trying to update key values for : " & cdKey, Environment.StackTrace)

            Dim CDFound As Boolean = False
            ' Clears read-only and hidden flags so DecryptData can rewrite the file.
            File.SetAttributes(strProductInfoPath, IO.FileAttributes.Normal)
            Dim strProductInfo As String = strProductInfoPath
            Dim xmlCdKey As New XmlDocument

            DecryptData(strProductInfoPath)

            xmlCdKey.Load(strProductInfo)

            Dim xmlCDAttri As XmlNodeList = xmlCdKey.SelectNodes("//Product[@MasterKey='" & pkey & "']")

            Dim sDurationType As String = ""
            Dim iDuration As String = ""
            Dim iGracePeriod As String = ""

            'For performing backup and key validity period we are comparing "MasterKey" because with costal versions we cant compare "ProductCode"
            For Each item As XmlNode In xmlCDAttri
                sDurationType = item.Attributes("DurationType").Value
                WriteLog("Duration Type : " & sDurationType, Environment.StackTrace)
                iDuration = item.Attributes("Duration").Value
                WriteLog("Duration : " & iDuration, Environment.StackTrace)
                iGracePeriod = item.Attributes("GracePeriod").Value
                WriteLog("Grace Period : " & iGracePeriod, Environment.StackTrace)
            Next
            ' A missing grace period counts as 0 days.
            If iGracePeriod = "" Then
                iGracePeriod = "0"
            End If

            ' A fixed-type entry with no Duration gives no end date.
            If sDurationType.ToLower.Contains("fixed") Then
                If iDuration = "" Then
                    Return ""
                End If
            Else
            End If


            WriteLog("Trying to convert into date : ", Environment.StackTrace)
            ' dacdate must be d-M-yyyy with a four-digit year after the last "-". For example,
            ' "5-3-2024" gives year 2024, month 3 (the text between the dashes) and day 5, which
            ' VB converts from the substrings.
            Dim exd As New Date(dacdate.Substring(dacdate.LastIndexOf("-") + 1, 4), dacdate.Substring(dacdate.IndexOf("-") + 1, dacdate.LastIndexOf("-") - (dacdate.IndexOf("-") + 1)), dacdate.Substring(0, dacdate.IndexOf("-")))
            WriteLog("Converted date : " & exd.ToString, Environment.StackTrace)

            ' Covers a year type, or no type at all; with neither type nor duration the term
            ' defaults to one year. Example: dacdate "5-3-2024", grace "15", duration "1", no
            ' carry-forward. 5-3-2024 plus 15 days is 20-3-2024, plus one year is 20-3-2025,
            ' returned as "20-3-2025".
            If sDurationType.ToLower.Contains("year") Or sDurationType.Trim = "" Then
                If sDurationType.Trim = "" And iDuration = "" Then
                    iDuration = 1
                End If
                exd = exd.AddDays(iGracePeriod).AddYears(iDuration)
                exd = exd.AddDays(CrryForwdDaysLeft)
                dacdate = exd.Day & "-" & exd.Month & "-" & exd.Year
            ElseIf sDurationType.ToLower = "month" Then
                exd = exd.AddDays(iGracePeriod).AddMonths(iDuration)
                exd = exd.AddDays(CrryForwdDaysLeft)
                dacdate = exd.Day & "-" & exd.Month & "-" & exd.Year
            ElseIf sDurationType.ToLower = "day" Then
                exd = exd.AddDays(iGracePeriod).AddDays(iDuration)
                exd = exd.AddDays(CrryForwdDaysLeft)
                dacdate = exd.Day & "-" & exd.Month & "-" & exd.Year
            ElseIf sDurationType.ToLower = "fixed" Then
                ' For fixed terms, Duration is the end date itself. When "days" is asked for, it
                ' must also be in d-M-yyyy form.
                dacdate = iDuration
            End If

            WriteLog("Return Value : " & dacdate, Environment.StackTrace)

            If daysORdate = "date" Then
                Return dacdate
            ElseIf daysORdate = "days" Then
                ' Parses the computed date back the same way. Subtract gives whole days: an end of
                ' 20-3-2025 seen on 10-3-2025 returns 10, converted to text because the function
                ' returns String.
                Dim oldDate As New Date(dacdate.Substring(dacdate.LastIndexOf("-") + 1, 4), dacdate.Substring(dacdate.IndexOf("-") + 1, dacdate.LastIndexOf("-") - (dacdate.IndexOf("-") + 1)), dacdate.Substring(0, dacdate.IndexOf("-")))
                Dim tdaydt As New Date(Now.Year, Now.Month, Now.Day)
                Return (oldDate.Subtract(tdaydt).Days)
            End If
        Catch ex As Exception
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Records an activation in the product information file. It decodes and loads the file, then
    ''' computes the end date and remaining days from actdate, overwriting the passed deactdate and
    ''' sdays. The CDKeyAttributes entry whose CDKey matches is marked Activated. Every other entry
    ''' under the same Product is marked Non-activated with 0 days, so one key is active per
    ''' product. If no entry matches, a new one is added under each matching Product. The file is
    ''' then saved and re-encoded. It returns True, or False after logging a failure; with no
    ''' declared return type the result is an Object.
    ''' </summary>
    Public Function CreateNUpdateCDAttributes(ByVal prdkey As String, ByVal cdKey As String, ByVal SerializationCode As String, ByVal actdate As String, ByVal deactdate As String, ByVal sdays As String)

        Try
            WriteLog("Trying to update key values for : " & cdKey, Environment.StackTrace)

            Dim CDFound As Boolean = False
            File.SetAttributes(strProductInfoPath, IO.FileAttributes.Normal)
            Dim strProductInfo As String = strProductInfoPath
            Dim xmlCdKey As New XmlDocument

            DecryptData(strProductInfoPath)

            ' The document is loaded before the two date calls below decode the file again. The
            ' in-memory copy is what gets saved.
            xmlCdKey.Load(strProductInfo)

            Dim xmlCDAttri As XmlNodeList = xmlCdKey.SelectNodes("//Products/Product[@MasterKey='" & pkey & "']")

            ' Two calls are made because each mode returns only one value. Each call decodes and
            ' reads the file anew.
            deactdate = CalculateDateOfDeactivationWithGracePeriod(cdKey, actdate, "date")
            sdays = CalculateDateOfDeactivationWithGracePeriod(cdKey, actdate, "days")

            For Each item As XmlNode In xmlCDAttri
                ' The XPath starts with //, so it runs from the document root rather than from
                ' item. With several matching Product nodes, the same entries are visited once per
                ' node.
                Dim childNodes As XmlNodeList = item.SelectNodes("//Products/Product[@MasterKey='" & pkey & "']/CDKeyAttributes")

                For Each childitm As XmlNode In childNodes
                    If childitm.Attributes("CDKey").Value = cdKey Then
                        CDFound = True
                        childitm.Attributes("SerialKey").Value = SerializationCode
                        childitm.Attributes("Status").Value = "Activated"
                        childitm.Attributes("date_of_activation").Value = actdate
                        childitm.Attributes("date_of_deactivation").Value = deactdate
                        childitm.Attributes("RemingDays").Value = sdays
                    Else
                        childitm.Attributes("Status").Value = "Non-activated"
                        childitm.Attributes("RemingDays").Value = "0"
                    End If
                Next

            Next

            If CDFound = False Then
                For Each item As XmlNode In xmlCDAttri
                    ' An empty Product gets the new entry as its whole content; otherwise the
                    ' entry is appended after the existing children. Attribute values are inserted
                    ' as raw text into the markup.
                    If item.InnerXml.Trim = "" Then
                        Dim xmlCDinners As String = "<CDKeyAttributes CDKey=""" & cdKey & """ SerialKey=""" & SerializationCode & """ " _
 & " Status=""Activated""  " _
 & "date_of_activation=""" & actdate & """  " _
 & "date_of_deactivation=""" & deactdate & """" _
 & " RemingDays=""" & sdays & """" _
 & " Multiuser=""" & IIf(CheckMultiUser, "1", "0") & """" _
 & " MultiFileData=""" & MultiDataFile & """" _
 & " />"
                        item.InnerXml = xmlCDinners
                    Else
                        Dim xmlCDinners As String = "<CDKeyAttributes CDKey=""" & cdKey & """ SerialKey=""" & SerializationCode & """ " _
 & " Status=""Activated""  " _
 & "date_of_activation=""" & actdate & """  " _
 & "date_of_deactivation=""" & deactdate & """" _
 & " RemingDays=""" & sdays & """" _
 & " Multiuser=""" & IIf(CheckMultiUser, "1", "0") & """" _
 & " MultiFileData=""" & MultiDataFile & """" _
 & " />"
                        item.InnerXml = item.InnerXml & xmlCDinners
                    End If

                Next
            End If

            ' Saving writes plain XML, and EncryptData then encodes the file again.
            xmlCdKey.Save(strProductInfo)
            EncryptData(strProductInfoPath)
            CreateNUpdateCDAttributes = True

            WriteLog("Key values updated properly for " & cdKey, Environment.StackTrace)
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
            CreateNUpdateCDAttributes = False
        End Try
    End Function


#End Region


    ''' <summary>
    ''' Returns, as text, the number decoded from characters 4, 9 and 14 of a 14-character key; any
    ''' other length returns "". All three ByRef outputs are reset to 0 before returning, so only
    ''' the returned string carries a value. Example: if characters 4, 9 and 14 are "A", "D" and
    ''' "G", sBuff13 is "ADGS", which DeCodeString maps to "1237", returned as "1237".
    ''' </summary>
    Public Function DecodeSftKeyNSetCrypto(ByRef sKey As String, ByRef XScKey As Integer, ByRef XAcKey As Integer, ByRef XCfKey As Integer) As String
        Dim strMasterKey As String = ""
        Try
            WriteLog("Trying to Decode values and setting in Crypto", Environment.StackTrace)
            If Len(sKey) < 14 Or Len(sKey) > 14 Then
                XScKey = 0
                XAcKey = 0
                XCfKey = 0
                Return strMasterKey
            End If
            Dim sBuff11, sBuff12, sBuff13 As String

            ' Positions are 1-based. sBuff11 takes characters 1-3, 6-8 and 11-13, and sBuff12
            ' takes the same nine characters in reverse order. sBuff13 takes characters 4, 9 and
            ' 14 plus a fixed "S", which always decodes to a final 7.
            sBuff11 = Mid(sKey, 1, 3) & Mid(sKey, 6, 3) & Mid(sKey, 11, 3)
            sBuff12 = Mid(sKey, 13, 1) & Mid(sKey, 12, 1) & Mid(sKey, 11, 1) & Mid(sKey, 8, 1) & Mid(sKey, 7, 1) & Mid(sKey, 6, 1) & Mid(sKey, 3, 1) & Mid(sKey, 2, 1) & Mid(sKey, 1, 1)
            sBuff13 = Mid(sKey, 4, 1) & Mid(sKey, 9, 1) & Mid(sKey, 14, 1) & "S"

            ' Val reads the leading digits and gives 0 for an empty string, so a key with no
            ' decodable characters yields 0.
            XScKey = Val(DeCodeString(sBuff11))
            XAcKey = Val(DeCodeString(sBuff12))
            XCfKey = Val(DeCodeString(sBuff13))
            strMasterKey = CStr(XCfKey)

            XScKey = 0
            XAcKey = 0
            XCfKey = 0
            sBuff11 = ""
            sBuff12 = ""
            sBuff13 = ""
            Return strMasterKey

        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
            Return strMasterKey
        End Try
    End Function

    ''' <summary>
    ''' Decodes the key the same way as DecodeSftKeyNSetCrypto, but the ByRef outputs keep their
    ''' values and the third one becomes MasterCDKey. It then calls CryptoCls.crypto, rebuilds the
    ''' serialization pieces through ResetSerialNumber, shows the key and code on the form, and
    ''' stores the machine identifiers. ResetSerialNumber must run before decryptedserialcode
    ''' because it fills part1, part2 and the macpart fields the code is built from. A failure
    ''' anywhere stops the remaining steps and is only logged.
    ''' </summary>
    Public Sub DecodeSftKey(ByRef sKey As String, ByRef XScKey As Integer, ByRef XAcKey As Integer, ByRef XCfKey As Integer)
        Try
            WriteLog("Trying to Decode Sof Keys.", Environment.StackTrace)
            If Len(sKey) < 14 Or Len(sKey) > 14 Then
                XScKey = 0
                XAcKey = 0
                XCfKey = 0
                Exit Sub
            End If
            Dim sBuff11, sBuff12, sBuff13 As String
            sBuff11 = Mid(sKey, 1, 3) & Mid(sKey, 6, 3) & Mid(sKey, 11, 3)
            sBuff12 = Mid(sKey, 13, 1) & Mid(sKey, 12, 1) & Mid(sKey, 11, 1) & Mid(sKey, 8, 1) & Mid(sKey, 7, 1) & Mid(sKey, 6, 1) & Mid(sKey, 3, 1) & Mid(sKey, 2, 1) & Mid(sKey, 1, 1)
            sBuff13 = Mid(sKey, 4, 1) & Mid(sKey, 9, 1) & Mid(sKey, 14, 1) & "S"

            XScKey = Val(DeCodeString(sBuff11))
            XAcKey = Val(DeCodeString(sBuff12))
            XCfKey = Val(DeCodeString(sBuff13))

            MasterCDKey = CStr(XCfKey)

            WriteLog("Trying to set in Crypto", Environment.StackTrace)
            CryptoCls.crypto()
            WriteLog("Set in Crypto", Environment.StackTrace)

            WriteLog("Trying to Reset serial code.", Environment.StackTrace)
            ResetSerialNumber()
            WriteLog("Reset serial code complete.", Environment.StackTrace)
            fEval.lblKeyEntered1.Text = sKey
            fEval.lblKeyEntered2.Text = sKey
            WriteLog("Trying to decrypt serial code.", Environment.StackTrace)
            fEval.lblSerializationCode1.Text = decryptedserialcode()
            WriteLog("Decryption of serial code complete.", Environment.StackTrace)
            fEval.lblSerializationCode2.Text = fEval.lblSerializationCode1.Text
            WriteLog("Trying to get master informations.", Environment.StackTrace)
            getmasterinformation()
            WriteLog("Master information get properly.", Environment.StackTrace)

        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Maps each uppercase letter to a digit in groups of three: A-C to 1, D-F to 2, and so on up
    ''' to V-X to 8. Y, Z and the digit 9 give 9. Lowercase letters and all other characters add
    ''' nothing. Example: "ADGS" becomes "1237", and "a9" becomes "9".
    ''' </summary>
    Public Function DeCodeString(ByRef sInString As String) As String
        Try
            Dim sOption As String
            Dim sBuff As String
            Dim nLength As Int16
            Dim nChr As Int16
            sOption = UCase(Trim(sInString))
            sBuff = ""
            nLength = Len(sInString)
            For nChr = 1 To nLength
                If Mid(sInString, nChr, 1) = "A" Or Mid(sInString, nChr, 1) = "B" Or Mid(sInString, nChr, 1) = "C" Then sBuff = sBuff & "1"
                If Mid(sInString, nChr, 1) = "D" Or Mid(sInString, nChr, 1) = "E" Or Mid(sInString, nChr, 1) = "F" Then sBuff = sBuff & "2"
                If Mid(sInString, nChr, 1) = "G" Or Mid(sInString, nChr, 1) = "H" Or Mid(sInString, nChr, 1) = "I" Then sBuff = sBuff & "3"
                If Mid(sInString, nChr, 1) = "J" Or Mid(sInString, nChr, 1) = "K" Or Mid(sInString, nChr, 1) = "L" Then sBuff = sBuff & "4"
                If Mid(sInString, nChr, 1) = "M" Or Mid(sInString, nChr, 1) = "N" Or Mid(sInString, nChr, 1) = "O" Then sBuff = sBuff & "5"
                If Mid(sInString, nChr, 1) = "P" Or Mid(sInString, nChr, 1) = "Q" Or Mid(sInString, nChr, 1) = "R" Then sBuff = sBuff & "6"
                If Mid(sInString, nChr, 1) = "S" Or Mid(sInString, nChr, 1) = "T" Or Mid(sInString, nChr, 1) = "U" Then sBuff = sBuff & "7"
                If Mid(sInString, nChr, 1) = "V" Or Mid(sInString, nChr, 1) = "W" Or Mid(sInString, nChr, 1) = "X" Then sBuff = sBuff & "8"
                If Mid(sInString, nChr, 1) = "Y" Or Mid(sInString, nChr, 1) = "Z" Or Mid(sInString, nChr, 1) = "9" Then sBuff = sBuff & "9"
            Next
            DeCodeString = sBuff
            Return sBuff

        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
            DeCodeString = Nothing
        End Try
    End Function

    Public Function VarifyEMailID(ByRef sEmailID As String, ByRef str_Invalid_Char As String) As Boolean

        On Error GoTo L0
        Dim b As Boolean
        Dim strLeft As String
        Dim strRight As String
        Dim ctr As Int16

        b = False

        If Len(Trim(sEmailID)) > 0 Then
            If Len(Trim(sEmailID)) <= 2 Then
                VarifyEMailID = b
                Exit Function
            End If

            If InStr(1, Trim(sEmailID), "@") = 0 Or InStr(1, Trim(sEmailID), ".") = 0 Or Right(Trim(sEmailID), 1) = "." Or Right(Trim(sEmailID), 1) = "@" Or Mid(Trim(sEmailID), Len(Trim(sEmailID)) - 1, 1) = "." Or InStr(1, Trim(sEmailID), "@.") > 0 Or InStr(1, Trim(sEmailID), "..") > 0 Then
                VarifyEMailID = b
                Exit Function
            End If

            strLeft = Left(Trim(sEmailID), InStr(1, Trim(sEmailID), "@") - 1)
            ' strRight is all the text after the first "@": its length is the total, minus the
            ' left part, minus one for the "@".
            strRight = Right(Trim(sEmailID), Len(Trim(sEmailID)) - Len(Trim(strLeft)) - 1)

            If Len(Trim(strLeft)) <= 0 Or Len(Trim(strRight)) <= 0 Then
                VarifyEMailID = b
                Exit Function
            End If

            If InStr(1, Trim(strRight), ".") = 0 Or InStr(1, Trim(strLeft), "@") > 0 Or InStr(1, Trim(strRight), "@") > 0 Then
                VarifyEMailID = b
                Exit Function
            End If
            For ctr = 1 To Len(str_Invalid_Char)
                If InStr(1, Trim(sEmailID), Mid(str_Invalid_Char, ctr, 1)) > 0 Then
                    VarifyEMailID = b
                    Exit Function
                End If
            Next
        Else
            VarifyEMailID = True
            Exit Function
        End If
        VarifyEMailID = True
        Exit Function
L0:
        VarifyEMailID = False
    End Function

    Public Function VarifyEMailID( _
       ByVal Value As String, _
       Optional ByVal MaxLength As Integer = 255, _
       Optional ByVal IsRequired As Boolean = True) As Boolean
        If Value Is Nothing OrElse Value.Length = 0 Then
            Return Not IsRequired
        ElseIf Value.Length > MaxLength Then
            Return False
        ElseIf Not Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then
            MsgBox(" Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid. ", MsgBoxStyle.Critical, sApplicationName)
            Return False
        End If
        Dim i As Integer = Value.IndexOf("@"c)
        If i <= 0 Or i >= (Value.Length - 3) Then
            MsgBox("Enter valid E-Mail ID", MsgBoxStyle.Critical, sApplicationName)
            Return False
        ElseIf Value.IndexOf("@"c, i + 1) >= 0 Then
            MsgBox("Enter valid E-Mail ID", MsgBoxStyle.Critical, sApplicationName)
            Return False
        Else
            i = Value.LastIndexOf("."c)
            If (i < 0) Or (i <= (Value.IndexOf("@"c) + 1)) Then
                MsgBox("Enter valid E-Mail ID", MsgBoxStyle.Critical, sApplicationName)
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs the same tests as the overload above without dialogs, returning "" when valid and the
    ''' message text otherwise. Blank input always returns a message, whatever IsRequired is.
    ''' </summary>
    Public Function VarifyEMailIDWithoutMsgBox( _
       ByVal Value As String, _
       Optional ByVal MaxLength As Integer = 255, _
       Optional ByVal IsRequired As Boolean = True) As String
        If Value Is Nothing OrElse Value.Length = 0 Then
            Return "Email ID is blank. Please check."
        ElseIf Value.Length > MaxLength Then
            Return "Check Email ID."
        ElseIf Not Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then
            Return "Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid."
        End If
        Dim i As Integer = Value.IndexOf("@"c)
        If i <= 0 Or i >= (Value.Length - 3) Then
            Return "Enter valid E-Mail ID"
        ElseIf Value.IndexOf("@"c, i + 1) >= 0 Then
            Return "Enter valid E-Mail ID"
        Else
            i = Value.LastIndexOf("."c)
            If (i < 0) Or (i <= (Value.IndexOf("@"c) + 1)) Then
                Return "Enter valid E-Mail ID"
            Else
                Return ""
            End If
        End If
    End Function


    ''' <summary>
    ''' Sends mail through the mail client's COM automation using late binding, which needs Option
    ''' Strict Off. It logs on to the MAPI namespace, creates a mail item (type 0), fills in
    ''' recipient, subject and body, attaches the file and sends. Returns True when every step ran.
    ''' Any COM failure, including the client not being installed, is logged and returns False.
    ''' </summary>
    Public Function blnSendMail_Mapi(ByRef strTo As String, ByRef strSubject As String, ByRef strBody As String, ByRef strAttachedFile As String) As Boolean
        Try
            Dim objol As Object
            Dim objMAPI As Object
            Dim ObjMail As Object
            objol = CreateObject("Outlook.Application")
            objMAPI = objol.GetNamespace("MAPI")
            objMAPI.Logon()
            ObjMail = objol.CreateItem(0)
            ObjMail.To = strTo
            ObjMail.Subject = strSubject
            ObjMail.Body = strBody
            ObjMail.Attachments.Add(strAttachedFile)
            ObjMail.Send()
            blnSendMail_Mapi = True
            Exit Function
        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString & " : Linenumber = " & currFrame.GetFileLineNumber, "")
            blnSendMail_Mapi = False
        End Try
    End Function

    ''' <summary>
    ''' Reads the C: volume serial, the board serial, the processor id and the host name. Each is
    ''' kept in its module field and written into the UserRegistrationInfo element of the user
    ''' information file. All four steps share one Try, so the first failure skips the rest.
    ''' </summary>
    Private Sub getmasterinformation()

        Try


            getvolumemeserial_id = GetVolumeSerial("C")
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "GetVolumeSerial", getvolumemeserial_id.Trim)

            getmotherboard_id = GetMotherBoardID()
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "GetMotherBoardID", getmotherboard_id.Trim)

            getprocessor_id = GetProcessorId()
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "GetProcessorId", getprocessor_id.Trim)

            getmachinname = getmachine_name()
            UpdateUserOtherXML(strUserInformationPath, "root//UserRegistrationInfo", "getmachine_name", getmachinname.Trim)

        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString & " : Linenumber = " & currFrame.GetFileLineNumber, "")
        End Try
    End Sub


    Private Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        ' WMI path to the Win32_LogicalDisk whose DeviceID is "C:". Get throws when that drive
        ' does not exist, and the caller's Try handles it.
        Dim disk As ManagementObject = New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
        disk.Get()
        Return disk("VolumeSerialNumber").ToString()
    End Function

    ''' <summary>
    ''' Queries Win32_BaseBoard through WMI and returns the SerialNumber of the last board listed,
    ''' or "" when none is listed.
    ''' </summary>
    Public Function GetMotherBoardID() As String
        Dim strMoBoard As String = String.Empty
        Dim oMc As ManagementObject
        Dim CmpQuery As SelectQuery = New SelectQuery("Win32_BaseBoard")
        Dim SearchProcedure As New ManagementObjectSearcher(CmpQuery)
        For Each oMc In SearchProcedure.Get
            strMoBoard = oMc("SerialNumber").ToString()
        Next
        Return strMoBoard
    End Function


    ''' <summary>
    ''' Returns the ProcessorId of the last processor WMI lists, or "". The same value is written as
    ''' SysID into product information and compared in MatchSerializationCodeWithMachine.
    ''' </summary>
    Private Function GetProcessorId() As String
        Dim strProId As String = String.Empty
        Dim oMc As ManagementObject
        Dim CmpQuery As SelectQuery = New SelectQuery("Win32_processor")
        Dim SearchProcedure As New ManagementObjectSearcher(CmpQuery)
        For Each oMc In SearchProcedure.Get
            strProId = oMc("processorId").ToString()
        Next
        Return strProId
    End Function


    ''' <summary>
    ''' Returns the local host name from DNS, or "" after logging a failure.
    ''' </summary>
    Private Function getmachine_name() As String
        Try
            Dim Comp = System.Net.Dns.GetHostName()
            Return Comp
        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString & " : Linenumber = " & currFrame.GetFileLineNumber, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Copies the whole source tree into the destination, overwriting existing files.
    ''' </summary>
    Public Sub CopyDataToHDD(ByVal SourcePath As String, ByVal DestinationPath As String)

        WriteLog("Trying to copy data from Source Directory = " & SourcePath & " : Destination Directory = " & DestinationPath)
        TransferDirectory(SourcePath, DestinationPath, "", True)

    End Sub


    ''' <summary>
    ''' Shows the media prompt modally. Once it closes, returns the root of the labelled media
    ''' joined to SourcePath; for example, "E:\" + "Data" gives "E:\Data". If the media is still
    ''' absent, GetDriveName gives "" and SourcePath comes back unchanged.
    ''' </summary>
    Public Function ShowMediaNotFound(ByVal SourcePath As String) As String
        Dim frmMediaNotFound As New frmMsgShow
        frmMediaNotFound.PictureBox2.Visible = False
        frmMediaNotFound.PictureBox1.Visible = True
        frmMediaNotFound.ShowDialog()
        frmMediaNotFound.Close()
        Application.DoEvents()
        Return GetDriveName() + SourcePath
    End Function

    ''' <summary>
    ''' Recursively copies SourcePath\Dir into DestinationPath\Dir, subfolders first and then files,
    ''' calling DoEvents between items so the window keeps responding. A source with no ":" is
    ''' treated as relative to the labelled media and completed through the prompt. Existing files
    ''' under a "\bin\" path are never overwritten. DeleteBeforeCopy deletes nothing: both modes
    ''' overwrite, and they differ only in when attributes are cleared.
    ''' </summary>
    Public Sub TransferDirectory(ByVal SourcePath As String, ByVal DestinationPath As String, ByVal Dir As String, ByVal DeleteBeforeCopy As Boolean)
1:
        If GetDriveName() = "" Then
            ShowMediaNotFound(SourcePath)
        End If
        ' A relative path such as "Data" becomes "E:\Data" when the media is in E:.
        If SourcePath.Contains(":") = False Then
            SourcePath = ShowMediaNotFound(SourcePath)
        End If

        Try
            System.IO.Directory.CreateDirectory(DestinationPath & "\" & Dir)

            Application.DoEvents()
            Dim dr As String
            Dim fi As String
            Dim fil As IO.FileInfo

            For Each dr In System.IO.Directory.GetDirectories(SourcePath & "\" & Dir)
                Application.DoEvents()
                ' The child call gets the current folder as its source and the subfolder's own
                ' name, cut after the last "\" of its full path, as Dir.
                TransferDirectory(SourcePath & "\" & Dir, DestinationPath & "\" & Dir, Mid(dr, InStrRev(dr, "\") + 1), DeleteBeforeCopy)
                Application.DoEvents()
            Next

            If System.IO.Directory.GetFiles(SourcePath & "\" & Dir).Length > 0 Then
                For Each fi In System.IO.Directory.GetFiles(SourcePath & "\" & Dir)
                    ' Files in a bin folder that already exist at the destination are skipped in
                    ' either mode.
                    If fi.ToLower.Contains("\bin\") Then
                        If System.IO.File.Exists(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1)) Then
                            Continue For
                        End If
                    End If
                    ' In this mode an existing target is made writable and overwritten, but then
                    ' keeps the attributes copied from the source. Only newly created files are
                    ' set to Normal afterwards.
                    If DeleteBeforeCopy = False Then
                        If System.IO.File.Exists(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1)) Then
                            fil = New System.IO.FileInfo(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1))
                            fil.Attributes = System.IO.FileAttributes.Normal
                            System.IO.File.Copy(SourcePath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), True)
                        Else
                            System.IO.File.Copy(SourcePath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1))
                            fil = New System.IO.FileInfo(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1))
                            fil.Attributes = System.IO.FileAttributes.Normal
                        End If
                    Else
                        ' Attributes are cleared before the overwrite so read-only targets can be
                        ' replaced. They are cleared again afterwards so the copy does not keep
                        ' read-only flags from the media.
                        If System.IO.File.Exists(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1)) Then
                            System.IO.File.SetAttributes(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), IO.FileAttributes.Normal)
                        End If
                        System.IO.File.Copy(SourcePath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), True)
                        If System.IO.File.Exists(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1)) Then
                            System.IO.File.SetAttributes(DestinationPath & "\" & Dir & "\" & Mid(fi, InStrRev(fi, "\") + 1), IO.FileAttributes.Normal)
                        End If
                    End If

                    Application.DoEvents()
                Next
            End If
        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString & " : Linenumber = " & currFrame.GetFileLineNumber, "")
            ' The copy starts again only while its source is missing, as when the media is taken
            ' out, and the start asks for the media. Any other error ends the copy here.
            If Not System.IO.Directory.Exists(SourcePath & "\" & Dir) Then GoTo 1
        End Try
    End Sub


#Region "Getting Drive Name"

    ''' <summary>
    ''' Returns the root, such as "E:\", of the first ready CD-ROM or removable drive labelled
    ''' ONLINE01, or "" when none is found. Fixed disks are never considered.
    ''' </summary>
    Public Function GetDriveName() As String
        Dim allDrives() As IO.DriveInfo = IO.DriveInfo.GetDrives()
        Dim d As IO.DriveInfo
        Dim DRVName As String = ""
        For Each d In allDrives
            If d.IsReady = True Then

                If d.DriveType = System.IO.DriveType.CDRom Or d.DriveType = System.IO.DriveType.Removable Then
                    If d.VolumeLabel = "ONLINE01" Then
                        DRVName = d.RootDirectory.ToString
                        Return DRVName
                    End If
                End If
            End If
        Next d
        Return DRVName
    End Function

#End Region


    ''' <summary>
    ''' Appends one line to ActivationErrLog.txt under TempPath. When trace text is passed, it takes
    ''' the trace's third line, drops its first seven characters and pulls out the number after
    ''' "vb:line". The entry is then prefixed as "&lt;number&gt;#  &lt;now&gt;#  text", with the
    ''' number empty when the trace has no line information. Every failure, including a trace of
    ''' fewer than three lines, is swallowed and the entry is lost, so logging never throws into the
    ''' caller.
    ''' </summary>
    Public Sub WriteLog(ByVal sText As String, Optional ByVal st As String = "")
        Try
            If st.Trim <> "" Then
                Dim ar() As String = st.Split(vbCrLf)
                st = ar(2).ToString.Substring(7, ar(2).ToString.Length - 7)
                sText = Regex.Match(st, "vb:line+\s+(?<line>\d+)", RegexOptions.IgnoreCase).Value.ToString.Replace("vb:line ", "") & "#  " & Date.Now.ToString & "#  " & sText
            End If
            Dim tw As TextWriter
            ' The folder is created only when the log file is missing. CreateDirectory does
            ' nothing if the folder already exists.
            If Not File.Exists(TempPath & "\ActivationErrLog.txt") Then
                Directory.CreateDirectory(TempPath)
                File.SetAttributes(TempPath, IO.FileAttributes.Normal)
            End If
            ' The writer is closed right after each line, so the file is not held open between
            ' calls.
            tw = File.AppendText(TempPath & "\ActivationErrLog.txt")
            tw.WriteLine(sText)
            tw.Flush()
            tw.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Encodes a file in place, but only when its path contains "info" in any letter case; other
    ''' paths return True untouched. The trimmed text becomes UTF-8 Base64, wrapped between two
    ''' fixed seven-character markers that DecryptData strips. Example: a file holding "ab" becomes
    ''' marker + "YWI=" + marker. While cmdstring is "upgrading", nothing is written and the
    ''' function ends with its default False.
    ''' </summary>
    Public Function EncryptData(ByVal XMLFilePath As String) As Boolean
        File.SetAttributes(XMLFilePath, IO.FileAttributes.Normal)
        If XMLFilePath.ToLower.Contains("info") = False Then
            Return True
        End If
        If cmdstring <> "upgrading" Then

            Try
                ' Trim drops leading and trailing whitespace, and DecryptData does not put it
                ' back.
                Dim sXMLData As String = File.ReadAllText(XMLFilePath).Trim
                Dim inputByteArray(sXMLData.Length) As Byte
                inputByteArray = Encoding.UTF8.GetBytes(sXMLData)
                Dim sEncrptdData As String = Convert.ToBase64String(inputByteArray)
                File.SetAttributes(XMLFilePath, IO.FileAttributes.Normal)
                File.WriteAllText(XMLFilePath, "G$H01L2" & sEncrptdData & "X#45YR0")
                Return True
            Catch ex As Exception
                Dim Err As Exception = ex
                Dim st As New StackTrace(Err, True)
                Dim currFrame As New StackFrame
                st.GetFrame(2)
                WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString & " : Linenumber = " & currFrame.GetFileLineNumber)
                Return False
            End Try
        End If

    End Function
    ''' <summary>
    ''' Decodes a file in place, using the same "info" path filter as EncryptData. It first
    ''' recreates missing product information from its backup. Text that already contains
    ''' "UsersAttribute" is taken as plain XML and encoded first, so a decoded file with that text
    ''' can be passed again without breaking the decode below. The markers are removed, the Base64
    ''' is turned back into UTF-8 text, and the result is saved through XmlDocument. On failure the
    ''' file is restored from backup, and the result of that restore is returned.
    ''' </summary>
    Public Function DecryptData(ByVal XMLFilePath As String) As Boolean
        If XMLFilePath.ToLower.Contains("info") = False Then
            Return True
        End If
        RestoreProductInfo()
        Try
            Dim sEncrptdData As String = File.ReadAllText(XMLFilePath)
            If sEncrptdData.Contains("UsersAttribute") Then
                EncryptData(XMLFilePath)
                sEncrptdData = File.ReadAllText(XMLFilePath)
            End If

            ' Substring(7, Length - 14) removes seven characters from each end, matching the
            ' markers EncryptData adds.
            sEncrptdData = sEncrptdData.Substring(7, sEncrptdData.Length - 14)
            Dim utf8Decoder As Decoder = New UTF8Encoding().GetDecoder()
            Dim inputByteArray() As Byte = Convert.FromBase64String(sEncrptdData)
            Dim charCount As Integer = utf8Decoder.GetCharCount(inputByteArray, 0, inputByteArray.Length)
            Dim inputCharArray(charCount) As Char
            utf8Decoder.GetChars(inputByteArray, 0, inputByteArray.Length, inputCharArray, 0)
            Dim sDecrptdData As String = New String(inputCharArray)
            File.SetAttributes(XMLFilePath, IO.FileAttributes.Normal)
            Dim doc As New XmlDocument
            ' Setting InnerXml parses the text, so text that is not well-formed XML throws and
            ' takes the restore path. Save then writes the document back out.
            doc.InnerXml = sDecrptdData
            doc.Save(XMLFilePath)
            Return True
        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & currFrame.GetMethod.Name.ToString)
            If OverWriteProductInfoIfCroupted(XMLFilePath) = False Then
                Return False
            Else
                Return True
            End If


        End Try
    End Function
#Region "Show Imag Of Coustomized"
    ''' <summary>
    ''' Shows the image in a borderless 474 by 99 window, centred and kept on top, and plays the
    ''' system asterisk sound. The window is modeless, nothing here closes it, and the caller gets
    ''' no reference to it.
    ''' </summary>
    Public Sub ShowMsg(ByRef Imag As Image)
        Dim frm As New Form
        With frm
            .AutoScaleMode = AutoScaleMode.None
            .ShowInTaskbar = False
            .ShowIcon = False
            .FormBorderStyle = FormBorderStyle.None
            .Width = 474
            .Height = 99
            .Name = "msgform"
            .BackgroundImage = Imag
            .BackgroundImageLayout = ImageLayout.Stretch
            .StartPosition = FormStartPosition.CenterScreen
            .TopMost = True
        End With

        System.Media.SystemSounds.Asterisk.Play()
        frm.Show()
    End Sub

#End Region


#Region "Check if software is Corrupted then reset with the road version.xml"

    ''' <summary>
    ''' Copies a file into the backup folder as &lt;name&gt;.bkp, replacing any older backup.
    ''' Example: "C:\App\ProductInfo.xml" with strProductInfoBkp "C:\Bk" gives
    ''' "C:\Bk\ProductInfo.bkp". A missing source does nothing. The file is copied in whatever state
    ''' it is in, encoded or not.
    ''' </summary>
    Public Sub TakeBackupofProductInfo(ByVal strOriginalFileName As String)

        WriteLog("Trying to get backup : " & strOriginalFileName, Environment.StackTrace)

        Dim newFileName As String = strOriginalFileName
        Dim orgFileName As String = strProductInfoBkp & "\" & strOriginalFileName.Substring(strOriginalFileName.LastIndexOf("\") + 1, strOriginalFileName.Length - (strOriginalFileName.LastIndexOf("\") + 1))
        ' The extension is cut at the last "." in the combined path. If no "." appears, Substring
        ' throws, and since this line is outside the Try the exception reaches the caller.
        orgFileName = orgFileName.Substring(0, orgFileName.LastIndexOf(".")) & ".bkp"
        Try
            If System.IO.File.Exists(newFileName) Then
                If System.IO.File.Exists(orgFileName) Then
                    System.IO.File.SetAttributes(orgFileName, IO.FileAttributes.Normal)
                End If
                System.IO.File.Copy(newFileName, orgFileName, True)
                WriteLog("Backup done : " & strOriginalFileName, Environment.StackTrace)
            End If
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the file at strProductInfoBkp over the given file, clearing the target's attributes
    ''' first. It then decodes the restored copy and waits half a second. Returns False when
    ''' strProductInfoBkp does not exist as a file or the copy fails.
    ''' </summary>
    Public Function OverWriteProductInfoIfCroupted(ByVal strOriginalFileName As String) As Boolean

        Dim newFileName As String = strOriginalFileName
        Dim orgFileName As String = strProductInfoBkp & "\" & strOriginalFileName.Substring(strOriginalFileName.LastIndexOf("\") + 1, strOriginalFileName.Length - (strOriginalFileName.LastIndexOf("\") + 1))
        orgFileName = orgFileName.Substring(0, orgFileName.LastIndexOf(".")) & ".bkp"

        Try
            WriteLog("Restoring croupted informations from backup for : " & strOriginalFileName, Environment.StackTrace)
            ' Here strProductInfoBkp is checked and copied as a file path.
            If System.IO.File.Exists(strProductInfoBkp) Then
                If System.IO.File.Exists(newFileName) Then
                    System.IO.File.SetAttributes(newFileName, IO.FileAttributes.Normal)
                End If
                System.IO.File.Copy(strProductInfoBkp, newFileName, True)
                WriteLog("Restoring of backup compelete : " & strOriginalFileName, Environment.StackTrace)
                DecryptData(newFileName)
                Threading.Thread.Sleep(500)
                Return True
            Else
                WriteLog("Not Restoring informations backup found.", Environment.StackTrace)
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the backup into place only when the backup exists and the product information file is
    ''' missing. Returns True after such a copy and False when the copy fails. When nothing needed
    ''' restoring, the function ends without a Return and gives its default False.
    ''' </summary>
    Public Function RestoreProductInfo() As Boolean
        Try
            If System.IO.File.Exists(strProductInfoBkp) Then

                If System.IO.File.Exists(strProductInfoPath) = False Then
                    WriteLog("Trying to Restore Products Information.", Environment.StackTrace)
                    Try
                        System.IO.File.Copy(strProductInfoBkp, strProductInfoPath, True)
                        WriteLog("Restore of Products Information complete.", Environment.StackTrace)
                        Return True
                    Catch ex As Exception
                        WriteLog("Restore of Products Information failed.", Environment.StackTrace)
                        Return False
                    End Try
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Looks up an embedded list of states and their cities. With "name" it returns every state
    ''' name, trimmed, in list order. With a state name it returns that state's cities split at
    ''' commas, and an unknown name returns Nothing. Example: "Goa" gives {"North Goa", "South
    ''' Goa"}. Because of On Error Resume Next, a failing step is skipped rather than raised.
    ''' </summary>
    Public Function GetStateNCities(ByVal strRqrd As String) As String()
        On Error Resume Next
        Dim statesXml As String = "<root><state name=""Andaman and Nicobar"" cities=""North and Middle Andaman,South Andaman,Nicobar"" /><state name=""Andhra Pradesh"" cities=""Adilabad,Anantapur,Chittoor,East Godavari,Guntur,Hyderabad,Kadapa,Karimnagar,Khammam,Krishna,Kurnool,Mahbubnagar,Medak,Nalgonda,Nellore,Nizamabad,Prakasam,Rangareddi,Srikakulam,Vishakhapatnam,Vizianagaram,Warangal,West Godavari"" /><state name=""Arunachal Pradesh"" cities=""Anjaw,Changlang,East Kameng,Lohit,Lower Subansiri,Papum Pare,Tirap,Dibang Valley,Upper Subansiri,West Kameng""/><state name=""Assam"" cities=""Barpeta,Bongaigaon,Cachar,Darrang,Dhemaji,Dhubri,Dibrugarh,Goalpara,Golaghat,Guwahati,Hailakandi,Jorhat,Karbi Anglong,Karimganj,Kokrajhar,Lakhimpur,Marigaon,Nagaon,Nalbari,North Cachar Hills,Sibsagar,Sonitpur,Tinsukia""/><state name=""Bihar"" cities=""Araria,Aurangabad,Banka,Begusarai,Bhagalpur,Bhojpur,Buxar,Darbhanga,Purba Champaran,Gaya,Gopalganj,Jamui,Jehanabad,Khagaria,Kishanganj,Kaimur,Katihar,Lakhisarai,Madhubani,Munger,Madhepura,Muzaffarpur,Nalanda,Nawada,Patna,Purnia,Rohtas,Saharsa,Samastipur,Sheohar,Sheikhpura,Saran,Sitamarhi,Supaul,Siwan,Vaishali,Pashchim Champaran"" /><state name=""Chandigarh"" cities=""Chandigarh"" /><state name=""Chhattisgarh"" cities=""Bastar,Bilaspur,Dantewada,Dhamtari,Durg,Jashpur,Janjgir-Champa,Korba,Koriya,Kanker,Kawardha,Mahasamund,Raigarh,Rajnandgaon,Raipur,Surguja"" /><state name=""Dadra and Nagar Haveli"" cities=""Dadra and Nagar Haveli"" /><state name=""Daman and Diu"" cities=""Diu,Daman"" /><state name=""Delhi"" cities=""Central Delhi,East Delhi,New Delhi,North Delhi,North East Delhi,North West Delhi,South Delhi,South West Delhi,West Delhi"" /><state name=""Goa"" cities=""North Goa,South Goa"" /><state name=""Gujarat"" cities=""Ahmedabad,Amreli District,Anand,Banaskantha,Bharuch,Bhavnagar,Dahod,The Dangs,Gandhinagar,Jamnagar,Junagadh,Kutch,Kheda,Mehsana,Narmada,Navsari,Patan,Panchmahal,Porbandar,Rajkot,Sabarkantha,Surendranagar,Surat,Vadodara,Valsad"" /><state name=""Haryana"" cities=""Ambala,Bhiwani,Faridabad,Fatehabad,Gurgaon,Hissar,Jhajjar,Jind,Karnal,Kaithal,Kurukshetra,Mahendragarh,Mewat,Panchkula,Panipat,Rewari,Rohtak,Sirsa,Sonepat,Yamuna Nagar,Palwal"" /><state name=""Himachal Pradesh"" cities=""Bilaspur,Chamba,Hamirpur,Kangra,Kinnaur,Kulu,Lahaul and Spiti,Mandi,Shimla,Sirmaur,Solan,Una"" /><state name=""Jammu and Kashmir"" cities=""Anantnag,Badgam,Bandipore,Baramula,Doda,Jammu,Kargil,Kathua,Kupwara,Leh,Poonch,Pulwama,Rajauri,Srinagar,Samba,Udhampur"" /><state name=""Jharkhand"" cities=""Bokaro,Chatra,Deoghar,Dhanbad,Dumka,Purba Singhbhum,Garhwa,Giridih,Godda,Gumla,Hazaribagh,Koderma,Lohardaga,Pakur,Palamu,Ranchi,Sahibganj,Seraikela and Kharsawan,Pashchim Singhbhum,Ramgarh"" /><state name=""Karnataka"" cities=""Bidar,Belgaum,Bijapur,Bagalkot,Bellary,Bangalore Rural District,Bangalore Urban District,Chamarajnagar,Chikmagalur,Chitradurga,Davanagere,Dharwad,Dakshina Kannada,Gadag,Gulbarga,Hassan,Haveri District,Kodagu,Kolar,Koppal,Mandya,Mysore,Raichur,Shimoga,Tumkur,Udupi,Uttara Kannada,Ramanagara,Chikballapur,Yadagiri"" /><state name=""Kerala"" cities=""Alappuzha,Ernakulam,Idukki,Kollam,Kannur,Kasaragod,Kottayam,Kozhikode,Malappuram,Palakkad,Pathanamthitta,Thrissur,Thiruvananthapuram,Wayanad"" /><state name=""Lakshadweep"" cities=""Lakshadweep"" /><state name=""Madhya Pradesh"" cities=""Alirajpur,Anuppur,Ashok Nagar,Balaghat,Barwani,Betul,Bhind,Bhopal,Burhanpur,Chhatarpur,Chhindwara,Damoh,Datia,Dewas,Dhar,Dindori,Guna,Gwalior,Harda,Hoshangabad,Indore,Jabalpur,Jhabua,Katni,Khandwa,Khargone,Mandla,Mandsaur,Morena,Narsinghpur,Neemuch,Panna,Rewa,Rajgarh,Ratlam,Raisen,Sagar,Satna,Sehore,Seoni,Shahdol,Shajapur,Sheopur,Shivpuri,Sidhi,Singrauli,Tikamgarh,Ujjain,Umaria,Vidisha"" /><state name=""Maharashtra"" cities=""Ahmednagar,Akola,Amrawati,Aurangabad,Bhandara,Beed,Buldhana,Chandrapur,Dhule,Gadchiroli,Gondiya,Hingoli,Jalgaon,Jalna,Kolhapur,Latur,Mumbai City,Mumbai suburban,Nandurbar,Nanded,Nagpur,Nashik,Osmanabad,Parbhani,Pune,Raigad,Ratnagiri,Sindhudurg,Sangli,Solapur,Satara,Thane,Wardha,Washim,Yavatmal"" /><state name=""Manipur"" cities=""Bishnupur,Churachandpur,Chandel,Imphal East,Senapati,Tamenglong,Thoubal,Ukhrul,Imphal West"" /><state name=""Meghalaya"" cities=""East Garo Hills,East Khasi Hills,Jaintia Hills,Ri-Bhoi,South Garo Hills,West Garo Hills,West Khasi Hills"" /><state name=""Mizoram"" cities=""Aizawl,Champhai,Kolasib,Lawngtlai,Lunglei,Mamit,Saiha,Serchhip"" /><state name=""Nagaland"" cities=""Dimapur,Kohima,Mokokchung,Mon,Phek,Tuensang,Wokha,Zunheboto"" /><state name=""Orissa"" cities=""Angul,Boudh,Bhadrak,Bolangir,Bargarh,Baleswar,Cuttack,Debagarh,Dhenkanal,Ganjam,Gajapati,Jharsuguda,Jajapur,Jagatsinghpur,Khordha,Kendujhar,Kalahandi,Kandhamal,Koraput,Kendrapara,Malkangiri,Mayurbhanj,Nabarangpur,Nuapada,Nayagarh,Puri,Rayagada,Sambalpur,Subarnapur,Sundargarh"" /><state name=""Puducherry"" cities=""Karaikal,Mahe,Puducherry,Yanam"" /><state name=""Punjab"" cities=""Amritsar,Bathinda,Firozpur,Faridkot,Fatehgarh Sahib,Gurdaspur,Hoshiarpur,Jalandhar,Kapurthala,Ludhiana,Mansa,Moga,Mukatsar,Nawan Shehar,Patiala,Rupnagar,Sangrur"" /><state name=""Rajasthan"" cities=""Ajmer,Alwar,Bikaner,Barmer,Banswara,Bharatpur,Baran,Bundi,Bhilwara,Churu,Chittorgarh,Dausa,Dholpur,Dungapur,Ganganagar,Hanumangarh,Juhnjhunun,Jalore,Jodhpur,Jaipur,Jaisalmer,Jhalawar,Karauli,Kota,Nagaur,Pali,Pratapgarh,Rajsamand,Sikar,Sawai Madhopur,Sirohi,Tonk,Udaipur"" /><state name=""Sikkim"" cities=""East Sikkim,North Sikkim,South Sikkim,West Sikkim"" /><state name=""Tamil Nadu"" cities=""Ariyalur,Chennai,Coimbatore,Cuddalore,Dharmapuri,Dindigul,Erode,Kanchipuram,Kanyakumari,Karur,Madurai,Nagapattinam,The Nilgiris,Namakkal,Perambalur,Pudukkottai,Ramanathapuram,Salem,Sivagangai,Tiruppur,Tiruchirappalli,Theni,Tirunelveli,Thanjavur,Thoothukudi,Thiruvallur,Thiruvarur,Tiruvannamalai,Vellore,Villupuram"" /><state name=""Tripura"" cities=""Dhalai,North Tripura,South Tripura,West Tripura"" /><state name=""Uttarakhand"" cities=""Almora,Bageshwar,Chamoli,Champawat,Dehradun,Haridwar,Nainital,Pauri Garhwal,Pithoragharh,Rudraprayag,Tehri Garhwal,Udham Singh Nagar,Uttarkashi"" /><state name=""Uttar Pradesh"" cities=""Agra,Allahabad,Aligarh,Ambedkar Nagar,Auraiya,Azamgarh,Barabanki,Badaun,Bagpat,Bahraich,Bijnor,Ballia,Banda,Balrampur,Bareilly,Basti,Bulandshahr,Chandauli,Chitrakoot,Deoria,Etah,Kanshiram Nagar,Etawah,Firozabad,Farrukhabad,Fatehpur,Faizabad,Gautam Buddha Nagar,Gonda,Ghazipur,Gorkakhpur,Ghaziabad,Hamirpur,Hardoi,Mahamaya Nagar,Jhansi,Jalaun,Jyotiba Phule Nagar,Jaunpur District,Kanpur Dehat,Kannauj,Kanpur Nagar,Kaushambi,Kushinagar,Lalitpur,Lakhimpur Kheri,Lucknow,Mau,Meerut,Maharajganj,Mahoba,Mirzapur,Moradabad,Mainpuri,Mathura,Muzaffarnagar,Noida,Pilibhit,Pratapgarh,Rampur,Rae Bareli,Saharanpur,Sitapur,Shahjahanpur,Sant Kabir Nagar,Siddharthnagar,Sonbhadra,Sant Ravidas Nagar,Sultanpur,Shravasti,Unnao,Varanasi"" /><state name=""West Bengal"" cities=""Birbhum,Bankura,Bardhaman,Darjeeling,Dakshin Dinajpur,Hooghly,Howrah,Jalpaiguri,Cooch Behar,Kolkata,Malda,Midnapore,Murshidabad,Nadia,North 24 Parganas,South 24 Parganas,Purulia,Uttar Dinajpur"" /><state name=""Telangana"" cities=""Adilabad,Karimnagar,Khammam,Mahabubnagar,Miryalaguda,Nalgonda,Nizamabad,Ramagundam,Siddipet,Suryapet,Warangal"" /></root>"
        Dim xmldoc As New XmlDocument
        ' A fragment lets the whole markup string be parsed and attached as the document's root
        ' element.
        Dim docFrag As XmlDocumentFragment = xmldoc.CreateDocumentFragment()
        docFrag.InnerXml = statesXml
        Dim nlist As XmlNodeList
        xmldoc.AppendChild(docFrag)
        If strRqrd = "name" Then
            nlist = xmldoc.SelectNodes("//root/state")
            Dim names As String = ""
            For Each xn As XmlNode In nlist
                names += xn.Attributes("name").Value.Trim & ","
            Next
            ' Removes the trailing comma added after the last name before splitting.
            names = names.Substring(0, names.Length - 1)
            Return names.Split(",")
        Else
            ' The name must match exactly, including case and spacing, and is pasted inside single
            ' quotes in the XPath.
            nlist = xmldoc.SelectNodes("//root/state[@name='" & strRqrd & "']")
            For Each xn As XmlNode In nlist
                Return xn.Attributes("cities").InnerText.Split(",")
            Next
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Always returns True; nothing is checked.
    ''' </summary>
    Public Function CheckUserUpdatedInfo() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the serialization code shown on the form from CRYPTO and the machine address.
    ''' CRYPTO.ResetControlFile runs first, then a 19-character buffer is passed to
    ''' CRYPTO.GetEncryptedInfo. The buffer is uppercased and split at "-" into part1, and part1(1)
    ''' is split at spaces into part2. The machine address, or random digits when none is found, is
    ''' cut into macpart1 to macpart3, and both labels are set from decryptedserialcode. The form
    ''' updates have no Try, so a missing fEval or a buffer without "-" throws to the caller.
    ''' </summary>
    Public Sub ResetSerialNumber()
        WriteLog("Trying to reset serialization code.", Environment.StackTrace)
        Dim vbret As Short = 0
        Dim strtempscode As String
        Dim lStartPos As Long


        CRYPTO.ResetControlFile()
        strtempscode = Space(19)
        vbret = CRYPTO.GetEncryptedInfo(strtempscode)
        Dim strscode As String

        Try
            Machinemacaddress = StrReverse(CryptoCls.GetMACAddress(""))
        Catch ex As Exception
            Dim Err As Exception = ex
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & Err.StackTrace.ToString, "")
        End Try

        If Len(Machinemacaddress) = 0 Then
            ' When no address is found, "5" plus 13 random digits is used, 14 characters in all.
            ' For example, "50381729461205" gives macpart1 "5038", macpart2 "1729" and macpart3
            ' "4612". Randomize seeds from the timer, so each run draws different digits.
            Randomize()
            Dim tmpString As String = "5"
            For found = 0 To 12
                Dim num As Integer
                num = Int(Rnd() * 10)
                tmpString = tmpString & num
            Next
            Machinemacaddress = tmpString
        End If
        strtempscode = UCase(strtempscode)
        part1 = strtempscode.Split("-")
        part2 = part1(1).Split(" ")
        macpart1 = Machinemacaddress.Substring(0, 4)
        macpart2 = Machinemacaddress.Substring(4, 4)
        macpart3 = Machinemacaddress.Substring(8, 4)

        fEval.lblKeyEntered1.Text = cdKey
        fEval.lblKeyEntered2.Text = cdKey
        fEval.lblSerializationCode1.Text = decryptedserialcode()
        fEval.lblSerializationCode2.Text = decryptedserialcode()
        strscode = fEval.lblSerializationCode1.Text
        WriteLog("Reset serialization code complete.", Environment.StackTrace)
    End Sub

    ''' <summary>
    ''' Decides whether a serialization code belongs to this machine and returns "Matched" or "Not
    ''' Matched". First, the address embedded in the code, as extracted by GetSerialKey, is compared
    ''' with the machine address. If that fails, any of these still gives "Matched": a random
    ''' address, a SysID in product information equal to the stored processor id, or netDisable
    ''' being True. A code in the wrong shape makes GetSerialKey throw, and that exception is not
    ''' caught here.
    ''' </summary>
    Public Function MatchSerializationCodeWithMachine(ByVal strSrlzationCode As String) As String
        Dim FalseAdd As Boolean = False
        Try
            If strSrlzationCode.Trim <> "" Then
                Machinemacaddress = StrReverse(CryptoCls.GetMACAddress(strSrlzationCode))
            Else
                Machinemacaddress = StrReverse(CryptoCls.GetMACAddress(""))
            End If
            WriteLog("Normally address")
        Catch ex As Exception
            Dim Err As Exception = ex
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & Err.StackTrace.ToString)
        End Try
        If Len(Machinemacaddress) = 0 Then
            ' This is the same random address as in ResetSerialNumber. FalseAdd records that it
            ' was used.
            Randomize()
            Dim tmpString As String = "5"
            For found = 0 To 12
                Dim num As Integer
                num = Int(Rnd() * 10)
                tmpString = tmpString & num
            Next
            Machinemacaddress = tmpString
            WriteLog("Randum address")
            FalseAdd = True
        End If
        WriteLog("Address : " & Machinemacaddress & " - SCod : " & GetSerialKey(strSrlzationCode))
        ' The comparison is exact, so the address must be exactly the 12 characters GetSerialKey
        ' extracts.
        If Machinemacaddress = GetSerialKey(strSrlzationCode) Then
            WriteLog("Address Matched")
            Return "Matched"
        Else
            ' A random address is 14 characters long, so it can never equal the 12 extracted
            ' characters. Such a code is accepted outright.
            If FalseAdd Then
                WriteLog("Randum Matched")
                Return "Matched"
            End If
            ' The SysID written by Check_N_Update_ProductInformationXML is compared, ignoring
            ' case, with the processor id stored by getmasterinformation.
            Dim strSysId As String = GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products", "SysID")
            If strSysId.Trim.ToUpper = GetInfoNodeOtherInfoXML(strUserInformationPath, "//UserRegistrationInfo", "GetProcessorId").Trim.ToUpper Then
                WriteLog("Process ID Matched")
                Return "Matched"
            End If

            If netDisable = False Then
                WriteLog("Net Not Disabled")
                Return "Not Matched"
            Else
                Return "Matched"
            End If
        End If
    End Function

    ''' <summary>
    ''' Extracts the 12 address characters that decryptedserialcode wove into a code. It takes,
    ''' 1-based: characters 1-3 of group 3 and 2 of group 4; then 4 of group 4 and 1-3 of group 5;
    ''' then 1 and 3 of group 1 and 1 and 3 of group 2. Example: "9A0B-1C2D-123E-F4G5-678H" gives
    ''' "1234" + "5678" + "9012" = "123456789012", the macpart1, macpart2 and macpart3 it was built
    ''' from. A code with fewer than five groups, or with groups too short, throws.
    ''' </summary>
    Public Function GetSerialKey(ByVal sKey As String) As String

        Dim splitCDKey() As String
        splitCDKey = sKey.Split("-")
        Dim strperm, strcomb, strrand, strmsc As String
        Dim csKey As String
        strperm = ""
        strcomb = ""
        strrand = ""
        strmsc = ""
        strperm = Trim(splitCDKey(2).Substring(0, 1)) + Trim(splitCDKey(2).Substring(1, 1)) + Trim(splitCDKey(2).Substring(2, 1)) + Trim(splitCDKey(3).Substring(1, 1))
        strcomb = Trim(splitCDKey(3).Substring(3, 1)) + Trim(splitCDKey(4).Substring(0, 1)) + Trim(splitCDKey(4).Substring(1, 1)) + Trim(splitCDKey(4).Substring(2, 1))
        strrand = Trim(splitCDKey(0).Substring(0, 1)) + Trim(splitCDKey(0).Substring(2, 1)) + Trim(splitCDKey(1).Substring(0, 1)) + Trim(splitCDKey(1).Substring(2, 1))
        If splitCDKey(1).Length = 4 Then
            strmsc = Trim(splitCDKey(0).Substring(1, 1)) + Trim(splitCDKey(0).Substring(3, 1)) + Trim(splitCDKey(1).Substring(1, 1)) + Trim(splitCDKey(1).Substring(3, 1))
        Else
            strmsc = Trim(splitCDKey(0).Substring(1, 1)) + Trim(splitCDKey(0).Substring(3, 1)) + Trim(splitCDKey(1).Substring(1, 1))
        End If
        If splitCDKey(4).Length = 4 Then
            strmsc = Trim(splitCDKey(2).Substring(3, 1)) + Trim(splitCDKey(3).Substring(0, 1)) + Trim(splitCDKey(3).Substring(2, 1)) + Trim(splitCDKey(4).Substring(3, 1))
        Else
            strmsc = Trim(splitCDKey(2).Substring(3, 1)) + Trim(splitCDKey(3).Substring(0, 1)) + Trim(splitCDKey(3).Substring(2, 1))
        End If
        csKey = strperm & strcomb & strrand
        csKey = Trim(csKey)
        Return csKey
    End Function

    ''' <summary>
    ''' Works like ResetSerialNumber, but reads the serialization code from product information. The
    ''' code comes from the scode attribute of the CDAttributes element whose PrdctCode is
    ''' MasterCDKey, so DecodeSftKey must have set MasterCDKey first. It fills part1, part2 and the
    ''' macpart fields, then runs decryptedserialcode. Any failure, such as a missing scode value,
    ''' is logged.
    ''' </summary>
    Public Sub SetSerialNumber()
        Try
            WriteLog("Trying to set values in Crypto", Environment.StackTrace)
            Dim strscode As String = GetInfoNodeOtherInfoXML(strProductInfoPath, "//CDAttributes[@PrdctCode='" & MasterCDKey & "']", "scode")
            Dim strDeviceSerialNumber As String
            Try
                Machinemacaddress = StrReverse(CryptoCls.GetMACAddress(""))
            Catch ex As Exception
                WriteLog("Error = " & ex.Message.ToString & " : Methodname = " & ex.StackTrace.ToString)
            End Try
            If Len(Machinemacaddress) = 0 Then
                Randomize()
                Dim tmpString As String = "5"
                For found = 0 To 12
                    Dim num As Integer
                    num = Int(Rnd() * 10)
                    tmpString = tmpString & num
                Next
                Machinemacaddress = tmpString
            End If
            strscode = UCase(strscode)
            part1 = strscode.Split("-")
            part2 = part1(1).Split(" ")
            macpart1 = Machinemacaddress.Substring(0, 4)
            macpart2 = Machinemacaddress.Substring(4, 4)
            macpart3 = Machinemacaddress.Substring(8, 4)
            WriteLog("Values set in Crypto", Environment.StackTrace)
            decryptedserialcode()
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the displayed code by interleaving part1 and the macpart fields into five groups of
    ''' four; the second group has three characters when part1(0) has three. Example: part1 "ABCD"
    ''' and "EFGH" with macpart1 "1234", macpart2 "5678" and macpart3 "9012" give
    ''' "9A0B-1C2D-123E-F4G5-678H". GetSerialKey recovers "123456789012" from that result, so the
    ''' two methods must change together. Returns "" when part2(0) has fewer than three characters
    ''' or any piece is too short. With no declared return type the result is an Object.
    ''' </summary>
    Public Function decryptedserialcode()
        Try
            Dim strnewscode As String
            WriteLog("Trying to decrypting values.", Environment.StackTrace)
            If Len(part2(0)) < 3 Then
                Throw New Exception
            Else
                strnewscode = macpart3.Substring(0, 1)
                strnewscode = strnewscode & part1(0).Substring(0, 1)
                strnewscode = strnewscode & macpart3.Substring(1, 1)
                strnewscode = strnewscode & part1(0).Substring(1, 1)
                strnewscode = strnewscode & "-"
                strnewscode = strnewscode & macpart3.Substring(2, 1)
                strnewscode = strnewscode & part1(0).Substring(2, 1)
                strnewscode = strnewscode & macpart3.Substring(3, 1)
                ' Only a four-character first part adds its fourth character.
                If Len(part1(0)) >= 4 Then
                    strnewscode = strnewscode & part1(0).Substring(3, 1)
                Else
                End If
                strnewscode = strnewscode & "-"
                strnewscode = strnewscode & macpart1.Substring(0, 1)
                strnewscode = strnewscode & macpart1.Substring(1, 1)
                strnewscode = strnewscode & macpart1.Substring(2, 1)
                strnewscode = strnewscode & part1(1).Substring(0, 1)
                strnewscode = strnewscode & "-"
                strnewscode = strnewscode & part1(1).Substring(1, 1)
                strnewscode = strnewscode & macpart1.Substring(3, 1)
                strnewscode = strnewscode & part1(1).Substring(2, 1)
                strnewscode = strnewscode & macpart2.Substring(0, 1)
                strnewscode = strnewscode & "-"
                strnewscode = strnewscode & macpart2.Substring(1, 1)
                strnewscode = strnewscode & macpart2.Substring(2, 1)
                strnewscode = strnewscode & macpart2.Substring(3, 1)
                strnewscode = strnewscode & part1(1).Substring(3, 1)
                Return strnewscode
            End If
        Catch ex As Exception
            Dim Err As Exception = ex
            Dim st As New StackTrace(Err, True)
            Dim currFrame As New StackFrame
            st.GetFrame(2)
            WriteLog("Error = " & Err.Message.ToString & " : Methodname = " & Err.StackTrace.ToString, "")
            Return ""
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Checks the trial period. Returns Nothing when TrialDays is 0, and "Demo Expired" once the
    ''' trial has ended. For a product of type Demo still in its trial it returns what
    ''' GetEvluationRemainingDaysLeft gives; any other type counts as expired. The state lives in
    ''' two marker files in the startup folder: oldt.inf holds the start date, and OleTxOl.tlb
    ''' exists once the trial has ended. Expiry is also recorded in the search index, and TrialDays
    ''' in product information is set to 0. On Error Resume Next skips each failing statement, so a
    ''' failed step never stops the check.
    ''' </summary>
    Public Function CheckValidDemoPeriod() As String
        On Error Resume Next

        If TrialDays = 0 Then
            Exit Function
        End If


        WriteLog("Trying to check valid demo period.", Environment.StackTrace)
        Dim sysroot As String = System.Environment.GetEnvironmentVariable("windir")
        If sysroot.Trim = "" Then
            Dim allDrives() As IO.DriveInfo = IO.DriveInfo.GetDrives()
            Dim d As IO.DriveInfo
            Dim DRVName As String = ""
            For Each d In allDrives
                If d.IsReady = True Then

                    If d.DriveType = System.IO.DriveType.Fixed Then
                        If IO.Directory.Exists(d.RootDirectory.ToString & "\windows\system32") Then
                            sysroot = d.RootDirectory.ToString & "\windows\system32"
                            Exit For
                        End If
                    End If
                End If
            Next d
        End If
        ' Whatever folder the search above found, the marker files are kept in the application's
        ' startup folder.
        sysroot = System.Windows.Forms.Application.StartupPath ' Replace C:\\Windows\ system32
        Dim firstlib As String = ""
        Dim secondlib As String = ""
        Dim Firstdate As Date = Nothing
        Dim Seconddate As Date = Nothing
        ' When OleTxOl.tlb exists, the result is always "Demo Expired". Either it returns
        ' directly, or it falls through into L0, which records the expiry first.
        If IO.File.Exists(sysroot & "\OleTxOl.tlb") Then
            If Srch4Demo().Trim = "DemoExpired" Then
                WriteLog("100006 Demo Expired", Environment.StackTrace)
                GoTo Expired
            End If
        Else
            GoTo CreateNew
        End If


' Expiry path: removes demo entries from the index and creates OleTxOl.tlb with today's date if it
' is missing. It then adds a DemoExpired entry, sets TrialDays to 0 in product information, and
' falls through to Expired.
L0:
        DeleteDemoRecords()
        If IO.File.Exists(sysroot & "\OleTxOl.tlb") = False Then
            IO.File.WriteAllText(sysroot & "\OleTxOl.tlb", Date.Now.Date.ToString("dd-MM-yyyy"))
            EncryptData(sysroot & "\OleTxOl.tlb")
        End If
        WriteLog("Trying to update database 1", Environment.StackTrace)
        indexDemoDocs("DemoExpired")
        WriteLog("database updation complete 1", Environment.StackTrace)
        UpdateUserOtherXML(strProductInfoPath, "//Products", "TrialDays", "0")
Expired:
        Return "Demo Expired"

        'Check if oldt.inf and OleTxOl.tlb are found in the application folder
CreateNew:

        If Srch4Demo() = "DemoExpired" Then
            WriteLog("100007 Demo Expired", Environment.StackTrace)
            GoTo L0
        End If

        ' On a first run, oldt.inf is created with "Demo:" and today's date as dd-MM-yyyy and
        ' hidden, and the same text is added to the index.
        If IO.File.Exists(sysroot & "\oldt.inf") = False Then
            IO.File.WriteAllText(sysroot & "\oldt.inf", "Demo:" & Date.Now.Date.ToString("dd-MM-yyyy"))
            WriteLog("100009 Created", Environment.StackTrace)
            EncryptData(sysroot & "\oldt.inf")
            WriteLog("100009 Encrypted", Environment.StackTrace)
            IO.File.SetAttributes(sysroot & "\oldt.inf", System.IO.FileAttributes.Hidden)
            indexDemoDocs("Demo:" & Date.Now.Date.ToString("dd-MM-yyyy"))
            WriteLog("100009 Inserted", Environment.StackTrace)
        End If


        If IO.File.Exists(sysroot & "\oldt.inf") Then
            WriteLog("100009 Found", Environment.StackTrace)
            DecryptData(sysroot & "\oldt.inf")
            WriteLog("100009 Dcrypted", Environment.StackTrace)
            secondlib = IO.File.ReadAllText(sysroot & "\oldt.inf")
            secondlib = secondlib.Replace("Demo:", "")
            EncryptData(sysroot & "\oldt.inf")
            ' Parses the start date after removing "Demo:". This works both for "Demo:01-03-2024"
            ' and for "01-03-2024:20" as written by GetEvluationRemainingDaysLeft, because the
            ' year is the four characters after the last "-". If the text cannot be parsed, as
            ' with "Demo Expired", Firstdate keeps its initial value of 1 January 0001. The span
            ' below then exceeds any trial length, which leads to expiry.
            Firstdate = New Date(secondlib.Substring(secondlib.LastIndexOf("-") + 1, 4), secondlib.Substring(secondlib.IndexOf("-") + 1, secondlib.LastIndexOf("-") - (secondlib.IndexOf("-") + 1)), secondlib.Substring(0, secondlib.IndexOf("-")))
            WriteLog("100009b Index Found : " & Firstdate, Environment.StackTrace)
        End If

        WriteLog("100009c Index Found : " & Seconddate.Subtract(Firstdate).Days.ToString, Environment.StackTrace)

        If Seconddate.Subtract(Firstdate).Days > 0 Then
            WriteLog("1 Found : " & Seconddate.ToString, Environment.StackTrace)
            WriteLog("2 Found : " & Firstdate.ToString, Environment.StackTrace)
            WriteLog("100009 Index and FDate Mismatch", Environment.StackTrace)
            GoTo L0
        End If

        Dim CurrDate As New Date
        CurrDate = Now.Date
        Dim spanDays As TimeSpan = CurrDate.Subtract(Firstdate)
        WriteLog("Span : " & spanDays.Days & " Trial : " & TrialDays, Environment.StackTrace)

        ' The trial expires when more days have passed than it allows, or when the start date lies
        ' in the future. Example: with start 01-03-2024 and TrialDays 30, the span on 15-03-2024
        ' is 14 and the check continues; on 05-04-2024 it is 35 and the trial ends.
        If spanDays.Days > TrialDays Then
            GoTo L0
        ElseIf spanDays.Days < 0 Then
            GoTo L0
        End If

        WriteLog("Checking database for demo users.", Environment.StackTrace)
        firstlib = Srch4Demo()
        WriteLog("Checking database for demo users complete.", Environment.StackTrace)
        WriteLog("Value found as demo user : " & firstlib, Environment.StackTrace)

        If firstlib = "Demo Expired" Then
            GoTo Rtn
        End If

        WriteLog("Trying to get Demo Value from PInfo : " & firstlib, Environment.StackTrace)
        ' Only a product whose sUserType is "Demo" has its remaining days worked out; any other
        ' type is treated as expired.
        Dim strProductTyp As String = GetInfoNodeOtherInfoXML(strProductInfoPath, "/Products", "sUserType")
        If strProductTyp = "Demo" Then
            WriteLog("PInfo returns : " & firstlib, Environment.StackTrace)
            firstlib = GetEvluationRemainingDaysLeft(sysroot)
        Else
            WriteLog("PInfo returns : " & firstlib, Environment.StackTrace)
            firstlib = "Demo Expired"
        End If

        ' On expiry, both marker files are created if missing, an empty DemoPeriod is passed to
        ' UpdateUserRegInfoXML, and the expiry is added to the index.
        If firstlib = "Demo Expired" Then
            WriteLog("Found demo expired", Environment.StackTrace)
            WriteLog("Trying to set attribut 1", Environment.StackTrace)
            If IO.File.Exists(sysroot & "\oldt.inf") = False Then
                IO.File.WriteAllText(sysroot & "\oldt.inf", "Demo Expired")
                EncryptData(sysroot & "\oldt.inf")
            End If
            WriteLog("Trying to cretae 1", Environment.StackTrace)
            If IO.File.Exists(sysroot & "\OleTxOl.tlb") = False Then
                IO.File.WriteAllText(sysroot & "\OleTxOl.tlb", Date.Now.Date.ToString("dd-MM-yyyy"))
                EncryptData(sysroot & "\OleTxOl.tlb")
            End If

            UpdateUserRegInfoXML("DemoPeriod", "")
            WriteLog("Trying to update database 1", Environment.StackTrace)
            indexDemoDocs("Demo Expired")
            WriteLog("database updation complete 1", Environment.StackTrace)
        End If

        WriteLog("Trying to set attribut 2 ", Environment.StackTrace)
        ' OleTxOl.tlb is hidden on every path that reaches here. If the file does not exist, the
        ' error is skipped.
        IO.File.SetAttributes(sysroot & "\OleTxOl.tlb", System.IO.FileAttributes.Hidden)

        WriteLog("Trying to set attribut 2", Environment.StackTrace)
        IO.File.SetAttributes("Attributes set properly on both files", System.IO.FileAttributes.Hidden)

Rtn:
        WriteLog("Demo returning : " & firstlib, Environment.StackTrace)
        Return firstlib
    End Function

    ''' <summary>
    ''' Sends a request to the URL in the ConnectionCheckUrl setting and returns True only when a
    ''' response arrives. Timeouts, name-resolution failures and HTTP error statuses, which
    ''' GetResponse raises as WebException, all return False. The response is closed at once, so no
    ''' body is read.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        Dim Req As System.Net.WebRequest = System.Net.WebRequest.Create(My.Settings.ConnectionCheckUrl)
        Dim Resp As System.Net.WebResponse

        Try
            Resp = Req.GetResponse()
            Resp.Close()
            Req = Nothing
            Return True
        Catch ex As Exception
            Resp = Nothing
            Req = Nothing
            Return False
        End Try
    End Function

#Region "Get Remaining or Finished Days Left"

    ''' <summary>
    ''' Works out and stores the remaining trial days from oldt.inf in the given folder; On Error
    ''' Resume Next skips any failing statement. Several cases return "Demo Expired" and set
    ''' TrialDays and DemoPeriod in product information to "0" and "": OleTxOl.tlb exists, oldt.inf
    ''' holds "Demo Expired", the start date is in the future, or more days have passed than
    ''' TrialDays. A missing oldt.inf is created with today's date and TrialDays, and "" is
    ''' returned. Otherwise the file is rewritten as "&lt;start date&gt;:&lt;days left&gt;",
    ''' TrialDays is lowered to the days left, and "" is returned. Example: TrialDays 30, file
    ''' "Demo:01-03-2024", today 11-03-2024. The span is 10, the file becomes "01-03-2024:20", and
    ''' TrialDays becomes 20.
    ''' </summary>
    Public Function GetEvluationRemainingDaysLeft(ByVal windir As String) As String

        On Error Resume Next
        WriteLog("100001", Environment.StackTrace)

        If IO.File.Exists(windir & "\OleTxOl.tlb") Then
            WriteLog("100002", Environment.StackTrace)
            IO.File.WriteAllText(windir & "\oldt.inf", "Demo Expired")
            WriteLog("100003", Environment.StackTrace)
            EncryptData(windir & "\oldt.inf")
            WriteLog("100004", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
            WriteLog("100005", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
            WriteLog("100006", Environment.StackTrace)
            Return "Demo Expired"
        End If
        WriteLog("100007", Environment.StackTrace)
        If IO.File.Exists(windir & "\oldt.inf") = False Then
            WriteLog("100008", Environment.StackTrace)
            IO.File.WriteAllText(windir & "\oldt.inf", Date.Now.Date.ToString("dd-MM-yyyy") & ":" & TrialDays)
            WriteLog("100009", Environment.StackTrace)
            EncryptData(windir & "\oldt.inf")
            WriteLog("100010", Environment.StackTrace)
            IO.File.SetAttributes(windir & "\oldt.inf", System.IO.FileAttributes.Hidden)
            WriteLog("100011", Environment.StackTrace)
            Return ""
        End If
        WriteLog("100012", Environment.StackTrace)
        If IO.File.ReadAllText(windir & "\oldt.inf") = "Demo Expired" Then
            WriteLog("100013", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
            WriteLog("100014", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
            WriteLog("100015", Environment.StackTrace)
            Return "Demo Expired"
        End If
        WriteLog("100016", Environment.StackTrace)
        DecryptData(windir & "\oldt.inf")
        WriteLog("100017", Environment.StackTrace)
        Dim tstr As Object = IO.File.ReadAllText(windir & "\oldt.inf")
        WriteLog("100018", Environment.StackTrace)
        tstr = tstr.ToString.Replace("Demo:", "")
        WriteLog("100019", Environment.StackTrace)
        EncryptData(windir & "\oldt.inf")
        WriteLog("100020", Environment.StackTrace)
        Dim curDate As New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
        WriteLog("100021", Environment.StackTrace)
        ' Uses the same d-M-yyyy parsing as elsewhere, with the year taken from the four
        ' characters after the last "-".
        Dim usrDate As New Date((tstr.Substring(tstr.LastIndexOf("-") + 1, 4)), (tstr.Substring(tstr.IndexOf("-") + 1, tstr.LastIndexOf("-") - (tstr.IndexOf("-") + 1))), (tstr.Substring(0, tstr.IndexOf("-"))))
        WriteLog("100022", Environment.StackTrace)
        Dim spanDays As TimeSpan = Now.Date.Subtract(usrDate)
        WriteLog("100023", Environment.StackTrace)
        If spanDays.Days < 0 Then
            WriteLog("100024", Environment.StackTrace)
            Return "Demo Expired"
        End If
        WriteLog("100025", Environment.StackTrace)
        ' Past the trial, oldt.inf is overwritten with the expiry text and OleTxOl.tlb is written
        ' with today's date. Later checks then stop at their first test.
        If spanDays.Days > TrialDays Then
            WriteLog("100026", Environment.StackTrace)
            IO.File.WriteAllText(windir & "\oldt.inf", "Demo Expired")
            WriteLog("100027", Environment.StackTrace)
            EncryptData(windir & "\oldt.inf")
            WriteLog("100028", Environment.StackTrace)
            IO.File.WriteAllText(windir & "\OleTxOl.tlb", Now.Date.ToString("dd-MM-yyyy"))
            WriteLog("100029", Environment.StackTrace)
            EncryptData(windir & "\OleTxOl.tlb")
            WriteLog("100030", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
            WriteLog("100031", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
            WriteLog("100032", Environment.StackTrace)
            Return "Demo Expired"
        End If
        WriteLog("100033", Environment.StackTrace)
        DecryptData(windir & "\oldt.inf")
        WriteLog("100034", Environment.StackTrace)
        Dim tstr1 As Object = IO.File.ReadAllText(windir & "\oldt.inf")
        WriteLog("100035", Environment.StackTrace)
        tstr1 = tstr1.ToString.Replace("Demo:", "")
        WriteLog("100036", Environment.StackTrace)
        ' tstr2 is the text after the first ":". With no ":", IndexOf gives -1 and tstr2 becomes
        ' the whole text.
        Dim tstr2 As String = tstr1.ToString.Substring(tstr1.ToString.IndexOf(":") + 1, tstr1.ToString.Length - (tstr1.ToString.IndexOf(":") + 1))
        WriteLog("100037", Environment.StackTrace)
        ' With no ":" this Substring gets a length of -1 and throws. The error is skipped and
        ' tstr1 keeps the date text, which is how "01-03-2024" becomes "01-03-2024:20".
        tstr1 = tstr1.ToString.Substring(0, tstr1.ToString.LastIndexOf(":"))
        WriteLog("100038", Environment.StackTrace)
        If TrialDays < (TrialDays - spanDays.Days) Then
            WriteLog("100039", Environment.StackTrace)
            WriteLog(CInt(tstr2) & "<" & (TrialDays - spanDays.Days), Environment.StackTrace)
            WriteLog("100039a", Environment.StackTrace)
            IO.File.WriteAllText(windir & "\oldt.inf", "Demo Expired")
            WriteLog("100039b", Environment.StackTrace)
            EncryptData(windir & "\oldt.inf")
            WriteLog("100039c", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "TrialDays", "0")
            WriteLog("100039d", Environment.StackTrace)
            UpdateUserOtherXML(strProductInfoPath, "/Products", "DemoPeriod", "")
            WriteLog("100039e", Environment.StackTrace)
            Return "Demo Expired"
        End If
        WriteLog("100040", Environment.StackTrace)
        ' The old hidden file is deleted first because WriteAllText cannot overwrite a hidden
        ' file. The new file is hidden again below.
        If IO.File.Exists(windir & "\oldt.inf") Then
            IO.File.Delete(windir & "\oldt.inf")
        End If
        WriteLog("100041", Environment.StackTrace)
        IO.File.WriteAllText(windir & "\oldt.inf", (tstr1 & ":" & (TrialDays - spanDays.Days)).ToString.Trim)
        WriteLog("100042", Environment.StackTrace)
        EncryptData(windir & "\oldt.inf")
        WriteLog("100043", Environment.StackTrace)
        WriteLog("100044", Environment.StackTrace)
        ' TrialDays now holds the days left for the rest of this run.
        TrialDays = TrialDays - spanDays.Days
        WriteLog("100045", Environment.StackTrace)
        WriteLog("100046", Environment.StackTrace)
        IO.File.SetAttributes(windir & "\oldt.inf", System.IO.FileAttributes.Hidden)
        WriteLog("100047", Environment.StackTrace)
        Return ("")

    End Function

#End Region


    ''' <summary>
    ''' Adds one document with the given text in its DocType10 field to the Lucene index in the main
    ''' index folder under ApplicationDirectoryPath. APPEND mode needs an existing index, and the
    ''' writer is opened outside the Try, so a missing index throws to the caller. The English
    ''' Snowball analyzer stores the field whole but indexes it as lowercase stemmed words, which is
    ''' what the "demo*" query in DeleteDemoRecords matches.
    ''' </summary>
    Private Sub indexDemoDocs(ByVal strValue As String)
        WriteLog("indexDemoDocs1" & strValue, Environment.StackTrace)
        Dim indexDir As New DirectoryInfo(ApplicationDirectoryPath & "\ValrelixIndex\main")
        Dim fsDir = Lucene.Net.Store.FSDirectory.Open(indexDir)
        WriteLog("indexDemoDocs2", Environment.StackTrace)
        Dim analyzer As New Lucene.Net.Analysis.Snowball.SnowballAnalyzer(Lucene.Net.Util.LuceneVersion.LUCENE_48, "English")
        Dim writer As New Lucene.Net.Index.IndexWriter(fsDir, New Lucene.Net.Index.IndexWriterConfig(Lucene.Net.Util.LuceneVersion.LUCENE_48, analyzer) With {.OpenMode = Lucene.Net.Index.OpenMode.APPEND})
        WriteLog("indexDemoDocs3", Environment.StackTrace)
        Try
            WriteLog("indexDemoDocs4", Environment.StackTrace)
            Dim doc As New Lucene.Net.Documents.Document()
            doc.Add(New Lucene.Net.Documents.Field("DocType10", strValue, Lucene.Net.Documents.Field.Store.YES, Lucene.Net.Documents.Field.Index.[ANALYZED]))
            WriteLog("indexDemoDocs5", Environment.StackTrace)
            writer.AddDocument(doc)
            ' Commit makes the document visible to readers. Dispose releases the index write lock
            ' so the next writer can open the folder.
            writer.Commit()
            writer.Dispose()
            WriteLog("indexDemoDocs6", Environment.StackTrace)
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every index document with a DocType10 term starting with "demo", which covers both
    ''' start-date and expiry entries because they were lowercased when indexed. Failures, including
    ''' an index that does not exist yet, are only logged.
    ''' </summary>
    Private Sub DeleteDemoRecords()
        Try
            WriteLog("DeleteDemoRecords1", Environment.StackTrace)
            Dim indexDir As New DirectoryInfo(ApplicationDirectoryPath & "\ValrelixIndex\main")
            Dim fsDir = Lucene.Net.Store.FSDirectory.Open(indexDir)
            WriteLog("DeleteDemoRecords2", Environment.StackTrace)
            Dim analyzer As New Lucene.Net.Analysis.Snowball.SnowballAnalyzer(Lucene.Net.Util.LuceneVersion.LUCENE_48, "English")
            Dim writer As New Lucene.Net.Index.IndexWriter(fsDir, New Lucene.Net.Index.IndexWriterConfig(Lucene.Net.Util.LuceneVersion.LUCENE_48, analyzer) With {.OpenMode = Lucene.Net.Index.OpenMode.APPEND})
            Dim wq As New Lucene.Net.Search.WildcardQuery(New Lucene.Net.Index.Term("DocType10", "demo*"))
            WriteLog("DeleteDemoRecords3", Environment.StackTrace)
            writer.DeleteDocuments(wq)
            WriteLog("DeleteDemoRecords4", Environment.StackTrace)
            writer.Commit()
            writer.Dispose()
            WriteLog("DeleteDemoRecords5", Environment.StackTrace)
        Catch ex As Exception
            WriteLog("DeleteDemoRecords6", Environment.StackTrace)
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" on every path, so the comparisons with "DemoExpired" and "Demo Expired" in
    ''' CheckValidDemoPeriod never match its result.
    ''' </summary>
    Private Function Srch4Demo() As String
        Try
            WriteLog("Srch4Demo1", Environment.StackTrace)
            Return ""
        Catch ex As Exception
            WriteLog("Srch4Demo7", Environment.StackTrace)
            WriteLog(ex.Message.ToString, Environment.StackTrace)
            Return ""
        End Try
    End Function

#Region "Checking of ProductInfoXML through Installer"
    ''' <summary>
    ''' Makes sure product information carries a SysID attribute holding this machine's processor
    ''' id. After decoding, a file with no SysID gets one inserted before TrialDays, and an empty
    ''' SysID has the id filled in; either change is then encoded again. Example: ' SysID=""
    ''' TrialDays=' becomes ' SysID="&lt;id&gt;" TrialDays='. When SysID is already set, nothing is
    ''' written and the file stays in the decoded form DecryptData left. Errors are logged.
    ''' </summary>
    Public Sub Check_N_Update_ProductInformationXML()
        Try
            Dim XMLFilePath As String = strProductInfoPath
            IO.File.SetAttributes(XMLFilePath, IO.FileAttributes.Normal)
            If DecryptData(XMLFilePath) Then
                If IO.File.ReadAllText(XMLFilePath).Contains(" SysID=") = False Then
                    Dim sEncrptdData As String = IO.File.ReadAllText(XMLFilePath)
                    ' String.Replace changes every " TrialDays=" occurrence in the file, so each
                    ' element carrying TrialDays gains a SysID.
                    sEncrptdData = sEncrptdData.Replace(" TrialDays=", " SysID=" & Chr(34) & GetProcessorId() & Chr(34) & " TrialDays=")
                    IO.File.WriteAllText(XMLFilePath, sEncrptdData)
                    EncryptData(XMLFilePath)
                    WriteLog("System Information updated sucessfully.", Environment.StackTrace)
                Else
                    If IO.File.ReadAllText(XMLFilePath).Contains(" SysID=" & Chr(34) & Chr(34) & " ") Then
                        Dim sEncrptdData As String = IO.File.ReadAllText(XMLFilePath)
                        sEncrptdData = sEncrptdData.Replace(" SysID=" & Chr(34), " SysID=" & Chr(34) & GetProcessorId() & "")
                        IO.File.WriteAllText(XMLFilePath, sEncrptdData)
                        EncryptData(XMLFilePath)
                        WriteLog("System Information updated sucessfully.", Environment.StackTrace)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog("System Information not updated sucessfully.", Environment.StackTrace)
        End Try
    End Sub

#End Region

End Module
