' Shows a notification popup that rises from the bottom-right corner of the primary screen, just
' above the taskbar, carrying server messages, a renewal offer and the range of pending live
' updates. Form1_Load reads a connection string from the application's config file and starts
' Timer1, and each tick first asks getIntervalToShowPopup whether the time stored in a hidden
' "Interval" file has passed. A layout tick fetches content through CheckMessage, which calls
' CheckData over HTTPS and GetLiveUpdateNo over PostgreSQL, and parks the form at height 1. Later
' ticks grow it 2 px at a time, hold it for HoldInterval, then shrink it in ReverseMode. The flags
' isPopupOpen and ReverseMode and the iMin/iMax pair, which holds either update numbers or the
' marker pairs 10/200 and 10/11, steer that cycle. The links launch the updater, or open a product
' page with a key read from an XML file that is kept Base64-wrapped on disk between reads.
Imports System.Xml
Imports System.Security.Permissions
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports System.IO.Ports
Imports Npgsql
Imports System.Threading
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Public Class Form1
    'True once a tick has laid out the content and shown the popup, until it shrinks away or is closed
    Private isPopupOpen As Boolean
    'get current slide from top to bottom or vice-versa
    Private slideTop As Integer
    'form position x axis
    Private x As Integer
    'form position y axis
    Private y As Integer
    ''' <summary>
    ''' iTop is the top edge the popup would have fully risen: screen height minus form height minus
    ''' the taskbar strip. iBtm is the working-area bottom, where every slide starts.
    ''' </summary>
    Private iTop As Integer
    Private iBtm As Integer
    'to store current height of poup
    Private FHeight As Integer
    Private check As Boolean
    Private YLoc As Integer = 0
    Public strConnectionString As String = ""
    'to hold form a particular time after complete popup 
    Private HoldInterval As Integer = 30000
    'to check message and check live update after specific time
    Private CheckInterval As Integer = 600000
    Public Shared ftplogin As String
    Public Shared ftppassword As String
    'string variables for display popup
    Private currentMessage As String = ""
    ''' <summary>
    ''' Entries returned by CheckMessage: HTML message text shown in WebBrowser1, plus a "tt" entry
    ''' when newer live updates exist.
    ''' </summary>
    Private messages As New ArrayList
    Private StrHyperLink() As String
    Private CheckFstFv As Boolean = False
    ''' <summary>
    ''' Upper bound of the For loop in Timer1_Tick, taken from messages.Count and forced to 1
    ''' whenever a renewal or update label is laid out.
    ''' </summary>
    Private MaxCount As Integer
    Private defaultHeight As Integer = 0
    ''' <summary>
    ''' Index into messages and also the loop variable of the For in Timer1_Tick, so the position
    ''' carries over between ticks; every close path resets it to 0.
    ''' </summary>
    Private i As Integer = 0

    ''' <summary>
    ''' Sent as the ProdutID query parameter and used to find the Product node whose MasterKey
    ''' attribute matches it in the product XML.
    ''' </summary>
    Private ProductId As String = "8663"
    Private sApplicationName As String = "Valrelix's eTDS Return"

    ''' <summary>
    ''' Text of the renewal LinkLabel; clicking that label runs HyperLinkOpenLink.
    ''' </summary>
    Private sMsg1 As String = "Valrelix's e-TDS Returns for Tax Year" & System.Environment.NewLine & "2026-27 is now available!" & System.Environment.NewLine & System.Environment.NewLine & "Stay compliant with the latest Finance" & System.Environment.NewLine & "Act updates and experience smoother" & System.Environment.NewLine & "filing. If you wish to renew" & System.Environment.NewLine & "Click Here."
    Private sMsg2 As String = ""
    ''' <summary>
    ''' While True the timer is kept enabled and the renewal label is laid out; while False each
    ''' layout tick disables the timer until a later branch finds content.
    ''' </summary>
    Private isShowNewYearMessage As Boolean = True

    ''' <summary>
    ''' Hidden file holding "&lt;DateTime.ToBinary&gt;;&lt;minutes&gt;": the earliest time the popup
    ''' may show next, and the remembered postpone minutes.
    ''' </summary>
    Private fileToCheck As String = Application.StartupPath & "\" & "Interval"
    ''' <summary>
    ''' Minutes by which each close postpones the next show; setInterval stores 1 in place of 0.
    ''' </summary>
    Private rememberInterval As Int64 = 0


    ''' <summary>
    ''' Base address that CheckMessage appends endpoint paths and query strings to.
    ''' </summary>
    Public ApisUrl As String = My.Settings.ApisUrl

    Private WebDsMessage As New DataSet

    ''' <summary>
    ''' After CheckMessage, iMin is the highest locally installed live-update number and iMax the
    ''' newest on the server, so iMin &lt; iMax means updates are pending. Being Int16, a value
    ''' above 32767 throws, and CheckMessage's catch then collapses the form.
    ''' </summary>
    Private iMax As Int16
    Private iMin As Int16

    Private isDeleted As Boolean = False

    Private FFlag As Boolean = False
    Private NextLine() As String


    ''' <summary>
    ''' True while the popup shrinks; the grow path sets it when the target height is reached.
    ''' </summary>
    Private ReverseMode As Boolean = False
    Private isFormShown As Boolean = False
    ''' <summary>
    ''' Set from the command line; picks the multi-user product page in HyperLinkOpenLink.
    ''' </summary>
    Private IsServer As Boolean = False

    ''' <summary>
    ''' Counts consecutive failed reads in GetLiveUpdateNo; a success resets it, and more than 10
    ''' failures end the application.
    ''' </summary>
    Public RetryCheckCounter As Int16 = 0
    ''' <summary>
    ''' Returns the value unchanged when it already reads as a connection string; otherwise drops 7
    ''' characters at each end and decodes the middle as Base64 UTF-8 text, the same wrapping
    ''' EncryptData writes.
    ''' </summary>
    Public Function DecryptString(ByVal XMLFilePath As String) As String

        ' The check is case-insensitive because of ToLower, so "Data Source=..." also passes
        ' straight through.
        If (XMLFilePath.ToLower.Contains("data source")) Then
            Return XMLFilePath
        End If

        Try

            Dim str As String = XMLFilePath
            ' Example: a 30-character input keeps characters 8 to 23, a 16-character Base64 body.
            str = String.Copy(str.Substring(7))
            str = String.Copy(str.Substring(0, str.Length - 7))

            Dim encoding As UTF8Encoding = New UTF8Encoding()
            Dim u_decode As Decoder = encoding.GetDecoder()

            Dim encodedChar() As Byte = Convert.FromBase64String(str)
            Dim charCount As Integer = u_decode.GetCharCount(encodedChar, 0, encodedChar.Length)
            Dim decodedChar(charCount) As Char
            u_decode.GetChars(encodedChar, 0, encodedChar.Length, decodedChar, 0)

            Dim decodedDirect As String = New String(decodedChar)

            Return decodedDirect

        Catch ex As Exception

            ' Input shorter than 14 characters, or a body that is not valid Base64, lands here and
            ' yields an empty connection string.
            Return ""

        End Try

    End Function
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Without the config file next to the executable, End stops the process before any popup
        ' work starts.
        If (IO.File.Exists(My.Application.Info.DirectoryPath & "\eTDS2012.exe.config")) Then
            Dim text As String = System.IO.File.ReadAllText(My.Application.Info.DirectoryPath & "\eTDS2012.exe.config")
            Dim xml As New System.Xml.XmlDocument

            xml.LoadXml(text)

            ' Takes the second attribute of the first child of the first connectionStrings
            ' element, so it depends on that attribute order in the file.
            Dim encryptedChar As String = xml.GetElementsByTagName("connectionStrings").Item(0).FirstChild.Attributes.Item(1).InnerText

            strConnectionString = DecryptString(encryptedChar).Trim
        Else
            End
        End If

        Dim Command As String
        Try
            ' Command() returns the raw argument text; only the exact text "Server" selects server
            ' mode.
            Command = Microsoft.VisualBasic.Command()
            If Command = "Server" Then

                IsServer = True
            Else
                IsServer = False
            End If
        Catch ex As Exception

        End Try
        Try

            ' With no network the form is collapsed to 0x0 and Timer1 is never enabled, so nothing
            ' shows in this run.
            If IsConnectionAvailable() = True Then

            Else
                Me.Width = 0
                Me.Height = 0
                Exit Sub
            End If

            ' y starts at the full screen height, below the visible area, so the form is parked
            ' off screen until the first show.
            Me.y = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height
            Me.x = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width


            Me.FHeight = Me.Height

            ' Example: a 1080 px screen with working-area bottom 1040 (a 40 px taskbar) and a 300
            ' px form gives 1080 - 300 - 40 = 740.
            Me.iTop = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height - Me.FHeight - (System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height - System.Windows.Forms.SystemInformation.WorkingArea.Bottom)
            Me.iBtm = System.Windows.Forms.SystemInformation.WorkingArea.Bottom

            Me.Height = 1
            ' Right-aligns the form with a 5 px margin from the screen edge.
            Me.x = Me.x - Me.Width - 5
            Me.y = Me.y


            Me.DesktopLocation() = New Point(Me.x, Me.y)
            Me.Visible = False
            Me.isPopupOpen = False

            ' The first tick comes after 100 ms; later intervals are chosen by Timer1_Tick and
            ' ChangeSettings.
            Me.Timer1.Interval = 100
            Me.Timer1.Enabled = True
            Me.ComboBox_Hours.SelectedIndex = 0

        Catch ex As Exception
            Me.Width = 0
            Me.Height = 0

        End Try

    End Sub
    Public Shared Sub USER_PWD()

    End Sub
    ''' <summary>
    ''' Builds the popup content: every non-deleted Msg row from the message endpoint, then a
    ''' comparison of the local highest live-update number against the server's version list, which
    ''' also sets iMin and iMax.
    ''' </summary>
    Public Function CheckMessage() As ArrayList

        Dim al As New ArrayList

        Try

            If IsConnectionAvailable() Then

                ' CheckData returns a DataSet with no tables on failure, so Tables(0) throws here
                ' and the outer catch collapses the form and returns what was gathered.
                WebDsMessage = CheckData(ApisUrl & "dvdimpmessage/cdcode?code=ETDS")

                If WebDsMessage.Tables(0).Rows.Count > 0 Then
                    For CountRows As Integer = 0 To WebDsMessage.Tables(0).Rows.Count - 1
                        Try
                            ' A row whose IsDeleted cannot be read as a Boolean is skipped alone;
                            ' the other rows are still read.
                            isDeleted = WebDsMessage.Tables(0).Rows(CountRows).Item("IsDeleted")
                            If isDeleted = False Then
                                al.Add(WebDsMessage.Tables(0).Rows(CountRows).Item("Msg").ToString)
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                End If

                Dim dsLiveUpdateNo As New DataSet
                Dim dsCheckVersion As New DataSet
                dsLiveUpdateNo = GetLiveUpdateNo()
                ' Example: local maximum 2600 and a server list whose last row holds 2603 in
                ' column 1 give iMin 2600 and iMax 2603, later shown as updates 2601 to 2603.
                If dsLiveUpdateNo.Tables(0).Rows(0).Item(0).ToString <> "" Then
                    dsCheckVersion = CheckData(ApisUrl & "liveUpdate/versionDetails?LiveUpdateNo=" & dsLiveUpdateNo.Tables(0).Rows(0).Item(0).ToString & "&ProdutID=" & ProductId & "")
                    ' No newer versions: if the server sent the literal "NO NEW UPDATE FOUND."
                    ' message, the whole list is emptied so nothing shows.
                    If dsCheckVersion.Tables(0).Rows.Count = 0 Then
                        If al.Contains("NO NEW UPDATE FOUND.") Then
                            al.Clear()
                        End If
                        Return al
                    Else
                        ' Reads the last row, so the newest version is expected last in the
                        ' server's list.
                        Me.iMax = dsCheckVersion.Tables(0).Rows(dsCheckVersion.Tables(0).Rows.Count - 1).Item(1).ToString
                        Me.iMin = dsLiveUpdateNo.Tables(0).Rows(0).Item(0).ToString
                        ' The "tt" entry makes the list non-empty even when the server had no
                        ' messages, so the caller goes on to show the update line.
                        al.Add("tt")
                        Return al
                    End If


                Else
                    ' With no local number the query goes out with an empty LiveUpdateNo and iMin
                    ' becomes 0, so every listed version counts as pending; this path returns
                    ' without "tt".
                    dsCheckVersion = CheckData(ApisUrl & "liveUpdate/versionDetails?LiveUpdateNo=" & dsLiveUpdateNo.Tables(0).Rows(0).Item(0).ToString & "&ProdutID=" & ProductId & "")
                    Me.iMax = dsCheckVersion.Tables(0).Rows(dsCheckVersion.Tables(0).Rows.Count - 1).Item(1).ToString
                    Me.iMin = 0

                End If
            Else

                Return al
            End If

            Return al
        Catch ex As Exception
            Me.Width = 0
            Me.Height = 0
            Return al
        End Try

    End Function
    Public Function IsConnectionAvailable() As Boolean
        ' Reports only whether some network interface is up, not whether the API or database can
        ' be reached.
        Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable
    End Function

    ''' <summary>
    ''' Closes the popup at once: postpones the next show by the remembered minutes and resets the
    ''' same state the end of a shrink in Timer1_Tick resets.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        setInterval(rememberInterval)
        ReverseMode = False
        i = 0
        isPopupOpen = Not isPopupOpen

        Dim ctrl As Control
        For Each ctrl In Me.Controls
            Dim lLabel As LinkLabel = TryCast(ctrl, LinkLabel)
            If Not (lLabel Is Nothing) Then
                lLabel.Dispose()
            End If
        Next

        Me.messages.Clear()
        ' 10/200 is the reset marker pair: iMin < iMax still holds, but the update line is skipped
        ' because iMin is 10.
        Me.iMin = 10
        Me.iMax = 200
        Me.Height = 1
        Me.currentMessage = ""
        Me.i = 0

        Me.Visible = False
        Me.DesktopLocation() = New Point(Me.x, Me.y)
    End Sub
    ''' <summary>
    ''' Returns True once the current time is past the time stored in fileToCheck; a missing file is
    ''' first created by setInterval(0) with the current time, so the first check passes.
    ''' </summary>
    Public Function getIntervalToShowPopup() As Boolean

        If Not IO.File.Exists(fileToCheck) Then
            setInterval(0)
        End If
        Dim dateTime As New DateTime
        If IO.File.Exists(fileToCheck) Then
            ' Example content "<binary time>;5": the first field is the next-show time, the second
            ' the remembered minutes.
            Dim str() As String = IO.File.ReadAllText(fileToCheck).Split(";")
            Dim varStr As String = str(0)
            Dim secStr As String = ""
            Try
                secStr = str(1)
            Catch ex As Exception
                ' A file with no second field is read as 1 minute.
                secStr = 1
            End Try
            ' If this changes the combo selection, the SelectedIndexChanged handler runs and
            ' rewrites the file and the timer interval.
            selectIntervalItem(secStr)
            dateTime = DateTime.FromBinary(varStr)
            rememberInterval = CLng(secStr)

        End If
        Dim lapsedTime As New TimeSpan
        ' Example: a file written at 10:00 with 5 minutes stores 10:05, so a tick at 10:04 returns
        ' False and one at 10:06 returns True.
        lapsedTime = DateTime.Now.Subtract(dateTime)
        If lapsedTime.TotalMilliseconds > 0 Then
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Writes the next-show time as now plus interval minutes, together with the remembered
    ''' minutes. It has no Return, so it returns the default False on every path.
    ''' </summary>
    Public Function setInterval(ByVal interval As Int64) As Boolean
        Try
            rememberInterval = interval
            If rememberInterval = 0 Then
                rememberInterval = 1 '' for update testing purpose
            End If
            If IO.File.Exists(fileToCheck) Then
                ' File.WriteAllText fails on a hidden file, so the Hidden attribute is cleared
                ' before writing and set again afterwards.
                IO.File.SetAttributes(fileToCheck, FileAttributes.Normal)
            End If

            Dim dateTime As New DateTime
            ' Uses interval, not rememberInterval: setInterval(0) schedules the next show for now
            ' while remembering 1 minute.
            dateTime = DateTime.Now.AddMinutes(interval)
            IO.File.WriteAllText(fileToCheck, dateTime.ToBinary & ";" & rememberInterval)

            IO.File.SetAttributes(fileToCheck, FileAttributes.Hidden)
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Shows a stored minute count in the combo; only 1, 5, 10, 60 and 120 are mapped, and any
    ''' other value leaves the combo text unchanged. It returns the default 0.
    ''' </summary>
    Public Function selectIntervalItem(ByVal minutes As Int16) As Int16
        Select Case minutes
            Case 1
                Me.ComboBox_Hours.Text = "1 Minute"
            Case 5
                Me.ComboBox_Hours.Text = "5 Minutes"
            Case 10
                Me.ComboBox_Hours.Text = "10 Minutes"
            Case 60
                Me.ComboBox_Hours.Text = "1 Hours"
            Case 120
                Me.ComboBox_Hours.Text = "2 Hours"

        End Select
    End Function
    ''' <summary>
    ''' Fires for code-driven selections too, such as SelectedIndex = 0 at load ("--Select--", which
    ''' does nothing) and Text set from selectIntervalItem.
    ''' </summary>
    Private Sub ComboBox_Hours_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Hours.SelectedIndexChanged
        ' Each real pick both rewrites the file as now plus the chosen minutes and calls
        ' ChangeSettings. Example: "1 Day" is 1440 minutes, and the timer interval becomes
        ' 86,400,000 ms.
        Select Case Me.ComboBox_Hours.Text
            Case "--Select--"
                Exit Sub
            Case "1 Minute"
                Me.setInterval(1)
                ChangeSettings()
            Case "5 Minutes"
                Me.setInterval(5)
                ChangeSettings()
            Case "10 Minutes"
                Me.setInterval(10)
                ChangeSettings()
            Case "1 Hours"
                Me.setInterval(60)
                ChangeSettings()
            Case "2 Hours"
                Me.setInterval(120)
                ChangeSettings()
            Case "4 Hours"
                Me.setInterval(240)
                ChangeSettings()
            Case "6 Hours"
                Me.setInterval(360)
                ChangeSettings()
            Case "1 Day"
                Me.setInterval(1440)
                ChangeSettings()
            Case "2 Days"
                Me.setInterval(1440 * 2)
                ChangeSettings()
            Case "1 Week"
                Me.setInterval(1440 * 7)
                ChangeSettings()
        End Select

    End Sub
    Private Sub ComboBox_Hours_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Hours.SelectionChangeCommitted
        ' The zero interval first resets the stored time to now; the re-applied pick then
        ' overwrites it with now plus the chosen minutes.
        setInterval(0)
        ' Mono raises SelectedIndexChanged before this event, so the pick is applied again here.
        ComboBox_Hours_SelectedIndexChanged(sender, e)
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Until the stored time passes, each tick returns at once at the current interval.
        If getIntervalToShowPopup() = True Then

        Else
            Exit Sub
        End If

        Try
            ' The shrink moves down 1 px and loses 1 px of height per 100 ms tick. Once the top
            ' passes the working-area bottom or a shown popup falls under 3 px, the next show is postponed
            ' by the remembered minutes and the content is cleared.
            If ReverseMode = True Then
                ' Each shrink tick also hides the remind controls so they do not hang below the
                ' shrinking edge.
                Timer1.Interval = 100
                LinkLabel_Remind.Visible = False
                ComboBox_Hours.Visible = False

                slideTop = slideTop + 1
                Me.DesktopLocation() = New Point(Me.x, slideTop)
                Me.Height = Me.Height - 1

                ' The reset here matches Button1_Click; setInterval pushes the next show out by
                ' rememberInterval minutes.
                If slideTop > Me.iBtm Or (Me.Height < 3 And Me.isPopupOpen) Then
                    setInterval(rememberInterval)
                    Me.Timer1.Enabled = True
                    ReverseMode = False
                    Me.i = 0
                    Me.isPopupOpen = Not Me.isPopupOpen


                    Dim ctrl As Control
                    For Each ctrl In Me.Controls
                        Dim lLabel As LinkLabel = TryCast(ctrl, LinkLabel)
                        If Not (lLabel Is Nothing) Then
                            lLabel.Dispose()
                        End If
                    Next

                    Me.messages.Clear()
                    Me.iMin = 10
                    Me.iMax = 200
                End If
                ' After collapsing, the next tick waits HoldInterval (30 s) rather than 100 ms.
                If Me.Height < 3 Then
                    ReverseMode = False
                    Timer1.Interval = HoldInterval

                End If
            Else
                Timer1.Interval = 100
                ' FHeight follows the current height, so iTop below moves as the popup grows.
                FHeight = Me.Height
                Me.Width = 250


                iTop = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height - FHeight - (System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height - System.Windows.Forms.SystemInformation.WorkingArea.Bottom)

                If Me.isShowNewYearMessage = False Then
                    Me.Timer1.Enabled = False
                End If

                ' When isPopupOpen is False this tick loads and lays out content and parks the popup
                ' at the bottom. When isPopupOpen is True it grows the popup a step at a time.
                If isPopupOpen = False Then
                    ' Content is fetched only when the list is empty; an empty result leaves the
                    ' popup closed, with the timer running to try again.
                    If Me.messages.Count = 0 Then
                        Me.messages = CheckMessage()
                        If Me.messages.Count = 0 Then
                            Me.Timer1.Enabled = True
                            Me.i = 0
                            Me.isPopupOpen = False
                            Me.messages.Clear()
                        End If

                    End If

                    Me.MaxCount = messages.Count

                    Dim pOpenLink As Boolean = False

                    Dim LabelYearMsg As New LinkLabel
                    Dim LabelUpdate As New LinkLabel

                    If Me.isFormShown = False Then

                        ' Example: iMin 2600 and iMax 2603 lay out the renewal label at y 30 and
                        ' the update line at y 70, then set 10/11 so later layouts skip the update
                        ' line.
                        If Me.isShowNewYearMessage = True And Me.iMin < Me.iMax Then
                            Me.Timer1.Enabled = True
                            LabelYearMsg.Text = sMsg1 & vbNewLine & sMsg2 & vbNewLine & vbNewLine
                            LabelYearMsg.Font = New System.Drawing.Font(Me.Font.Bold, 9, Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)

                            Me.Controls.Remove(LabelYearMsg)
                            Me.Controls.Add(LabelYearMsg)

                            AddHandler LabelYearMsg.Click, AddressOf Me.HyperLinkOpenLink

                            Me.Controls.Remove(LabelYearMsg)
                            Me.Controls.Add(LabelYearMsg)
                            LabelYearMsg.BringToFront()

                            LabelYearMsg.Width = 600
                            LabelYearMsg.Height = 230
                            LabelYearMsg.Location = New System.Drawing.Point(8, 30)

                            LabelUpdate.Text = ""

                            ' The marker pairs 10/11 and 10/200 fail this test, so only real
                            ' update numbers produce the update line.
                            If Me.iMin <> 10 And Me.iMax <> 11 Then

                                If Me.iMin + 1 = Me.iMax Then
                                    LabelUpdate.Text = "Live update(s) available" & "No " & Me.iMin + 1 & "."
                                Else
                                    LabelUpdate.Text = "Live update(s) available" & "from " & Me.iMin + 1 & " to " & Me.iMax & "."
                                End If

                                LabelUpdate.Font = New System.Drawing.Font(Me.Font.Bold, 8, Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
                                Me.Controls.Remove(LabelUpdate)
                                Me.Controls.Add(LabelUpdate)
                                LabelUpdate.Width = 600
                                LabelUpdate.Height = 15
                                LabelUpdate.BringToFront()
                                LabelUpdate.Location = New System.Drawing.Point(8, 70)

                                AddHandler LabelUpdate.Click, AddressOf Me.HyperLinkOpen
                            End If
                            Me.iMin = 10
                            Me.iMax = 11


                            Me.WebBrowser1.Hide()

                            Me.WebBrowser1.Height = 10

                            Me.YLoc = Me.YLoc

                            MaxCount = 1

                            pOpenLink = True
                        ElseIf Me.isShowNewYearMessage = True Then
                            Me.Timer1.Enabled = True

                            Me.WebBrowser1.Height = 10

                            LabelYearMsg.Text = sMsg1 & vbNewLine & sMsg2 & vbNewLine & vbNewLine
                            LabelYearMsg.Font = New System.Drawing.Font(Me.Font.Bold, 9, Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)

                            Me.Controls.Remove(LabelYearMsg)
                            Me.Controls.Add(LabelYearMsg)

                            AddHandler LabelYearMsg.Click, AddressOf Me.HyperLinkOpenLink

                            Me.Controls.Remove(LabelYearMsg)
                            Me.Controls.Add(LabelYearMsg)
                            LabelYearMsg.BringToFront()

                            LabelYearMsg.Width = 600
                            LabelYearMsg.Height = 230
                            LabelYearMsg.Location = New System.Drawing.Point(8, 50)

                            MaxCount = 1
                            pOpenLink = True

                            ' "tt" gives currentMessage a length, so the later length checks treat
                            ' the popup as having content.
                            currentMessage = "tt"
                            Me.iMin = 10
                            Me.iMax = 200
                        End If

                        ' Update line without the renewal message. When the renewal message is on
                        ' this test fails, so the Else below also runs after the renewal branches.
                        If Me.isShowNewYearMessage = False And Me.iMin < Me.iMax Then

                            LabelUpdate.Text = ""

                            If Me.iMin + 1 = Me.iMax Then
                                LabelUpdate.Text = "Live update(s) available" & vbNewLine & "No " & Me.iMin + 1 & "."
                            Else
                                LabelUpdate.Text = "Live update(s) available" & vbNewLine & "from " & Me.iMin + 1 & " to " & Me.iMax & "."
                            End If

                            LabelUpdate.Font = New System.Drawing.Font(Me.Font.Bold, 10, Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
                            Me.Controls.Remove(LabelUpdate)
                            Me.Controls.Add(LabelUpdate)
                            Me.WebBrowser1.Hide()
                            LabelUpdate.BringToFront()
                            LabelUpdate.Width = 400
                            LabelUpdate.Height = 40
                            Me.YLoc = Me.YLoc
                            LabelUpdate.Location = New System.Drawing.Point(40, 40)

                            Me.WebBrowser1.Height = 80
                            AddHandler LabelUpdate.Click, AddressOf Me.HyperLinkOpen
                            MaxCount = 1
                            pOpenLink = True

                        Else

                            If Me.messages.Count > 0 Then
                                Me.Timer1.Enabled = True

                                ' Shows the entry at the current index; i must lie inside the
                                ' list, which the resets to 0 on close keep true at the start of a
                                ' cycle.
                                currentMessage = messages(i).ToString
                            End If
                            If Me.isShowNewYearMessage = True Then
                                Me.Timer1.Enabled = True
                            End If

                            If currentMessage.Length > 0 Or Me.isShowNewYearMessage = True Then

                                ' Anchors the combo 30 px and the remind link 25 px above the
                                ' bottom edge, right-aligned with a 5 px margin.
                                Me.ComboBox_Hours.Location = New System.Drawing.Point(Me.Width - (ComboBox_Hours.Width + 5), Me.Height - 30)
                                Me.LinkLabel_Remind.Location = New System.Drawing.Point(Me.Width - (LinkLabel_Remind.Width + ComboBox_Hours.Width + 5), Me.Height - 25)
                                Me.ComboBox_Hours.Visible = True
                                Me.LinkLabel_Remind.Visible = True

                                Me.WebBrowser1.Show()
                                Me.WebBrowser1.DocumentText = currentMessage
                            End If
                        End If

                        ' Lets pending window messages run, such as the WebBrowser loading
                        ' DocumentText, before the show starts.
                        System.Windows.Forms.Application.DoEvents()

                    End If


                    ' Starting at Me.i resumes from the saved position instead of from 0.
                    For Me.i = Me.i To Me.MaxCount - 1


                        If Me.messages.Count > 0 Then
                            Me.Timer1.Enabled = True

                            currentMessage = messages(i).ToString
                        End If
                        If Me.isShowNewYearMessage = True Then
                            Me.Timer1.Enabled = True
                        End If

                        If currentMessage.Length > 0 Or Me.isShowNewYearMessage = True Then
                            ' Marks the popup open and parks it 1 px high at the working-area
                            ' bottom, so the following ticks take the grow branch.
                            Me.isPopupOpen = True
                            Timer1.Interval = 100
                            slideTop = Me.iBtm
                            Me.Height = 1
                            Me.Visible = True

                            If Me.iMin < Me.iMax Then
                                Me.Width = 250
                                Me.x = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width
                                Me.x = Me.x - Me.Width - 5
                            End If
                            Me.DesktopLocation() = New Point(Me.x, Me.slideTop)
                            Me.Timer1.Enabled = True
                        End If
                        Me.CheckFstFv = True

                        ' Leaves after every fifth entry (i = 4, 9, ...), moving i one past it for
                        ' the next batch; with fewer entries the loop runs out and i ends at
                        ' MaxCount.
                        If (i + 1) Mod 5 = 0 Or i >= Me.MaxCount Then
                            If i < Me.MaxCount Then
                                Me.isPopupOpen = True ''and pause 
                            End If

                            Me.YLoc = 0
                            Me.i += 1

                            Exit For
                        End If
                    Next

                Else
                    ' And binds tighter than Or, so this reads (slideTop > iTop And currentMessage.Length > 0) Or
                    ' isShowNewYearMessage.
                    If slideTop > iTop And currentMessage.Length > 0 Or Me.isShowNewYearMessage = True Then
                        ' A popup at 2 px or less starts again from height 1 at the working-area
                        ' bottom.
                        If (currentMessage.Length > 0 Or Me.isShowNewYearMessage = True) And Me.Height <= 2 Then
                            Me.isPopupOpen = True
                            Timer1.Interval = 100
                            slideTop = Me.iBtm
                            Me.Height = 1
                            If Me.Height < 5 Then
                                Me.Visible = True
                            End If


                            If Me.iMin < Me.iMax Then
                                Me.Width = 250
                                Me.x = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width
                                Me.x = Me.x - Me.Width - 5
                            End If

                            Me.DesktopLocation() = New Point(Me.x, slideTop)
                            Me.Timer1.Enabled = True

                        End If

                        Me.DesktopLocation() = New Point(Me.x, slideTop)
                        ' The update/renewal layout grows to a fixed 200 px, 2 px per 100 ms tick,
                        ' about 10 s; the remind controls appear once the height passes 150.
                        If Me.iMin < Me.iMax Then

                            If Me.Height < 200 Then

                                slideTop -= 2
                                Me.Height += 2
                                Me.GroupBox1.Width = 250
                                If Me.Height > 150 Then
                                    Me.ComboBox_Hours.Location = New System.Drawing.Point(Me.Width - (ComboBox_Hours.Width + 5), Me.Height - 30)
                                    Me.LinkLabel_Remind.Location = New System.Drawing.Point(Me.Width - (LinkLabel_Remind.Width + ComboBox_Hours.Width + 5), Me.Height - 25)

                                    Me.ComboBox_Hours.Visible = True
                                    Me.LinkLabel_Remind.Visible = True
                                    Me.ComboBox_Hours.BringToFront()
                                    Me.LinkLabel_Remind.BringToFront()
                                Else
                                    Me.ComboBox_Hours.Visible = False
                                    Me.LinkLabel_Remind.Visible = False

                                End If
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                ' At full height the popup is held for HoldInterval, then the next
                                ' tick starts shrinking.
                                ReverseMode = True

                                Timer1.Interval = HoldInterval
                            End If

                        Else


                            ' Message popups get a height proportional to the text length, at
                            ' least 120. Example: 500 characters give 170 px; 200 characters give
                            ' 68, so 120 is used.
                            If currentMessage.Length * 17 / 50 <= 100 Then
                                defaultHeight = 120
                            Else
                                defaultHeight = currentMessage.Length * 17 / 50
                            End If


                            If Me.Height < defaultHeight Then '' Height Control 


                                ' While BoolWeekCheck is set, growth waits until the date in
                                ' TimerInterval is reached; ChangeSettings clears the flag. Each
                                ' growing tick adds 4 px in two steps.
                                If My.Settings.BoolWeekCheck = True Then

                                    If Now.Date >= My.Settings.TimerInterval Then
                                        slideTop -= 2
                                        Me.Height += 2

                                        ' The browser gets the computed height minus 60, at least
                                        ' 40. Example: 500 characters give 170 - 60 = 110 px.
                                        If (currentMessage.Length * 17 / 50) - 60 < 40 Then
                                            Me.WebBrowser1.Height = 40
                                        Else
                                            Me.WebBrowser1.Height = (currentMessage.Length * 17 / 50) - 60
                                        End If

                                        If Me.Height > defaultHeight - 10 Then
                                            Me.ComboBox_Hours.Location = New System.Drawing.Point(Me.Width - (ComboBox_Hours.Width + 5), Me.Height - 30)
                                            Me.LinkLabel_Remind.Location = New System.Drawing.Point(Me.Width - (LinkLabel_Remind.Width + ComboBox_Hours.Width + 5), Me.Height - 25)
                                            Me.ComboBox_Hours.Visible = True
                                            Me.LinkLabel_Remind.Visible = True

                                        Else
                                            Me.ComboBox_Hours.Visible = False
                                            Me.LinkLabel_Remind.Visible = False
                                        End If
                                        System.Windows.Forms.Application.DoEvents()

                                        slideTop -= 2
                                        Me.Height += 2

                                    End If
                                Else


                                    slideTop -= 2
                                    Me.Height += 2

                                    If (currentMessage.Length * 17 / 50) - 60 < 40 Then
                                        Me.WebBrowser1.Height = 40
                                    Else
                                        Me.WebBrowser1.Height = (currentMessage.Length * 17 / 50) - 60
                                    End If

                                    If Me.Height > defaultHeight - 10 Then
                                        Me.ComboBox_Hours.Location = New System.Drawing.Point(Me.Width - (ComboBox_Hours.Width + 5), Me.Height - 30)
                                        Me.LinkLabel_Remind.Location = New System.Drawing.Point(Me.Width - (LinkLabel_Remind.Width + ComboBox_Hours.Width + 5), Me.Height - 25)
                                        Me.ComboBox_Hours.Visible = True
                                        Me.LinkLabel_Remind.Visible = True

                                    Else
                                        Me.ComboBox_Hours.Visible = False
                                        Me.LinkLabel_Remind.Visible = False
                                    End If
                                    System.Windows.Forms.Application.DoEvents()

                                    slideTop -= 2
                                    Me.Height += 2


                                End If

                            Else
                                ' Target height reached: hold, then shrink on the next tick.
                                ReverseMode = True

                                Timer1.Interval = HoldInterval
                            End If


                        End If
                        Me.Timer1.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure collapses the form to 0x0 while the timer keeps running.
            Me.Width = 0
            Me.Height = 0
        End Try
    End Sub

    Private Sub HyperLinkOpen(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' LinkLabel derives from Label, so the cast holds for the labels this handler is attached
        ' to.
        Dim Label As Label = DirectCast(sender, Label)


        Dim updaterStartInfo As New ProcessStartInfo
        ' Starts the updater from the application directory, then End closes this popup process.
        updaterStartInfo.FileName = Path.Combine(My.Application.Info.DirectoryPath, "eTdsLiveUpdate.exe")
        Process.Start(updaterStartInfo)
        Me.Timer1.Enabled = True
        Me.Width = 0
        Me.Height = 0

        End

    End Sub
    ''' <summary>
    ''' Opens a database connection first, so a database failure also yields "", then returns the
    ''' AccessID attribute of the Product node whose MasterKey equals ProductId.
    ''' </summary>
    Private Function GetCDKEY() As String
        Dim dsCdKey As New DataSet
        Try
            Using msCon As New NpgsqlConnection
                Dim msCmd As New NpgsqlCommand
                Dim str As String = ""

                msCon.ConnectionString = strConnectionString
                If msCon.State = ConnectionState.Closed Then msCon.Open()

                Return GetInfoNodeOtherInfoXML(Application.StartupPath & "\XML\ProductInformation.XML", "//Products/Product[@MasterKey='" & Me.ProductId.ToString & "']", "AccessID")
            End Using

        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Decodes the file in place, loads it, writes the wrapped form back, then returns the trimmed
    ''' text of nodename on the first node matched by the XPath nodeStarting that has it; no match
    ''' or any error gives "".
    ''' </summary>
    Public Function GetInfoNodeOtherInfoXML(ByRef sFilename As String, ByRef nodeStarting As String, ByRef nodename As String) As String
        Try
            ' Clears Hidden and ReadOnly so the rewrites below can succeed; a missing file throws
            ' here and returns "".
            File.SetAttributes(sFilename, FileAttributes.Normal)
            Dim xmlDoc As New XmlDocument
            Dim sReturn, newFilename As String
            sReturn = ""
            newFilename = sFilename

            DecryptData(sFilename)

            xmlDoc = New XmlDocument
            xmlDoc.Load(newFilename)
            ' Re-wrapping straight after Load restores the file on disk; later queries run on the
            ' copy held in memory.
            EncryptData(sFilename)
            Dim xmlNodeList As XmlNodeList = xmlDoc.SelectNodes(nodeStarting)

            For Each xmlNode As XmlNode In xmlNodeList
                If xmlNode.Attributes(nodename) IsNot Nothing Then
                    If xmlNode.Attributes(nodename).Name = nodename Then
                        sReturn = xmlNode.Attributes(nodename).InnerXml.ToString.Trim
                        Exit For
                    End If
                End If
            Next
            Return sReturn
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Acts only on paths containing "info" in any case and returns True for others without
    ''' touching them. Otherwise it replaces the wrapped file with the decoded, re-saved XML; on
    ''' failure it returns the default False.
    ''' </summary>
    Public Function DecryptData(ByVal XMLFilePath As String) As Boolean

        If (XMLFilePath.ToLower.Contains("info")) = False Then
            Return True
        End If

        Try

            Dim str As String


            str = System.IO.File.ReadAllText(XMLFilePath)

            ' A file already holding plain XML is wrapped first, so both plain and wrapped files
            ' end up decoded by the steps below.
            If (str.Contains("UsersAttribute")) Then

                EncryptData(XMLFilePath)

                str = System.IO.File.ReadAllText(XMLFilePath)

            End If


            ' Removes the 7-character prefix and suffix that EncryptData adds.
            str = String.Copy(str.Substring(7))
            str = String.Copy(str.Substring(0, str.Length - 7))

            Dim encoding As UTF8Encoding = New UTF8Encoding()
            Dim u_decode As Decoder = encoding.GetDecoder()

            Dim encodedChar() As Byte = Convert.FromBase64String(str)
            Dim charCount As Integer = u_decode.GetCharCount(encodedChar, 0, encodedChar.Length)
            Dim decodedChar(charCount) As Char
            u_decode.GetChars(encodedChar, 0, encodedChar.Length, decodedChar, 0)

            Dim decodedDirect As String = New String(decodedChar)


            System.IO.File.SetAttributes(XMLFilePath, FileAttributes.Normal)

            Dim XML As New XmlDocument

            ' Parsing through XmlDocument makes a body that is not well-formed XML fail before
            ' anything is written.
            XML.InnerXml = decodedDirect

            XML.Save(XMLFilePath)

            Return True

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Trims the file, encodes it as UTF-8 Base64 and writes it back between a fixed 7-character
    ''' prefix and suffix, which DecryptData and DecryptString strip. Paths without "info" are left
    ''' alone and return True.
    ''' </summary>
    Public Function EncryptData(ByVal XMLFilePath As String) As Boolean
        If (XMLFilePath.ToLower.Contains("info")) = False Then
            Return True
        End If

        Try
            Dim str As String = System.IO.File.ReadAllText(XMLFilePath).Trim

            Dim bytesToEncode(str.Length) As Byte
            bytesToEncode = System.Text.Encoding.UTF8.GetBytes(str)
            Dim encodedText As String = Convert.ToBase64String(bytesToEncode)

            System.IO.File.SetAttributes(XMLFilePath, FileAttributes.Normal)
            System.IO.File.WriteAllText(XMLFilePath, "G$H01L2" & encodedText & "X#45YR0")

            Return True
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim sf As New StackFrame
            sf = st.GetFrame(2)

            Return False
        End Try

    End Function


    ''' <summary>
    ''' Opens the renewal product page for the key from GetCDKEY, then hides the popup. An empty key
    ''' exits with nothing shown.
    ''' </summary>
    Private Sub HyperLinkOpenLink(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Label As Label = DirectCast(sender, Label)
        Dim LabelText As String = ""


        Try
            If IsConnectionAvailable() = True Then


                Dim CDKEY As String = GetCDKEY()
                If CDKEY = "" Then Exit Sub

                LabelText = "https://www.vendor.example/bookstore/product/40009737-e-tds-returns-single-user-tax-year-2026-27&pt=2&mid=5&cdkey=" & CDKEY & ""
                ' Server mode, set from the command line in Form1_Load, selects the multi-user
                ' product page.
                If IsServer = True Then
                    LabelText = "https://www.vendor.example/bookstore/product/40009738-e-tds-returns-multi-user-tax-year-2026-27&pt=2&mid=5&cdkey=" & CDKEY & ""
                End If



                ' On .NET Framework, Process.Start with a URL opens it in the default browser.
                Process.Start(LabelText)

            Else
                ' Offline: the page is not opened and the timer stops unless the renewal message
                ' is enabled.
                MsgBox("Internet connection is required to open the Site", MsgBoxStyle.Information, sApplicationName)
                If Me.isShowNewYearMessage = False Then
                    Me.Timer1.Enabled = False
                End If

                Exit Sub

            End If

            Me.Timer1.Enabled = True
            Thread.Sleep(500)
        Catch ex As Exception

        End Try



        Me.Visible = False
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Retries until the Max(LiveUpdateNo) query succeeds; each failure first runs a table-creating
    ''' statement through ExecuteQuery. The returned table "LiveUpdate" has one row with one column.
    ''' </summary>
    Private Function GetLiveUpdateNo() As DataSet

        While True

            Dim ds As New DataSet
            Dim ad As NpgsqlDataAdapter
            Try
                Dim con As New NpgsqlConnection
                con.ConnectionString = strConnectionString
                ' Fill opens and closes the connection itself, so no explicit Open is needed.
                ad = New NpgsqlDataAdapter("Select Max(LiveUpdateNo) From eTDSLiveUpdate", con)
                ad.Fill(ds, "LiveUpdate")
                RetryCheckCounter = 0
                Return ds
            Catch ex As Exception
                ' The statement also seeds a row numbered 2600, so Max has a value on a fresh
                ' database.
                ExecuteQuery("IF (NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'etdsLiveUpdate')) BEGIN CREATE TABLE etdsLiveUpdate([LiveUpdateNo] [nvarchar](50) NULL, [Description] [nvarchar](255) NULL, [DateOfLiveUpdate] [nvarchar](50) NULL) ON [PRIMARY]; INSERT INTO etdsLiveUpdate(LiveUpdateNo,[Description],DateOfLiveUpdate) VALUES(2600, 'As on Jan 15, 2025','15/01/2025') END")
                RetryCheckCounter += 1
                ' Example: after the 11th consecutive failure the counter is 11, the error is
                ' shown and End stops the process.
                If RetryCheckCounter > 10 Then
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Information, sApplicationName)
                    End
                End If


            End Try
        End While

    End Function

    ''' <summary>
    ''' Turns off the date gate used in Timer1_Tick, persists that setting, sets the tick interval
    ''' to the remembered minutes and collapses the form. Example: 120 minutes give 7,200,000 ms;
    ''' one week, 10080 minutes, gives 604,800,000 ms, within Integer range.
    ''' </summary>
    Public Sub ChangeSettings()
        My.Settings.BoolWeekCheck = False
        My.Settings.Save()
        Me.Timer1.Interval = rememberInterval * 60000
        Me.Timer1.Enabled = True
        Me.CheckInterval = rememberInterval * 60000
        Me.i = 0
        Me.isPopupOpen = False

        Me.Width = 0
        Me.Height = 0
    End Sub

    ''' <summary>
    ''' Runs one statement and returns the first column of the first row; any failure returns "".
    ''' The Using block disposes the connection on both paths.
    ''' </summary>
    Public Function ExecuteQuery(ByVal strQry) As String
        Try
            Using msCon As New NpgsqlConnection
                Dim msCmd As New NpgsqlCommand
                Dim retVal As Object


                msCon.ConnectionString = strConnectionString
                If msCon.State = ConnectionState.Closed Then msCon.Open()

                msCmd = New NpgsqlCommand(strQry, msCon)
                retVal = msCmd.ExecuteScalar()
                Return retVal
            End Using

        Catch ex As Exception
        End Try
        Return ""
    End Function



    Private Function AcceptValidCertificates(ByVal sender As Object, ByVal certification As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
        ' Returns True only when there are no policy errors, so any chain or name mismatch fails
        ' the request.
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Sends a GET to sUrl and turns the JSON wrapper's Data into a table; the wrapper type is
    ''' chosen from the query string. Any failure or a False Success gives a DataSet with no tables,
    ''' and callers that index Tables(0) then throw.
    ''' </summary>
    Public Function CheckData(ByVal sUrl As String) As DataSet
        Dim dsDbData As New DataSet
        Try

            ' These ServicePointManager settings are process-wide and are set again on every call.
            ServicePointManager.Expect100Continue = True

            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf AcceptValidCertificates)

            Dim request As HttpWebRequest = CType(WebRequest.Create(sUrl), HttpWebRequest)
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)

            Dim sr As New StreamReader(response.GetResponseStream)
            Dim sData As String
            sData = sr.ReadToEnd()
            ' Every "Date" in the raw text, keys and values alike, becomes "sDate";
            ' GetDataTableFromJsonString turns them back, so "DateOfLiveUpdate" comes through
            ' unchanged.
            sData = sData.Replace("Date", "sDate")
            sr.Close()

            Dim jsonObj As JObject = JObject.Parse(sData)

            If Not jsonObj Is Nothing Then

                ' The version URL contains "?LiveUpdateNo" and takes the second branch; the
                ' message URL, with "?code", takes the last.
                If sUrl.Contains("?key") = True Then
                    Dim json As GetJsonDataKey
                    json = JsonConvert.DeserializeObject(Of GetJsonDataKey)(jsonObj.Root.ToString())

                    If json.Success Then
                        dsDbData.Tables.Add(GetDataTableFromJsonString(JsonConvert.SerializeObject(json.Data)))
                    End If

                ElseIf sUrl.Contains("?LiveUpdateNo") = True Then
                    Dim json As GetJsonLiveupdateListData
                    json = JsonConvert.DeserializeObject(Of GetJsonLiveupdateListData)(jsonObj.Root.ToString())

                    If json.Success Then
                        dsDbData.Tables.Add(GetDataTableFromJsonString(JsonConvert.SerializeObject(json.Data)))
                    End If
                Else
                    Dim json As GetJsonData
                    json = JsonConvert.DeserializeObject(Of GetJsonData)(jsonObj.Root.ToString())

                    If json.Success Then
                        dsDbData.Tables.Add(GetDataTableFromJsonString(JsonConvert.SerializeObject(json.Data)))
                    End If

                End If

            End If

        Catch ex As Exception

        End Try

        Return dsDbData

    End Function


    Public Function GetDataTableFromJsonString(ByVal json As String) As DataTable
        json = json.Replace("sDate", "Date") '' When send data xml compatible format hence Date replace with sDate
        ' Json.NET converts a JSON array of objects to a DataTable and infers the column types
        ' from the first row.
        Return JsonConvert.DeserializeObject(Of DataTable)(json)
    End Function

End Class
