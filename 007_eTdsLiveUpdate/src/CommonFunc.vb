Imports System.IO
Imports System.Net
Imports System.Configuration
Imports Newtonsoft.Json
Imports Npgsql

' Settings, database and live-update API calls that the two forms share (FrmNewDownloader imports it as CommonFunc).
Public Module CommonFunc
    Public strMsgTitle As String = "Valrelix's eTDS Return"
    Public isServer As Boolean
    Public WebLvDt As New DataSet
    Public ApisUrl As String = If(ConfigurationManager.AppSettings("ApisUrl"), "https://liveapi.vendor.example/offlineproductsbackend/api/v1/offlineProducts/")
    Public ProductId As String = "8663"
    Public ftpServerIP As String = ConfigurationManager.AppSettings("ftpServerIP")
    Public ftplogin As String = ConfigurationManager.AppSettings("ftplogin")
    Public ftppassword As String = ConfigurationManager.AppSettings("ftppassword")
    Public FILE_TransferInfo, flg As Boolean
    Public sConnectionString As String = ReadConnectionString(My.Application.Info.DirectoryPath & "\eTDS2012.exe.config")
    Public finfo As FileInfo
    Public lastStatusSeconds As Double
    Public remainingBytes As Long
    Public progressValue As Integer

    ' As 010's Form1_Load: second attribute of the first connectionStrings entry, Base64 between 7-character markers.
    Public Function ReadConnectionString(ByVal configPath As String) As String
        Try
            Dim xml As New Xml.XmlDocument
            xml.Load(configPath)
            Dim s As String = xml.GetElementsByTagName("connectionStrings").Item(0).FirstChild.Attributes.Item(1).InnerText
            Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(s.Substring(7, s.Length - 14))).Trim
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetTable(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using con As New NpgsqlConnection(sConnectionString), ad As New NpgsqlDataAdapter(sql, con)
            ad.Fill(dt)
        End Using
        Return dt
    End Function

    ' Whether the live-update API's host answers.
    Public Function IsConnectionAvailable() As Boolean
        Try
            Dim u As New Uri(ApisUrl)
            Using c As New Sockets.TcpClient(u.Host, u.Port)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Updates newer than the installed one, from the live-update API (as 010's CheckData); columns
    ' ordered for the downloader's reads by index: (1) number, (2) date, (3) description.
    Public Sub fill_LiveUpdateDatatable()
        Dim no As String = GetTable("Select Max(LiveUpdateNo) From ETdsLiveUpdate").Rows(0)(0).ToString
        Dim sData As String
        Using wc As New WebClient
            sData = wc.DownloadString(ApisUrl & "liveUpdate/versionDetails?LiveUpdateNo=" & no & "&ProdutID=" & ProductId).Replace("Date", "sDate")
        End Using
        Dim json As GetJsonLiveupdateListData = JsonConvert.DeserializeObject(Of GetJsonLiveupdateListData)(sData)
        WebLvDt = New DataSet
        If Not json.Success Then Exit Sub
        ' An empty list still gives the columns: they are taken from one blank entry, then its row is dropped.
        Dim dt As DataTable = JsonConvert.DeserializeObject(Of DataTable)(JsonConvert.SerializeObject(json.Data.DefaultIfEmpty(New JsonListDataKey)).Replace("sDate", "Date"))
        If json.Data.Count = 0 Then dt.Rows.Clear()
        dt.Columns("Date_Of_LiveUpdate").SetOrdinal(2)
        dt.Columns("Description").SetOrdinal(3)
        WebLvDt.Tables.Add(dt)
    End Sub

    ' Size of the package; the URL is HTTP, so the login is not used.
    Public Function GetFileSize(ByVal url As String, ByVal serverIP As String, ByVal login As String, ByVal password As String) As Long
        Dim req As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        req.Method = "HEAD"
        Using resp As WebResponse = req.GetResponse()
            Return resp.ContentLength
        End Using
    End Function

    ' Bytes still to come; speed and time left go to the label.
    Public Function Download_Status(ByVal filePath As String, ByVal fileName As String, ByVal lblStatus As Label, ByVal fSize As Long, ByVal bytesReceived As Long, ByVal dateNow As Date, ByVal firstTime As Boolean, ByVal startDate As Date) As Long
        finfo.Refresh()
        Dim done As Long = If(finfo.Exists, finfo.Length, 0)
        Dim secs As Double = (dateNow - startDate).TotalSeconds
        If firstTime OrElse secs - lastStatusSeconds >= 1 Then
            lastStatusSeconds = secs
            Dim speed As Double = If(secs > 0, done / secs, 0)
            lblStatus.Text = "Speed: " & Math.Round(speed / 1000) & " KB/s, time left: " & If(speed > 0, Math.Round((fSize - done) / speed), 0) & " s"
        End If
        Return fSize - done
    End Function
End Module
