' Works out the program's license state and reads machine identifiers. The CRYPTO module decodes a
' compact date string into activation and deactivation dates, and it declares entry points in a
' native library. CryptoCls.crypto passes the key, the control file and the trial settings to that
' library. It then queries license and activation status and, for an activated copy, checks stored
' activation and deactivation dates against today. The results go into shared state such as
' bRegisteredUser, TrialDays and deactdate. The other members read processor, board, volume and
' network adapter identifiers through WMI.
Imports ValrelixWebHost
Imports System.DateTime
Imports System.Management
Public Module CRYPTO

#Region " Serial way Code"

    ''' <summary>
    ''' Decodes a 4-character value into actdate and deactdate and returns False on any exception.
    ''' For example, "15A3" gives day 15, month A = 10 and year 2009 + (3 - 1) = 2011, so actdate is
    ''' "15-10-2011". A month digit of 0 or D–F gives a month that DateTime rejects, so the call
    ''' returns False.
    ''' </summary>
    Public Function encryptdate(ByVal datehexvalue As String) As Boolean
        Try

            ' The first two characters are read as a decimal day through implicit
            ' string-to-Integer conversion, so a non-numeric value throws here.
            Dim day As Integer = Left(datehexvalue, 2)
            Dim valmonth As Integer = HexToDec(Mid(datehexvalue, 3, 1))
            Dim valyear As Integer = HexToDec(Right(datehexvalue, 1))
            valyear = 2009 + (valyear - 1)
            ' actdate is built from the decoded values before the leap-year clamp and the
            ' carry-forward shift, and day and month are not zero-padded.
            actdate = day & "-" & valmonth & "-" & valyear
            ' In a leap year a decoded day of 29 is lowered to 28 before the date is built.
            If DateTime.IsLeapYear(valyear) Then
                If day = 29 Then
                    day = 28
                End If
            End If
            Dim CreateDate As DateTime
            CreateDate = New DateTime(valyear, valmonth, day)
            ' Carried-forward days move the start date, so 28-2-2010 plus 3 days becomes 3-3-2010,
            ' and the deactivation date below is counted from that shifted date.
            If CrryForwdDaysLeft > 0 Then
                CreateDate = CreateDate.AddDays(CrryForwdDaysLeft)
                day = CreateDate.Day
                valmonth = CreateDate.Month
                valyear = CreateDate.Year
            End If
            ' A result of exactly 365 sets deactdate one year later, and anything above 365 sets
            ' it three years later. Lower results leave deactdate as it was.
            If fEval.CheckCDKey3Years(cdKey, 3) = 365 Then
                deactdate = day & "-" & valmonth & "-" & (valyear + 1)
            End If
            If fEval.CheckCDKey3Years(cdKey, 3) > 365 Then
                deactdate = day & "-" & valmonth & "-" & (valyear + 3)
            End If

            Return True
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim sf As StackFrame = New StackFrame()
            Dim frmOff = st.GetFrame(2)
            WriteLog("Error = " & ex.Message.ToString() & " : Methodname = " & ex.StackTrace.ToString(), "")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Val with the "&amp;H" prefix reads the text as hexadecimal, so "A" gives 10. Parsing stops
    ''' at the first character that is not hex.
    ''' </summary>
    Public Function HexToDec(ByVal HexValue As String) As Long


        HexToDec = Val("&H" & HexValue)


    End Function
#End Region

    ''' <summary>
    ''' Entry points in the native cryp2007.dll. Declare without a charset marshals strings as ANSI,
    ''' and each function returns a Short status code.
    ''' </summary>
    Public Declare Function ResetControlFile Lib "cryp2007.dll" () As Short

    Public Declare Function GetEncryptedInfo Lib "cryp2007.dll" (ByVal scode As String) As Short


    Public Declare Function GetRuns Lib "cryp2007.dll" () As Short

    Public Declare Function SetActivationCode Lib "cryp2007.dll" (ByVal acode As String) As Short

    ' Transfer LicenseData
    Public Declare Function SetTransferCode Lib "cryp2007.dll" (ByVal X As Short) As Short

    Public Declare Function TransferHardwareID Lib "cryp2007.dll" () As Short
    Public Declare Function GetTransferCode Lib "cryp2007.dll" () As Short

    Public Declare Function SetModuleMask Lib "cryp2007.dll" (ByVal X As Short) As Short
    Public Declare Function CheckModuleMask Lib "cryp2007.dll" (ByVal X As Short) As Short

    Public Declare Function SetGlobals Lib "cryp2007.dll" (ByVal pkey As Short, ByVal str As String) As Short

    Public Declare Function InetSendCode Lib "cryp2007.dll" (ByVal Url As String, ByVal Path As String, ByVal Port As Short, ByVal SerCode As String, ByVal Pass As String) As Short
    Public Declare Function InetGetCode Lib "cryp2007.dll" (ByVal ActCode As String) As Short
    Public Declare Function GetDaysLeft Lib "cryp2007.dll" () As Short
    Public Declare Function UsersUpdate Lib "cryp2007.dll" () As Short
    Public Declare Function SetTrialSettings Lib "cryp2007.dll" (ByVal W As Short, ByVal X As Short, ByVal Y As Short, ByVal Z As Short) As Short
    Public Declare Function LicenseCheck Lib "cryp2007.dll" (ByVal X As Short) As Short
    Public Declare Function IsLicensed Lib "cryp2007.dll" (ByVal X As Short) As Short
    Public Declare Function UsersCheck Lib "cryp2007.dll" () As Short
    Public Declare Function CheckActivationCode Lib "cryp2007.dll" (ByVal X As Short) As Short
    Public Declare Function Crypto Lib "cryp2007.dll" (ByVal re As Short, ByVal rn As Short, ByVal da As Short, ByVal us As Short, ByVal ne As Short, ByVal sc As Short, ByVal cf As String, ByVal ci As String, ByVal df As Short) As Short

End Module
Public Class CryptoCls

    ''' <summary>
    ''' Sets bRegisteredUser to True only when the license check passes, activation status is 1 and
    ''' both stored-date checks pass. If MasterCDKey or ControlFile is empty, it returns before
    ''' bRegisteredUser is reset, so the earlier value stays.
    ''' </summary>
    Public Shared Sub crypto()
        Dim runs, days, users, NoExpYears, result As Short
        Dim GActivation As Activation = New Activation()
        If MasterCDKey = "" Then
            Exit Sub
        End If
        If ControlFile = "" Then
            Exit Sub
        End If
        pkey = MasterCDKey
        cf = ControlFile
        ' The trial is set to zero runs, TrialDays days, one user and NoExpirationValue years.
        ' NoExpYears is also passed to each later status query.
        NoExpYears = NoExpirationValue
        runs = 0
        days = TrialDays
        users = 1
        bRegisteredUser = False
        result = SetGlobals(pkey, cf)
        WriteLog("Cr : Trying to set Values in Cr", Environment.StackTrace)
        result = SetTrialSettings(runs, days, users, NoExpYears)
        result = SetModuleMask(ModuleMask)
        ' When the user-info check fails, the stored activation code is overwritten with the reset
        ' string and the trial is zeroed. This happens before any license query is made.
        If CheckUserUpdatedInfo() = False Then
            Dim resetString As String = "0-0-0-0-0-0"
            result = SetActivationCode(resetString)
            TrialDays = 0
            fEval.ShowPenalbyName("PnlEvaluate1")
            Exit Sub
        End If
        WriteLog("Cr : Trying to check licence values", Environment.StackTrace)
        Dim licenseStatus = LicenseCheck(NoExpYears)
        ' A zero license status ends the check, and bRegisteredUser stays False.
        If licenseStatus = 0 Then

            fEval.ShowPenalbyName("PnlEvaluate1")
            TrialDays = 0
            fEval.ShowPenalbyName("PnlEvaluate1")
            WriteLog("Cr : Licence values not found", Environment.StackTrace)
            Exit Sub
        End If

        WriteLog("Cr : Trying to check no expiration values", Environment.StackTrace)
        ' A zero here only logs and shows the evaluation panel. Execution continues to the
        ' activation check.
        If IsLicensed(NoExpYears) = 0 Then
            WriteLog("Cr : No-expiration returns expried.", Environment.StackTrace)
            fEval.ShowPenalbyName("PnlEvaluate1")
        End If

        Dim activationStatus As Int32 = CheckActivationCode(NoExpYears)
        Dim prefixRemindays As Int32 = 0

        ' Only status 1 leads to the date checks. Any other value leaves the user unregistered.
        If activationStatus = 1 Then
            WriteLog("Cr : Valid Activation found.", Environment.StackTrace)
            prefixRemindays = 0
            ' deactdate4Crypto returns "d-M-yyyy:days" from the earliest activation row. For
            ' example, "5-3-2011:30" splits into prefixRemindays 30 and deactdate "5-3-2011".
            deactdate = deactdate4Crypto("ASC", "date_of_activation")
            WriteLog("1 " + deactdate.ToString() + " setp 5a", Environment.StackTrace)
            If Not deactdate.Trim() = "" Then
                prefixRemindays = deactdate.Substring(deactdate.IndexOf(":") + 1, deactdate.Length - (deactdate.IndexOf(":") + 1))
                deactdate = deactdate.Substring(0, deactdate.IndexOf(":")).Trim()
            End If

            ' An empty or "0" date falls back to today as dd-MM-yyyy. The round trip through
            ' ToShortDateString drops the time of day.
            If deactdate = "" Or deactdate = "0" Then
                Dim dtToday As Date = Date.Now
                dtToday = dtToday.ToShortDateString()
                deactdate = dtToday.ToString("dd-MM-yyyy")
            End If

            Dim dateValue As DateTime
            ' Builds the date from the d-M-yyyy text. The year is the four characters after the
            ' last dash, the month is the text between the dashes and the day is the text before
            ' the first dash, so "5-3-2011" becomes 2011, 3, 5.
            dateValue = New DateTime(deactdate.Substring(deactdate.LastIndexOf("-") + 1, 4), deactdate.Substring(deactdate.IndexOf("-") + 1, deactdate.LastIndexOf("-") - (deactdate.IndexOf("-") + 1)), deactdate.Substring(0, deactdate.IndexOf("-")))
            WriteLog("1 " + dateValue.ToString() + " setp 5b", Environment.StackTrace)

            Dim today As Date = Date.Now
            Dim spanLeftDays As TimeSpan = today.Subtract(dateValue)
            ' A negative span means the activation date is after today. An activation date 10 days
            ' ahead gives -10 and resets the activation.
            If spanLeftDays.Days < 0 Then
                WriteLog("Cr : No further remaining days found. 1 " + dateValue.ToString(), Environment.StackTrace)
                Dim resetString As String = "0-0-0-0-0-0"
                result = SetActivationCode(resetString)
                TrialDays = 0
                bRegisteredUser = False
                fEval.ShowPenalbyName("PnlEvaluate1")
            Else
                ' The second check uses the latest deactivation row. The guarded parse below
                ' swallows a failure, but the parse after it runs unguarded whenever deactdate is
                ' non-blank.
                deactdate = deactdate4Crypto("DESC", "date_of_deactivation")
                Try
                    prefixRemindays = deactdate.Substring(deactdate.IndexOf(":") + 1, deactdate.Length - (deactdate.IndexOf(":") + 1))
                    WriteLog("2 " + prefixRemindays.ToString() + " setp 6", Environment.StackTrace)
                Catch ex As Exception

                End Try


                If Not deactdate.Trim() = "" Then
                    prefixRemindays = deactdate.Substring(deactdate.IndexOf(":") + 1, deactdate.Length - (deactdate.IndexOf(":") + 1))
                    deactdate = deactdate.Substring(0, deactdate.IndexOf(":")).Trim()
                End If

                If deactdate = "" Or deactdate = "0" Then
                    Dim dtToday As Date = Date.Now
                    dtToday = dtToday.ToShortDateString()
                    deactdate = dtToday.ToString("dd-MM-yyyy")
                End If

                dateValue = New DateTime(deactdate.Substring(deactdate.LastIndexOf("-") + 1, 4), deactdate.Substring(deactdate.IndexOf("-") + 1, deactdate.LastIndexOf("-") - (deactdate.IndexOf("-") + 1)), deactdate.Substring(0, deactdate.IndexOf("-")))
                WriteLog("2 " + dateValue.ToString() + " setp 6a", Environment.StackTrace)
                Dim spanLeftDays1 As TimeSpan = dateValue.Subtract(Date.Now)
                WriteLog("2 " & spanLeftDays1.Days & " " & prefixRemindays & " setp 6b", Environment.StackTrace)
                ' Registration holds only when 0 < days left <= the stored remaining days. With 30
                ' stored days, a deactivation 20 days ahead passes and one 40 days ahead fails.
                ' TimeSpan.Days truncates, so a deactivation date of tomorrow gives 0 and also
                ' fails.
                If spanLeftDays1.Days > prefixRemindays Or spanLeftDays1.Days <= 0 Then
                    WriteLog("Cr : No further remaining days found. 2 " + dateValue.ToString(), Environment.StackTrace)
                    Dim resetString As String = "0-0-0-0-0-0"
                    result = SetActivationCode(resetString)
                    TrialDays = 0
                    bRegisteredUser = False
                    fEval.ShowPenalbyName("PnlEvaluate1")
                Else
                    WriteLog("Cr : Remaining days found proper.", Environment.StackTrace)
                    bRegisteredUser = True
                End If
            End If
        Else
            bRegisteredUser = False

        End If
    End Sub
    ''' <summary>
    ''' Reloads DBProductInfom from strProductInfoPath and copies its CDKeyAttributes table into a
    ''' typed table. It sorts by fieldName in ShortAs order ("ASC" or "DESC") and returns the first
    ''' row as "d-M-yyyy:RemingDays". It returns "" when the table is absent. An existing but empty
    ''' table makes the Rows(0) read throw out of this method.
    ''' </summary>
    Private Shared Function deactdate4Crypto(ByVal ShortAs As String, ByVal fieldName As String) As String
        Dim DTProductInfo As DataTable
        DBProductInfom.Clear()
        System.Threading.Thread.Sleep(100)
        ' ReadXml runs between DecryptData and EncryptData on the same path, each separated by a
        ' 100 ms pause.
        DecryptData(strProductInfoPath)
        System.Threading.Thread.Sleep(100)
        DBProductInfom.ReadXml(strProductInfoPath)
        System.Threading.Thread.Sleep(100)
        EncryptData(strProductInfoPath)
        System.Threading.Thread.Sleep(100)
        DTProductInfo = New DataTable("CDKeyAttributes")
        DTProductInfo.Clear()
        Dim numCnt1 As Integer
        WriteLog("Checking KeyAttributes", Environment.StackTrace)
        If DBProductInfom.Tables("CDKeyAttributes") Is Nothing Then
            WriteLog("KeyAttributes not found.", Environment.StackTrace)
            Return ""

        End If
        For numCnt1 = 0 To (DBProductInfom.Tables("CDKeyAttributes").Rows.Count - 1)
            Dim numCnt2 As Integer
            ' Columns are created only while the copy has no rows, which is the first source row.
            ' Columns whose names contain "date" are typed DateTime, so the sort below orders them
            ' as dates and not as text.
            If DTProductInfo.Rows.Count < 1 Then
                For numCnt2 = 0 To (DBProductInfom.Tables("CDKeyAttributes").Columns.Count - 1)
                    If Not DBProductInfom.Tables("CDKeyAttributes").Columns(numCnt2).ColumnName.Contains("date") Then
                        DTProductInfo.Columns.Add(DBProductInfom.Tables("CDKeyAttributes").Columns(numCnt2).ColumnName)
                    Else
                        DTProductInfo.Columns.Add(DBProductInfom.Tables("CDKeyAttributes").Columns(numCnt2).ColumnName, GetType(DateTime))
                    End If
                Next
            End If
            For numCnt2 = 0 To (DBProductInfom.Tables("CDKeyAttributes").Columns.Count - 1)
                If DBProductInfom.Tables("CDKeyAttributes").Columns(numCnt2).ColumnName.Contains("date") Then
                    Dim stringDate As String = ""
                    stringDate = DBProductInfom.Tables("CDKeyAttributes").Rows(numCnt1)(numCnt2).ToString
                    ' The source date text is in d-M-yyyy form and is split the same way as in
                    ' crypto.
                    Dim DTValue As New DateTime(stringDate.ToString.Substring(stringDate.ToString.LastIndexOf("-") + 1, 4), stringDate.ToString.Substring(stringDate.ToString.IndexOf("-") + 1, stringDate.ToString.LastIndexOf("-") - (stringDate.ToString.IndexOf("-") + 1)), stringDate.ToString.Substring(0, stringDate.ToString.IndexOf("-")))
                    ' Each column's DefaultValue is set to the current source row's value.
                    ' Rows.Add() with no arguments then creates a row filled from those defaults.
                    DTProductInfo.Columns(numCnt2).DefaultValue = DTValue
                Else
                    DTProductInfo.Columns(numCnt2).DefaultValue = DBProductInfom.Tables("CDKeyAttributes").Rows(numCnt1)(numCnt2).ToString
                End If
            Next
            DTProductInfo.Rows.Add()
        Next
        Dim dvLastDetail As DataView = DTProductInfo.DefaultView
        ' For example, "date_of_activation ASC" puts the earliest activation first.
        dvLastDetail.Sort = fieldName + " " + ShortAs
        Dim retern_DeactivationString = ""
        Dim retern_DeactivationString1 = ""
        DTProductInfo = dvLastDetail.ToTable()
        Dim dtDate As DateTime
        dtDate = DTProductInfo.Rows(0)(fieldName).ToString()
        DTProductInfo.Dispose()
        WriteLog("Returned Value " & dtDate.Day & "-" & dtDate.Month & "-" & dtDate.Year & ":" & DTProductInfo.Rows(0)("RemingDays").ToString().Trim(), Environment.StackTrace)
        ' Day and month are not padded and RemingDays is trimmed, so 5 March 2011 with " 30 "
        ' gives "5-3-2011:30".
        Return dtDate.Day & "-" & dtDate.Month & "-" & dtDate.Year & ":" & DTProductInfo.Rows(0)("RemingDays").ToString().Trim()
    End Function


    ''' <summary>
    ''' Returns the processorId of the last Win32_Processor instance enumerated, or an empty string
    ''' when there is none.
    ''' </summary>
    Public Shared Function GetProcessorId() As String
        Dim strProcessorId As String = [String].Empty
        Dim query As New SelectQuery("Win32_processor")
        Dim search As New ManagementObjectSearcher(query)
        Dim info As ManagementObject

        For Each info In search.Get()
            strProcessorId = info("processorId").ToString()
        Next

        Return strProcessorId
    End Function

    ''' <summary>
    ''' With a serialization code, picks the adapter whose MAC equals GetSerialKey of that code.
    ''' Without one, it picks the first IP-enabled adapter. Once a MAC is found, later adapters are
    ''' skipped.
    ''' </summary>
    Public Shared Function GetMACAddress(Optional ByVal strSrlzationCode As String = "") As String
        Dim mc As New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()
        Dim MACAddress As String = [String].Empty

        For Each mo As System.Management.ManagementObject In moc
            If MACAddress.Equals([String].Empty) Then
                If Not strSrlzationCode = "" Then
                    If GetSerialKey(strSrlzationCode).Trim = mo("MacAddress").ToString.Trim Then
                        MACAddress = mo("MacAddress").ToString()
                    End If
                Else
                    If CBool(mo("IPEnabled")) Then
                        MACAddress = mo("MacAddress").ToString()
                    End If
                End If
                mo.Dispose()
            End If
            MACAddress = MACAddress.Replace(":", [String].Empty)
        Next

        ' Removes every non-word character, so only letters, digits and underscores stay.
        MACAddress = System.Text.RegularExpressions.Regex.Replace(MACAddress, "[\W]+", "")
        ' A result shorter than 12 characters, such as an empty string when no adapter matched, is
        ' padded with the processor ID and cut to 12. This also sets netDisable.
        If MACAddress.Length < 12 Then
            MACAddress = (MACAddress + GetProcessorId).ToString.Substring(0, 12)
            netDisable = True
        End If
        ' Longer results are cut to their first 12 characters.
        MACAddress = MACAddress.Substring(0, 12)
        Return MACAddress
    End Function

    ''' <summary>
    ''' Queries win32_logicaldisk for the drive, e.g. deviceid="C:", and Get loads its properties
    ''' before VolumeSerialNumber is read.
    ''' </summary>
    Public Shared Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        Dim disk As New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
        disk.Get()
        Dim volumeSerial As [String] = disk("VolumeSerialNumber").ToString()
        Return volumeSerial
    End Function

    ''' <summary>
    ''' Returns the SerialNumber of the last Win32_BaseBoard instance enumerated, or an empty string
    ''' when there is none.
    ''' </summary>
    Public Shared Function GetMotherBoardID() As String
        Dim strMotherBoardID As String = [String].Empty
        Dim query As New SelectQuery("Win32_BaseBoard")
        Dim search As New ManagementObjectSearcher(query)
        Dim info As ManagementObject

        For Each info In search.Get()
            strMotherBoardID = info("SerialNumber").ToString()
        Next

        Return strMotherBoardID
    End Function


    ''' <summary>
    ''' Returns the DNS host name. On any exception it logs the message and returns "".
    ''' </summary>
    Public Shared Function getmachine_name() As String
        Try

            Dim sName As String
            sName = System.Net.Dns.GetHostName()
            Return sName

        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim sf As StackFrame = New StackFrame()
            Dim frmOff = st.GetFrame(2)
            WriteLog("Error = " & ex.Message.ToString() & " : Methodname = " & ex.StackTrace.ToString(), "")
            Return ""
        End Try
    End Function
End Class
