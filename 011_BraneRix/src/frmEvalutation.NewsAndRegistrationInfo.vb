' Runs the evaluation form's scrolling news label and its registration details view.
' UpDateNewsText keeps a stamped local copy of a web news feed. It refetches the copy through
' GetNewsUpdatedText when the stamp differs from the current date and AM/PM half, then parses it
' into ModGlobal.NewsUpdates. NextNews hands one title at a time to lblNews and advances
' ModGlobal.NewsCounter, which lblNews_Click uses to open the matching link.
' UpdateLVUserRegistrationInfo turns the product info XML into an HTML page, and ShowPnlReg hosts
' the registration panel in a modal dialog that PictureBox26_Click finds by name and closes.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Threading
Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

#Region "Windows Message"
#End Region

#Region "update News at running time"
    ''' <summary>
    ''' Starts a background load of the news list while none has been parsed, then shows the next
    ''' stored title. Once the counter reaches the row count, it reloads on this thread, and that
    ''' reload resets the counter to 0.
    ''' </summary>
    Private Sub NextNews()
        Try
            ' bolNewsUpdated becomes True only when UpDateNewsText stores a title that has a link,
            ' so until then each call creates and starts a new loader thread.
            If Not ModGlobal.bolNewsUpdated Then
                ChkThrd = New Thread(AddressOf UpDateNewsText)
                If ChkThrd.ThreadState = Threading.ThreadState.Unstarted Then
                    Me.Timer1.Interval = 2000
                    ChkThrd.Start()
                End If
            End If

            ' NewsUpdates holds one row per news item (column 0 the title, column 1 the link).
            ' When the counter reaches the row count, the list is reloaded and the counter reset
            ' to 0.
            If ModGlobal.NewsCounter <> ModGlobal.NewsUpdates.GetLength(0) Then
                ' The local loop variable only bounds the attempts, while the qualified
                ' ModGlobal.NewsCounter is the row pointer. With two columns, Length is twice the
                ' row count, so there are more attempts than rows.
                For NewsCounter As Integer = 0 To ModGlobal.NewsUpdates.Length
                    ' At most one title is set per call, because the label is no longer empty
                    ' after the first one. Empty rows are passed over up to the row count.
                    If Me.lblNews.Text = "" AndAlso ModGlobal.NewsCounter < ModGlobal.NewsUpdates.GetLength(0) Then
                        Me.lblNews.Text = ModGlobal.NewsUpdates(ModGlobal.NewsCounter, 0)
                        ' One tooltip per form serves every title.
                        Static newsToolTip As New System.Windows.Forms.ToolTip
                        newsToolTip.ShowAlways = True
                        newsToolTip.SetToolTip(Me.lblNews, "Click to read this News from Web")
                        ' Re-enables the timer, which lblNews_MouseMove stops while the pointer is
                        ' over the label.
                        Me.Timer1.Enabled = True
                        ModGlobal.NewsCounter = ModGlobal.NewsCounter + 1
                    End If
                Next
            Else
                ' Every row has been passed, so the thread reference is dropped and the list
                ' reloaded synchronously; UpDateNewsText sets NewsCounter back to 0, so the next
                ' call starts from the first title.
                ChkThrd = Nothing
                UpDateNewsText()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Restarts the timer when the pointer leaves Panel9, as lblNews_MouseLeave does for the label.
    ''' </summary>
    Private Sub Panel9_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel9.MouseLeave
        Me.Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills NewsUpdates from the cached file newfileText.xml in the application folder. If the
    ''' file is missing, it is fetched and written, and nothing is parsed on this call. Otherwise it
    ''' is refetched when its stamp is stale, then split into title and link rows.
    ''' </summary>
    Public Sub UpDateNewsText()
        Try
            Dim strTextTitle() As String
            ReDim strTextTitle(0)
            Dim timeText As Object = ""
            Dim i As Integer = 0
            Dim NewsCount As Integer = 0
            ' Resetting the counter here makes any reload restart the display from row 0.
            ModGlobal.NewsCounter = 0
            Dim newfileText As String

            If Not File.Exists(ModGlobal.ApplicationDirectoryPath + "\newfileText.xml") Then
                newfileText = ""
                ' Clearing the flag lets GetNewsUpdatedText really fetch; while the flag is True,
                ' that function returns its argument unchanged.
                ChkThrdStarted = False
                newfileText = Me.GetNewsUpdatedText(newfileText)
                If newfileText.Trim <> "" Then
                    File.WriteAllText(ModGlobal.ApplicationDirectoryPath + "\newfileText.xml", newfileText, System.Text.Encoding.Default)
                End If
                ' Runs even when nothing was written; if the file still does not exist this
                ' throws, and the handler below logs the error.
                IO.File.SetAttributes(ModGlobal.ApplicationDirectoryPath + "\newfileText.xml", IO.FileAttributes.Normal)
            Else
                newfileText = File.ReadAllText(ModGlobal.ApplicationDirectoryPath + "\newfileText.xml", System.Text.Encoding.Default)
                ' Yields the AM/PM half used in the stamp: the text after the space in e.g.
                ' "14:05:09 PM" is "PM", with the designator set by the current culture.
                timeText = Format(Date.Now, "HH:mm:ss tt").ToString
                Dim WD As Date = Date.Now
                WD = WD.ToShortDateString
                ' The stored stamp is the text between the first <newsdated> and </newsdated>,
                ' written as dd-MM-yyyy$ followed by the AM/PM designator. Any difference, such as
                ' a new day or the move from AM to PM, triggers a refetch. A file without
                ' <newsdated> makes Substring throw, which ends in the log.
                If WD.ToString("dd-MM-yyyy") + "$" + timeText.ToString.Substring(timeText.ToString.IndexOf(" "), timeText.ToString.Length - timeText.ToString.IndexOf(" ")).Trim <> newfileText.Substring(newfileText.IndexOf("<newsdated>") + ("<newsdated>").Length, newfileText.IndexOf("</newsdated>") - (newfileText.IndexOf("<newsdated>") + ("<newsdated>").Length)) Then
                    newfileText = ""
                    ChkThrdStarted = False
                    newfileText = Me.GetNewsUpdatedText(newfileText)
                    ' An empty fetch result leaves the cached file untouched.
                    If newfileText.Trim <> "" Then
                        IO.File.SetAttributes(ModGlobal.ApplicationDirectoryPath + "\newfileText.xml", IO.FileAttributes.Normal)
                        IO.File.WriteAllText(ModGlobal.ApplicationDirectoryPath + "\newfileText.xml", newfileText, System.Text.Encoding.Default)
                    End If
                End If

                ' Each piece after the first starts with a title's text, followed by </title> and,
                ' for feed items, a <link> element.
                strTextTitle = Split(newfileText, "<title>")
                If strTextTitle.Length > 0 Then
                    ' The row bound equals the piece count, so there is one row more than pieces.
                    ' Rows are filled from 0 only for pieces with a link, and the rest stay
                    ' Nothing, which leaves the label empty so NextNews moves on.
                    ReDim ModGlobal.NewsUpdates(strTextTitle.Length, 1)
                    For i = 0 To strTextTitle.Length - 1

                        ' A piece without <link> after its start is dropped and NewsCount does not
                        ' move, so stored rows stay contiguous. For "Foo</title><link>abc</link>",
                        ' <LINK> is at 12, the link starts at 18, and its length is 21 - 12 - 6 =
                        ' 3, giving "abc".
                        If strTextTitle(i).ToUpper.IndexOf("<LINK>") > 0 Then
                            ModGlobal.bolNewsUpdated = True
                            ' The title runs up to </title>, gets 100 leading spaces, has the
                            ' listed character sequences replaced and loses escaped <b>, </b> and
                            ' <br> tags. A linked piece without </title> makes Substring throw.
                            ModGlobal.NewsUpdates(NewsCount, 0) = Space(100) + strTextTitle(i).Substring(0, strTextTitle(i).ToString.IndexOf("</title>")).Replace(".com.", ".com").Replace("â€˜", "'").Replace("â€™", "'").Replace("â€œ", """""").Replace("â€" & ChrW(157), """").Replace("&lt;/b&gt;", "").Replace("&lt;br&gt;", "").Replace("&lt;b&gt;", "").Replace("â€""", "")
                            ' The tags are found in the upper-cased text, using 1-based InStr
                            ' positions, and the link is cut from the text as received, so it
                            ' keeps its case. The 6 is Len("<LINK>").
                            ModGlobal.NewsUpdates(NewsCount, 1) = Mid(strTextTitle(i), InStr(1, UCase(strTextTitle(i)), "<LINK>", vbBinaryCompare) + Len("<LINK>"), InStr(1, UCase(strTextTitle(i)), "</LINK>", vbBinaryCompare) - InStr(1, UCase(strTextTitle(i)), "<LINK>", vbBinaryCompare) - 6)
                            NewsCount += 1
                        End If

                    Next
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged; rows stored before the failure remain and the counter stays
            ' at 0.
            Dim trace As StackTrace = New StackTrace(ex, True)
            Dim previousframe As StackFrame = New StackFrame()
            trace.GetFrame(2)
            ModGlobal.WriteLog("Error = " + ex.Message.ToString + " : Methodname = " + previousframe.GetMethod().Name.ToString + " : Linenumber = " & previousframe.GetFileLineNumber(), "")
        End Try
    End Sub
    ''' <summary>
    ''' Downloads the feed from My.Settings.NewsUrl and puts a &lt;newsdated&gt; stamp in front of
    ''' every &lt;title&gt;. ChkThrdStarted is set on entry and not cleared here, so later calls
    ''' return the argument untouched until a caller resets the flag, as both branches of
    ''' UpDateNewsText do.
    ''' </summary>
    Private Function GetNewsUpdatedText(ByVal newfileText As String) As String
        If Not ChkThrdStarted Then
            ChkThrdStarted = True
            Dim timeText As Object = Format(Date.Now, "HH:mm:ss tt").ToString

            Try
                ' With no connection, the argument passes straight to the final Replace, so an
                ' empty argument gives an empty result.
                If ModGlobal.IsConnectionAvailable Then
                    Try
                        Dim request As System.Net.HttpWebRequest
                        request = System.Net.WebRequest.Create(My.Settings.NewsUrl)
                        ' On a timeout or any other failure the function returns an empty string,
                        ' which UpDateNewsText treats as nothing to write.
                        request.Timeout = 2000
                        ' Encoding.Default is the system ANSI code page, the same one
                        ' UpDateNewsText uses to read and write the cache file.
                        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.Default
                        ' The response and its reader are closed also when reading fails.
                        Using response As System.Net.HttpWebResponse = request.GetResponse(), reader As StreamReader = New StreamReader(response.GetResponseStream(), myEncoding)
                            newfileText = ""
                            newfileText = reader.ReadToEnd
                            response.Close()
                            reader.Close()
                        End Using
                    Catch ex As Exception
                        Return ""
                    End Try
                End If
            Catch ex As Exception
                Return ""
            End Try
            ' Because the stamp sits before <title>, splitting on <title> leaves it at the tail of
            ' the previous piece, outside any title text; UpDateNewsText reads only the first one.
            Return newfileText.Replace("<title>", "<newsdated>" + CDate(Date.Now.ToShortDateString).ToString("dd-MM-yyyy") + "$" + timeText.ToString.Substring(timeText.ToString.IndexOf(" "), timeText.ToString.Length - timeText.ToString.IndexOf(" ")).Trim + "</newsdated><title>")
        Else
            ' Flag already set: no fetch, and the caller's text comes back as given.
            Return newfileText
        End If


    End Function
    Private Sub lblNews_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNews.MouseLeave
        Me.Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Timer1 is stopped while the pointer moves over the label; either MouseLeave handler starts
    ''' it again.
    ''' </summary>
    Private Sub lblNews_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNews.MouseMove
        Me.Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' NextNews increments NewsCounter right after showing a title, so NewsCounter - 1 is the row
    ''' on screen. With the counter at 0 the index is -1, the exception is swallowed and the click
    ''' does nothing.
    ''' </summary>
    Private Sub lblNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNews.Click
        Try
            ' Opens the URL as received, turning &amp; back into &.
            ModGlobal.LoadExternalUrl(ModGlobal.NewsUpdates(ModGlobal.NewsCounter - 1, 1).ToString.Replace("&amp;", "&"))
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " MINIMIXE DEFECT"

    ''' <summary>
    ''' Hides PictureBox3 and sets Label4 to AliceBlue; PictureBox18_Click restores both.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.PictureBox3.Visible = False
        Me.Label4.BackColor = Color.AliceBlue
    End Sub
    Private Sub PictureBox18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.PictureBox3.Visible = True
        Me.Label4.BackColor = Color.WhiteSmoke
    End Sub
#End Region

    ''' <summary>
    ''' Shows PNL_RegistrationDetails in a borderless modal dialog; only Imag's width and height are
    ''' read. The registration page is rebuilt first. The dialog's Name is what PictureBox26_Click
    ''' looks for in Application.OpenForms to close it.
    ''' </summary>
    Public Sub ShowPnlReg(ByRef Imag As Panel)

        Dim frmPnlRegDetails As New Form
        frmPnlRegDetails.AutoScaleMode = Windows.Forms.AutoScaleMode.None
        frmPnlRegDetails.ShowInTaskbar = False
        frmPnlRegDetails.ShowIcon = False
        frmPnlRegDetails.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmPnlRegDetails.Width = Imag.Width
        frmPnlRegDetails.Height = Imag.Height
        UpdateLVUserRegistrationInfo()
        frmPnlRegDetails.Name = "RegistrationInformation"
        ' Adding the panel to the new form takes it out of this form. It is taken out of the
        ' dialog again before the dialog is disposed.
        frmPnlRegDetails.Controls.Add(Me.PNL_RegistrationDetails)
        PNL_RegistrationDetails.Dock = DockStyle.Fill
        frmPnlRegDetails.BackColor = Color.WhiteSmoke
        frmPnlRegDetails.StartPosition = FormStartPosition.CenterScreen
        frmPnlRegDetails.TopLevel = True
        PNL_RegistrationDetails.Show()
        ' Blocks until the dialog closes, for example through PictureBox26_Click.
        frmPnlRegDetails.ShowDialog()
        ' Form.Dispose also disposes the form's child controls, so removing the panel first keeps
        ' it usable for the next call.
        frmPnlRegDetails.Controls.Remove(Me.PNL_RegistrationDetails)
        frmPnlRegDetails.Dispose()
    End Sub
    ''' <summary>
    ''' Builds an HTML page from the product info XML. For each Product it adds a heading, plan
    ''' lines, a status block with Activate, Renew or Purchase buttons and a table of CD keys. It
    ''' then writes UserDetails.html and loads it into WebBrowser1. No exception is caught here, so
    ''' errors reach the caller.
    ''' </summary>
    Public Sub UpdateLVUserRegistrationInfo()

        Dim intCount As Integer = 0
        ModGlobal.WriteLog("Getting Details about registration : -----------------------------------------", Environment.StackTrace)
        Dim XMLObj As New XmlDocument
        ' The file is decrypted just long enough to load it and, after a successful load, is
        ' encrypted again at once.
        ModGlobal.DecryptData(strProductInfoPath)
        XMLObj.Load(ModGlobal.strProductInfoPath)
        ModGlobal.EncryptData(strProductInfoPath)
        Dim m_nodelist As XmlNodeList
        Dim m_node As XmlNode
        Dim m_nodelistUserRegistrationProducts As XmlNodeList

        ' The single word Info in the body is the placeholder filled at the end. The page's Reload
        ' script puts a button's id, Activate or Renew, into the page's status text.
        Dim strData As String = "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN""><HTML><HEAD><TITLE></TITLE><style type=""text/css"">.dir{display:block; padding-left:20px;} .style1{Font-family: Arial; font-size:16px; color: #0887CA;}.style2{Font-family: Arial; font-size:13px;}.bor table td {border:1px solid #ccc; font-size:13px; whitespace:nowrap; padding:5px;} .bor-1px {border:1px solid gray;} p{margin:5px 0px 5px 0px; padding:0px;}</style><script>function Reload(id){this.status=id}</script></HEAD><BODY style=""font-family:Arial;"">Info</BODY></HTML>"
        Dim strInfo As String = ""
        m_nodelist = XMLObj.SelectNodes("//Product")
        Dim bol As Boolean = False
        ' A TrialDays1 of RunningBackDate puts a red system-date warning at the top.
        If TrialDays1 = "RunningBackDate" Then
            strInfo &= "<p class=""style1"" style=""color:red;""><center><strong style=""color:red;"">Please check system date. Changing system date may expire your activation.</center></strong></p>"
        End If
        For Each m_node In m_nodelist
            ' Key numbering restarts at 1 for each product.
            intCount = 1
            strInfo &= "<p class=""style1""><strong>" & m_node.Attributes("ProductName").Value & "</strong></p>"
            m_nodelistUserRegistrationProducts = m_node.ChildNodes
            For Each m_nodeRegProd As XmlNode In m_nodelistUserRegistrationProducts
                ' A child without a Plans attribute, or a non-element child with no attributes,
                ' throws on .Value and is skipped by the empty handler.
                Try
                    If Not m_nodeRegProd.Attributes("Plans").Value Is Nothing Then
                        strInfo &= "<p class=""style2""><i>Plan Descreption</i> : " & m_nodeRegProd.Attributes("Plans").Value & "</p>"
                    End If
                Catch ex As Exception
                End Try
            Next
            Dim strRem As String = ""
            ' Branch order matters: once bol is set, a later Not Activated product skips this
            ' branch and, unless its status is Key Expired, is shown as Activated.
            If m_node.Attributes("Status").Value.Trim = "Not Activated" And Not bol Then
                If CheckValidDemoPeriod() = "Demo" Then
                    strInfo &= "<DIV class=""dir""><table cellpadding=""0"" cellspacing=""0"" width=""50%""><tr>Status : <span style=""color:red;"">Trial Period &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Activate"" onclick=""Reload(this.id)"" value=""Activate"" /></span></td></td>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Purchase"" onclick=""javascript:window.open('https://www.publisher.example/bookstore/online-cd.aspx')"" value=""Purchase"" /><td></td></tr></table>"
                Else
                    strInfo &= "<DIV class=""dir""><table cellpadding=""0"" cellspacing=""0"" width=""50%""><tr>Status : <span style=""color:red;"">" & m_node.Attributes("Status").Value & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Activate"" onclick=""Reload(this.id)"" value=""Activate"" /></span></td></td>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Purchase"" onclick=""javascript:window.open('https://www.publisher.example/bookstore/online-cd.aspx')"" value=""Purchase"" /><td></td></tr></table>"
                End If
            ElseIf m_node.Attributes("Status").Value.Trim = "Key Expired" Then
                strInfo &= "<DIV class=""dir""><table cellpadding=""0"" cellspacing=""0"" width=""50%""><tr>Status : <span style=""color:red;"">" & m_node.Attributes("Status").Value & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Renew"" onclick=""Reload(this.id)"" value=""Renew"" /></span></td>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Purchase"" onclick=""javascript:window.open('https://www.publisher.example/bookstore/online-cd.aspx')"" value=""Purchase"" /><td></td></tr></table>"
            ElseIf bol Then
                strInfo &= "<DIV class=""dir""><table cellpadding=""0"" cellspacing=""0"" width=""50%""><tr>Status : <span class=""style1"">Activated</span></td></tr></table>"
            Else
                ' Reached when the status is neither Not Activated nor Key Expired and bol is
                ' False. A MasterKey of 3597 sets bol for every product after this one.
                If m_node.Attributes("MasterKey").Value = "3597" Then
                    bol = True
                End If
                Dim i As Integer = m_node.ChildNodes.Count

                ' Runs to Count inclusive; the extra index and children without RemingDays throw
                ' and are skipped, so strRem keeps the value from the last child that has it.
                For K As Integer = 0 To i
                    Try
                        strRem = m_node.ChildNodes(K).Attributes("RemingDays").Value
                    Catch ex As Exception
                    End Try
                Next
                ' strRem is converted to a number for this comparison: "12" gives the red status
                ' with Renew and Purchase, while "45" gives the plain status.
                If strRem <= 31 Then
                    strInfo &= "<DIV class=""dir""><table cellpadding=""0"" cellspacing=""0"" width=""50%""><tr>Status : <span style=""color:red;"">" & m_node.Attributes("Status").Value & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Renew"" onclick=""Reload(this.id)"" value=""Renew"" /></span></td>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<input type=""button"" id=""Purchase"" onclick=""javascript:window.open('https://www.publisher.example/bookstore/online-cd.aspx')"" value=""Purchase"" /><td></td></tr></table>"
                Else
                    strInfo &= "<DIV class=""dir""><table cellpadding=""0"" cellspacing=""0"" width=""50%""><tr>Status : <span class=""style1"">" & m_node.Attributes("Status").Value & "</span></td></tr></table>"
                End If

            End If

            ' The leading // searches the whole document, so this matches the CDKeyAttributes of
            ' every Product with this MasterKey, not only those under m_node.
            Dim cdkeys As XmlNodeList = m_node.SelectNodes("//Products/Product[@MasterKey='" & m_node.Attributes("MasterKey").Value & "']/CDKeyAttributes")
            If cdkeys.Count > 0 Then
                strInfo &= "<div class=""bor""><table cellpadding=""0"" cellspacing=""0"" width=""95%"">"
            End If
            For Each cdkey As XmlNode In cdkeys
                Dim expiry As String = cdkey.Attributes("date_of_deactivation").Value.ToString
                ' date_of_deactivation is read as day-month-year split on "-": the day before the
                ' first dash, the month between the dashes and a four-digit year after the last.
                ' One day is subtracted, so a key deactivating on the first of a month shows the
                ' last day of the previous month, formatted dd-MM-yyyy.
                expiry = CDate(New DateTime(CInt(expiry.Substring(expiry.LastIndexOf("-") + 1, 4)), CInt(expiry.Substring(expiry.IndexOf("-") + 1, expiry.LastIndexOf("-") - (expiry.IndexOf("-") + 1))), CInt(expiry.Substring(0, expiry.IndexOf("-")))).AddDays(-1).ToShortDateString).ToString("dd-MM-yyyy")

                strInfo &= "<tr><td>" & intCount & ".</td>"
                strInfo &= "<td><span style=""color: #CC0000;"">Licence Key :</span> <br/>" & cdkey.Attributes("CDKey").Value & "</td>"
                strInfo &= "<td><span style=""color: #CC0000;"">Serialization Key :</span> <br/>" & cdkey.Attributes("SerialKey").Value & "</td>"
                strInfo &= "<td><span style=""color: #CC0000;"">Activation Date :</span> <br/>" & cdkey.Attributes("date_of_activation").Value & "</td>"
                strInfo &= "<td><span style=""color: #CC0000;"">Expiry Date :</span> <br/>" & expiry & "</td>"
                strInfo &= "<td><span style=""color: #CC0000;"">Status :</span> <br/>" & cdkey.Attributes("Status").Value & "</td></tr>"
                intCount = intCount + 1
            Next
            If cdkeys.Count > 0 Then
                strInfo &= "</table></div>"
            End If

            strInfo &= "</DIV>"
        Next
        ' Replace changes every occurrence of Info in the template, which holds it once.
        strData = strData.Replace("Info", strInfo)
        ' Written with File.WriteAllText's default UTF-8 encoding and opened from disk by the
        ' browser; PictureBox26_Click deletes this file.
        File.WriteAllText(ModGlobal.ApplicationDirectoryPath + "\UserDetails.html", strData)
        Me.WebBrowser1.Navigate(ModGlobal.ApplicationDirectoryPath + "\UserDetails.html")
        ModGlobal.WriteLog("Details about registration complete : -----------------------------------------", Environment.StackTrace)

    End Sub


    ''' <summary>
    ''' Handles clicks on both PictureBox26 and PictureBox18. Deletes the generated page, then
    ''' closes the dialog named RegistrationInformation, which lets ShowDialog return in ShowPnlReg
    ''' so the panel is detached and the dialog disposed. Each step has its own handler, so a failed
    ''' delete does not stop the close.
    ''' </summary>
    Private Sub PictureBox26_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox26.Click, PictureBox18.Click
        Try
            If File.Exists(ModGlobal.ApplicationDirectoryPath + "\UserDetails.html") Then
                File.Delete(ModGlobal.ApplicationDirectoryPath + "\UserDetails.html")
            End If
        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
        Try
            For Each singleFrm As Form In Application.OpenForms
                If singleFrm.Name = "RegistrationInformation" Then
                    ' Closing the form changes OpenForms, so the loop ends here.
                    singleFrm.Close()
                    Exit For
                End If

            Next
        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub


#Region "Windows Message"
    Public Sub MaximixeDownloader()

    End Sub
    Public Sub PostString(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String)
    End Sub
    Private Sub SendString()
    End Sub
    ''' <summary>
    ''' Deletes files depth first, with subfolders handled by recursion before this folder's files;
    ''' directories stay in place. Returns False only if listing this folder's files fails.
    ''' Recursive results and failures on single files are not reported.
    ''' </summary>
    Private Function ForceDeleteFolder(ByVal strFolderName As String) As Boolean
        Try
            Dim subfolder As String
            For Each subfolder In Directory.GetDirectories(strFolderName)
                ForceDeleteFolder(subfolder)
            Next
        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
        Try
            Dim strFile As String
            If Directory.GetFiles(strFolderName).Length > 0 Then
                For Each strFile In Directory.GetFiles(strFolderName)
                    Try
                        ' Resetting the attributes to Normal clears ReadOnly, so File.Delete can
                        ' remove the file.
                        IO.File.SetAttributes(strFile, IO.FileAttributes.Normal)
                        IO.File.SetAttributes(strFile, IO.FileAttributes.Normal)
                        File.Delete(strFile)
                        ' Lets the UI process pending messages between deletions.
                        Application.DoEvents()
                    Catch ex As Exception

                    End Try
                Next
            End If
            Return True
        Catch ex As Exception
            ModGlobal.WriteLog(ex.Message.ToString, Environment.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns a validity length in days: 365 × yrs (1095 with the default 3) when an entry of the
    ''' comma-separated list contains strCDKey, otherwise 365.
    ''' </summary>
    Public Function CheckCDKey3Years(ByVal strCDKey As String, Optional ByVal yrs As Integer = 3) As Integer
        Dim strItemList As String = ""
        strItemList = ""
        Dim strItem3yrs As String() = strItemList.Split(",")
        For index As Integer = 0 To strItem3yrs.Length - 1
            If strItem3yrs(index).Contains(strCDKey) Then
                Return 365 * yrs
            End If
        Next
        Return 365
    End Function
#End Region
    ''' <summary>
    ''' Creates a new balloon ToolTip on each call, registers strMsgTxt for hover on target and also
    ''' shows it at once. The icon checks run in order and a later match wins, so "info warn" gives
    ''' Warning; a type matching none keeps the default icon.
    ''' </summary>
    Public Sub AddToolTip(ByVal target As Object, ByVal strTitleTxt As String, ByVal strMsgTxt As String, ByVal strIconType As String)
        Dim howToolTip As New ToolTip
        howToolTip.IsBalloon = True
        howToolTip.Active = True
        If strIconType.ToLower.Contains("info") Then
            howToolTip.ToolTipIcon = ToolTipIcon.Info
        End If
        If strIconType.ToLower.Contains("err") Then
            howToolTip.ToolTipIcon = ToolTipIcon.Error
        End If
        If strIconType.ToLower.Contains("warn") Then
            howToolTip.ToolTipIcon = ToolTipIcon.Warning
        End If
        If strIconType.ToLower.Contains("none") Then
            howToolTip.ToolTipIcon = ToolTipIcon.None
        End If
        howToolTip.ToolTipTitle = strTitleTxt
        howToolTip.SetToolTip(target, strMsgTxt)
        ' target must be a Control. The balloon is shown for 1000 ms.
        howToolTip.Show(strMsgTxt, DirectCast(target, IWin32Window), 1000)
    End Sub
    Private Sub PictureBox24_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox24.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Acts on each checked radio button, tested one by one. Radio_Pur opens the purchase URL,
    ''' Radio_Eva goes to demo mode and Radio_Act shows the web user panel. Exceptions are logged.
    ''' </summary>
    Public Sub PictureBox17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox17.Click
        Try
            If Radio_Pur.Checked Then
                ModGlobal.LoadExternalUrl(Activation.PurchaseUrl)
            End If
            If Radio_Eva.Checked Then
                ' With Activation.CaseItr set, the master key becomes the demo key before the demo
                ' path runs.
                If Activation.CaseItr Then
                    MasterCDKey = Activation.DemoCdKeyNo
                End If
                WriteLog("Getting Demo information", Environment.StackTrace)
                Dim strType As String = GetInfoNodeOtherInfoXML(strProductInfoPath, "Products", "sUserType")
                ' For the Demo user type, the stored first name decides between two paths. One
                ' shows the web user panel and exits before navigating. The other runs online demo
                ' activation and sets CategoryIDs from the AccessID of the Product whose MasterKey
                ' is 3597.
                If strType = "Demo" Then
                    WriteLog("Demo Information checked.", Environment.StackTrace)
                    Dim strFName = GetInfoNodeOtherInfoXML(strUserInformationPath, "//root/UserRegistrationInfo", "FName")
                    If strFName.Trim = "" Or GetInfoNodeOtherInfoXML(strUserInformationPath, "//root/UserRegistrationInfo", "FName").Trim <> "" Then
                        DTLWebBrowser.Visible = False
                        ShowPenalbyName("pnlwebuser")
                        WriteLog("User name not found. Panel shown to user.", Environment.StackTrace)
                        Exit Sub
                    Else
                        OnlineActivationDemo()
                        CategoryIDs = "&accessid=" & GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product[@MasterKey='3597']", "AccessID") & "&demo=Y"
                    End If
                End If
                WriteLog("Trying to navigate in Demo mode.", Environment.StackTrace)
                ' Any user type other than Demo comes straight here.
                ModGlobal.NavigateNewUrl("&valid=Y&multi=Y", True)
                WriteLog("User accessing demo mode.", Environment.StackTrace)
            End If
            If Radio_Act.Checked Then
                If Activation.CaseItr Then
                    ' With CaseItr set, the master key becomes Activation.CdKeyNo before the web
                    ' user panel is shown.
                    MasterCDKey = Activation.CdKeyNo
                End If
                WriteLog("Web authentication panel.", Environment.StackTrace)
                ShowPenalbyName("pnlwebuser")

            End If
        Catch ex As Exception
            WriteLog(ex.Message.ToString, Environment.StackTrace)
        End Try
    End Sub
End Class
