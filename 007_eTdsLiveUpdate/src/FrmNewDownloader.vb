Imports eTdsLiveUpdate.CommonFunc
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports POLARZIPLIGHTLib
''' <summary>
''' A borderless, rounded form lists the pending live updates from the shared WebLvDt table and
''' applies them when the download button is pressed. Load fills the list, storing each row's ZIP
''' URL in the item's Tag, so the button handler depends on Load having run first. The handler stops
''' the running application processes and downloads only the last listed ZIP through the shared
''' Download function. It then extracts the ZIP and carries out the actions in its
''' eTDSLiveUpdate.xml, which create directories, copy executables and other files, and show
''' messages. Finally it writes every table row into the ETdsLiveUpdate database table, deletes the
''' downloaded folder and ends the program.
''' </summary>
Public Class FrmNewDownloader
#Region "Variable Declaration Part"
    ''' <summary>
    ''' Holds the download size of the current list item while the button handler runs; the
    ''' free-space check compares the drive's free space against this value.
    ''' </summary>
    Dim FileSize As Long = 0
    ''' <summary>
    ''' Set when an Exe node of Type "LiveUpdate" has been copied; the database loop checks it after
    ''' the first insert, clears it and ends the program.
    ''' </summary>
    Dim boolNewLiveUpdate As Boolean
    ' user32 is not on Mono: managed stand-ins of the two calls
    Private Sub ReleaseCapture()
        ' Managed version of ReleaseCapture: it only drops this panel's mouse capture, so the
        ' synthetic caption message below is handled without the panel holding the mouse.
        Panel1.Capture = False
    End Sub

    Private Sub SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
        ' Managed version of SendMessage: it builds the Message and hands it straight to this
        ' form's own WndProc instead of going through the OS message queue, so only this form can
        ' receive it.
        WndProc(Message.Create(hWnd, wMsg, New IntPtr(wParam), New IntPtr(lParam)))
    End Sub

    ''' <summary>
    ''' Standard Win32 values: a non-client left-button press, and a hit-test result that says the
    ''' press was on the caption.
    ''' </summary>
    Const WM_NCLBUTTONDOWN = &HA1
    Const HTCAPTION = 2
#End Region

#Region "Property Declaration"

    ''' <summary>
    ''' Set to the application directory when the form is shown, then passed to the sync-service
    ''' uninstall.
    ''' </summary>
    Public FullPath As String = ""

#End Region

#Region "Form Sub & Functions"
    ''' <summary>
    ''' Clips the form to a rectangle with rounded corners, drawn as four 90-degree arcs clockwise
    ''' from the top-left. For a 300x200 form, R is (1,0,298,200) and curveSize is 10, so the arcs
    ''' sit at (1,0), (289,0), (289,190) and (1,190), where 289 = R.Right 299 minus 10.
    ''' </summary>
    Private Sub makeCurveInForm2()
        Dim GP As New System.Drawing.Drawing2D.GraphicsPath
        Dim R As New Rectangle(1, 0, Me.Width - 2, Me.Height)
        Dim radius As Double = 5
        Dim curveSize As Integer = CInt(2 * radius)
        Dim arc As New Rectangle(R.Location, New Size(curveSize, curveSize))

        GP.AddArc(arc, 180, 90)
        arc.X = R.Right - curveSize
        GP.AddArc(arc, 270, 90)
        arc.Y = R.Bottom - curveSize
        GP.AddArc(arc, 0, 90)
        arc.X = R.Left
        GP.AddArc(arc, 90, 90)

        ' GraphicsPath closes the figure between arcs with straight edges, so the region is a
        ' rounded rectangle. The region is computed once from the size at load, so it does not
        ' follow later resizes.
        Me.Region = New Region(GP)
    End Sub
#End Region

    ''' <summary>
    ''' Makes a press on Panel1 act like a press on the title bar, which lets the borderless form be
    ''' dragged by that panel.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ReleaseCapture()
        SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

    ''' <summary>
    ''' Fills the list with one row per WebLvDt row: "Update " plus the number, the description, an
    ''' empty status column, and the ZIP URL in Tag. Any failure, including an empty or missing
    ''' table, shows a message and ends the program.
    ''' </summary>
    Private Sub FrmNewDownloader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'make custom curve form
        ProgressBar1.Visible = False
        makeCurveInForm2()

        Try
            fill_LiveUpdateDatatable()
            ListView_DTL_LUpdt.Items.Clear()
            ListView_DTL_LUpdt.View = View.Details
            Dim Lvi As ListViewItem
            For intCount As Integer = 0 To WebLvDt.Tables(0).Rows.Count - 1
                Lvi = ListView_DTL_LUpdt.Items.Add("Update " + WebLvDt.Tables(0).Rows(intCount)("LiveUpdate_No").ToString)
                Lvi.SubItems.Add(WebLvDt.Tables(0).Rows(intCount)("Description").ToString)
                Lvi.SubItems.Add("")
                ' The status column (index 2) and this Tag are what the download handler reads and
                ' writes for each row.
                ListView_DTL_LUpdt.Items(intCount).Tag = WebLvDt.Tables(0).Rows(intCount)("URL_LUpdateZip").ToString
            Next
        Catch ex As Exception
            MsgBox("Live update not ready", MsgBoxStyle.Information, strMsgTitle)
            End
        End Try
    End Sub
    ''' <summary>
    ''' Lists the FTP root directory in detail, shows the listing in a message box and returns one
    ''' array entry per listing line. Lines are joined with LF and the final LF is removed before
    ''' splitting. An empty listing makes LastIndexOf return -1, so Remove throws and the method
    ''' returns Nothing after showing the error.
    ''' </summary>
    Private Function GetFilesDetailList() As String()
        Try
            Dim result As New StringBuilder()
            Dim reqFTP As FtpWebRequest
            reqFTP = DirectCast(FtpWebRequest.Create(New Uri("ftp://" & ftpServerIP & "/")), FtpWebRequest)
            reqFTP.Credentials = New NetworkCredential(ftplogin, ftppassword)
            reqFTP.Method = WebRequestMethods.Ftp.ListDirectoryDetails
            Dim response As WebResponse = reqFTP.GetResponse()
            Dim reader As New StreamReader(response.GetResponseStream())

            Dim line As String = reader.ReadLine()
            While line IsNot Nothing
                result.Append(line)
                result.Append(vbLf)
                line = reader.ReadLine()
            End While
            ' to remove the trailing '\n'
            result.Remove(result.ToString().LastIndexOf(vbLf), 1)
            reader.Close()
            response.Close()
            MessageBox.Show(result.ToString())
            Return result.ToString().Split(vbLf)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try

    End Function
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        End
    End Sub

    ''' <summary>
    ''' Stops the processes named in the call, then walks the list. Only the last item is
    ''' downloaded, extracted and applied from its XML; earlier items just update labels and
    ''' continue. After that, every table row is recorded in the database. Every path through the
    ''' handler ends the program, either with End on failure or with End after cleanup.
    ''' </summary>
    Private Sub BtnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDownload.Click
        '************
        'Kill ALL Processes of eTDS2012
        '***************
        BtnDownload.Enabled = False

        Dim P() As Process = System.Diagnostics.Process.GetProcessesByName("eTDS2012")
        Dim I As Integer
        Try
            For I = 0 To P.Length - 1
                ' GetProcessesByName already filters by name; this case-insensitive check only
                ' repeats that filter before each Kill. A Kill failure shows the message and ends
                ' the program.
                If UCase(P(I).ProcessName) = UCase("eTDS2012") Then
                    P(I).Kill()
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, strMsgTitle)
            End
        End Try
        '*********
        Dim Newd As String = ""
        Dim freeSpace As Long
        Dim FileLength As Long = 0
        Dim FileName As String
        FileName = ""
        Try
            If ListView_DTL_LUpdt.Items.Count > 0 Then
                Me.Refresh()
                For k As Integer = 0 To ListView_DTL_LUpdt.Items.Count - 1
                    '------------
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = True
                    ListView_DTL_LUpdt.Items(k).SubItems(2).Text = "Processing...."
                    FileName = ListView_DTL_LUpdt.Items(k).Tag
                    ' Shows the text after the last "/" of the URL, so "a/b/LU12.ZIP" is displayed
                    ' as "LU12.ZIP". The same Mid/InStrRev expression is used below to build the
                    ' local file name.
                    label8.Text = "File is downloading:  " & Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag))
                    '-----------
                    If k = ListView_DTL_LUpdt.Items.Count - 1 Then
                        ' The remote size is fetched only for the last item, which is the only one
                        ' downloaded; for earlier items FileLength stays 0.
                        FileLength = GetFileSize(Trim(FileName), ftpServerIP, ftplogin, ftppassword)
                    End If

                    FileSize = FileLength
                    ' Sizes are shown in whole megabytes, rounded up. For example, 5,300,000 bytes
                    ' gives Ceiling(5.3) = 6 MB.
                    label9.Text = "Remaining Download:  " & Math.Ceiling(FileSize / 1000000) & " MB"
                    label9.Text = "Remaining Download:  " & Math.Ceiling(FileLength / 1000000) & " MB"
                    label7.Text = "Total Downlods size:-" & Math.Ceiling(FileLength / 1000000) & " MB"
                    ' The bar is scaled in kilobytes (5,300,000 bytes gives 5300), which matches
                    ' Download, where progress is the file length divided by 1000.
                    ProgressBar1.Maximum = Convert.ToInt32(Math.Ceiling(FileLength / 1000))
                    FileSize = FileSize - FileLength
                    Me.Refresh()
                    '-------------
                    If k < ListView_DTL_LUpdt.Items.Count - 1 Then
                        ' Items before the last one stop here, so everything below runs once, for
                        ' the final item.
                        Continue For
                    End If
                    ''***** Execute code After downloading all Live updates.
                    Newd = Application.StartupPath
                    ' Keeps only the drive part of the startup path, up to and including the
                    ' colon. "C:\App\bin" becomes "C:", so the downloads folder is
                    ' "C:\RenreDorData\Downloads" on the same drive.
                    Newd = Mid(Newd, 1, InStr(Newd, ":"))
                    Newd = Newd & "\RenreDorData"
                    If Not Directory.Exists(Newd) Then
                        Directory.CreateDirectory(Newd)
                    End If
                    Newd = Newd & "\Downloads"
                    If Not Directory.Exists(Newd) Then
                        Directory.CreateDirectory(Newd)
                    End If
                    Try
                        Dim driveInfos() As DriveInfo = DriveInfo.GetDrives()
                        For Each d As DriveInfo In driveInfos
                            If d.IsReady = True Then
                                If d.DriveType = DriveType.Fixed Then
                                    ' Takes the free space of a ready fixed drive whose root, such
                                    ' as "C:\", appears in the download path. If no drive matches,
                                    ' freeSpace stays 0.
                                    If InStr(Newd, d.RootDirectory.FullName, CompareMethod.Text) > 0 Then
                                        freeSpace = d.TotalFreeSpace
                                    End If
                                End If
                            End If
                        Next
                        ' A shortfall ends the program before any download starts. An exception
                        ' while reading drives is only shown, and the download then goes ahead.
                        If freeSpace < FileSize Then
                            MsgBox("Not enough space available.", MsgBoxStyle.Information, strMsgTitle)
                            End
                        End If

                    Catch ex As Exception
                        MsgBox(ex)
                    End Try

                    ' Both branches download the file again. An existing copy is first made
                    ' writable and deleted, so a read-only leftover does not block the new file.
                    If File.Exists(Newd & "\" & Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag))) = False Then
                        flg = False
                        FILE_TransferInfo = Download(Newd, Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag)), ftplogin, ftppassword, FileName, ProgressBar1, label10, FileLength, label9, False)
                        ' Download returns False after showing its own message, so the program
                        ' just ends here.
                        If FILE_TransferInfo = False Then
                            End
                        End If
                    Else
                        '* Already present in local machine check attribute
                        File.SetAttributes(Newd & "\" & Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag)), (FileAttributes.Normal))
                        File.Delete(Newd & "\" & Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag)))
                        ' !Already present in local machine check attribute
                        flg = False
                        FILE_TransferInfo = Download(Newd, Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag)), ftplogin, ftppassword, FileName, ProgressBar1, label10, FileLength, label9, False)
                        If FILE_TransferInfo = False Then
                            End
                        End If
                    End If
                    '------------
                    label7.Text = "Updating Database, It may take some time..."
                    label7.Refresh()

                    label8.Text = ""
                    label8.Refresh()
                    label9.Text = ""
                    label9.Refresh()
                    label10.Text = ""
                    label10.Refresh()
                    ProgressBar1.Visible = False
                    Me.Refresh()
                    ' Lets the cleared labels repaint before the extraction and file copying,
                    ' which run on the UI thread.
                    Application.DoEvents()
                    '-------------------------------------------------------------------------------
                    'Zip file EXTRACT of ROM
                    FileName = Mid(ListView_DTL_LUpdt.Items(k).Tag, InStrRev(ListView_DTL_LUpdt.Items(k).Tag, "/", -1, CompareMethod.Text) + 1, Len(ListView_DTL_LUpdt.Items(k).Tag))
                    Dim zpl As New ZIPLight
                    zpl.ZipFileName = Newd & "\" & Trim(FileName)
                    zpl.RecurseSubDirectories = True
                    ' Replace with start 1 and count 1 removes the first ".ZIP"
                    ' case-insensitively, so "LU12.zip" extracts into a folder named "LU12" next
                    ' to the ZIP.
                    Directory.CreateDirectory(Newd & "\" & Replace(FileName, ".ZIP", "", 1, 1, CompareMethod.Text))
                    zpl.ExtractDirectory = Newd & "\" & Replace(Trim(FileName), ".ZIP", "", 1, 1, CompareMethod.Text)
                    zpl.Extract()
                    '-------------------------------------------------------------------------------
                    Newd = Replace(Newd & "\" & FileName & "\", ".ZIP", "", 1, 1, CompareMethod.Text)

                    '-------------------------
                    Dim SourcePath As String = String.Empty
                    Dim DestinationPath As String = String.Empty

                    SourcePath = Application.StartupPath
                    SourcePath = SourcePath & "\ValrelixeData\ClientUpdate"

                    If Not (Directory.Exists(SourcePath)) Then Directory.CreateDirectory(SourcePath)
                    If Not Directory.Exists(SourcePath & "\Downloads") Then Directory.CreateDirectory(SourcePath & "\Downloads")
                    If Directory.Exists(SourcePath & "\Downloads") Then
                        Dim currentSrcDir As String = String.Empty
                        currentSrcDir = Application.StartupPath

                        ' A copy of the extracted update is kept under the startup path at
                        ' ValrelixeData\ClientUpdate\Downloads\<name>. The True argument
                        ' overwrites files from an earlier run.
                        currentSrcDir = currentSrcDir & "\ValrelixeData\ClientUpdate\Downloads\" & Replace(FileName, ".ZIP", "", 1, 1, CompareMethod.Text)

                        DestinationPath = Newd
                        ' Drops the trailing backslash from the extracted-folder path.
                        DestinationPath = Mid(DestinationPath, 1, DestinationPath.Length - 1)

                        My.Computer.FileSystem.CopyDirectory(Newd, currentSrcDir, True)
                    End If
                    '-------------------------
                    Dim objDirinfo As New DirectoryInfo(Newd)
                    Dim ListDirectories() As DirectoryInfo = objDirinfo.GetDirectories()

                    '-------------------------------------------------------------------------------
                    'eTDSLiveUpdate.xml file read for File directory make, Exe file Move to Bin folder, File Move for Specific path
                    Dim doc As New XmlDocument()
                    doc.Load(Newd & "eTDSLiveUpdate.xml")

                    ' Each MDir DirectoryPath is appended to the drive letter of the download
                    ' path, so "\Foo" becomes "C:\Foo". Directories that already exist are left
                    ' alone.
                    Dim nodeListMDir As XmlNodeList = doc.SelectNodes("BaseVersion/ProductName/VersionNumber/PerformAction/MakeDirectory/MDir")
                    For Each node As XmlNode In nodeListMDir
                        If Not (Directory.Exists(Mid(Newd, 1, InStr(Newd, ":")) & node.Attributes("DirectoryPath").Value)) Then
                            Directory.CreateDirectory(Mid(Newd, 1, InStr(Newd, ":")) & node.Attributes("DirectoryPath").Value)
                        End If
                    Next
                    Dim nodeListExeDir As XmlNodeList = doc.SelectNodes("BaseVersion/ProductName/VersionNumber/PerformAction/ExeFile/Exe")
                    For Each node As XmlNode In nodeListExeDir
                        If node.Attributes("SourceDirectory").Value <> "" Then 'For Exe file copy in BIN folder
                            SourcePath = node.Attributes("SourceDirectory").Value
                            ' The SourceDirectory attribute holds a full file path without its
                            ' drive, and the drive letter of the download folder is put in front
                            ' of it.
                            SourcePath = Mid(Newd, 1, InStr(Newd, ":")) & SourcePath
                            Dim DocumentNode As String = ""
                            Dim nodeListDocuments As XmlNodeList = doc.SelectNodes("BaseVersion/ProductName/VersionNumber")
                            For Each itemDoc As XmlNode In nodeListDocuments
                                DocumentNode = itemDoc.Attributes("ID").Value
                            Next
                            ' The part of the lowercased source path after the first "debug\"
                            ' becomes the target path under the application directory, so
                            ' "c:\x\bin\debug\app.exe" is copied as "app.exe". A source path
                            ' without "debug\" has no element 1 and throws, which the outer
                            ' handler reports before ending the program.
                            Dim strarrysplit() As String = Split(SourcePath.ToLower, "debug\")
                            If (Not (File.Exists(My.Application.Info.DirectoryPath & "\" & strarrysplit(1)))) Then
                                File.Copy(SourcePath, My.Application.Info.DirectoryPath & "\" & strarrysplit(1))
                            Else
                                Dim filenfo As New FileInfo(My.Application.Info.DirectoryPath & "\" & strarrysplit(1))
                                filenfo.Attributes = FileAttributes.Normal
                                File.Delete(My.Application.Info.DirectoryPath & "\" & strarrysplit(1))
                                File.Copy(SourcePath, My.Application.Info.DirectoryPath & "\" & strarrysplit(1), True)
                            End If
                            ListView_DTL_LUpdt.Items(k).SubItems(2).Text = "Updated"
                            ListView_DTL_LUpdt.Items(k).SubItems(2).ForeColor = Color.Green
                            If node.Attributes("Type").Value = "LiveUpdate" Then
                                MsgBox("Live Update needs to restart. Run Live Update again to verify if all updates have been applied.", MsgBoxStyle.Information, strMsgTitle)
                                boolNewLiveUpdate = True
                            End If
                            ' Trims Newd back to the "Downloads" folder: InStr finds where
                            ' "Downloads" starts, and adding 8 keeps all 9 of its letters. The
                            ' later file loop uses only the drive letter of Newd, so it still
                            ' works after this trim.
                            Newd = Mid(Newd, 1, InStr(Newd, "Downloads") + 8)
                        End If
                    Next
                    Dim nodeList As XmlNodeList = doc.SelectNodes("BaseVersion/ProductName/VersionNumber/PerformAction/File/FileSpecifications")
                    For Each node As XmlNode In nodeList

                        If node.Attributes("SourceDirectory").Value <> "" And node.Attributes("DestinationDirectory").Value <> "" Then
                            SourcePath = node.Attributes("SourceDirectory").Value
                            SourcePath = Mid(Newd, 1, InStr(Newd, ":")) & SourcePath
                            DestinationPath = node.Attributes("DestinationDirectory").Value
                            ' Splitting the application directory on "\bin" gives the install
                            ' root, so "C:\App\bin\Debug" becomes "C:\App". DestinationDirectory
                            ' and OldFileName are relative to that root.
                            Dim strarrysplit() As String = Split(My.Application.Info.DirectoryPath, "\bin")
                            DestinationPath = strarrysplit(0) & DestinationPath

                            ' When OldFileName is set, any earlier file at that name is deleted
                            ' and the current destination file is copied there as a backup before
                            ' it is replaced. This step throws if the destination file does not
                            ' exist yet.
                            If node.Attributes("OldFileName").Value <> "" Then
                                If File.Exists(strarrysplit(0) & node.Attributes("OldFileName").Value) Then
                                    Dim copynewfilename As New FileInfo(strarrysplit(0) & node.Attributes("OldFileName").Value)
                                    copynewfilename.Attributes = FileAttributes.Normal
                                    File.Delete(strarrysplit(0) & node.Attributes("OldFileName").Value)
                                End If
                                File.Copy(DestinationPath, strarrysplit(0) & node.Attributes("OldFileName").Value)
                            End If
                            If Not (File.Exists(DestinationPath)) Then
                                File.Copy(SourcePath, DestinationPath)
                            Else
                                Dim strDeletefileArr() As String = Split(DestinationPath.ToLower, "debug\")
                                Dim strDeletefile As String = strDeletefileArr(UBound(strDeletefileArr))
                                ' An existing polarziplight.dll is left in place instead of being
                                ' replaced. This form uses that library for extraction.
                                If strDeletefile = "polarziplight.dll" Then
                                Else
                                    Dim filenfo As New FileInfo(DestinationPath)
                                    filenfo.Attributes = FileAttributes.Normal
                                    File.Delete(DestinationPath)
                                    File.Copy(SourcePath, DestinationPath)
                                End If
                            End If
                        End If
                    Next

                    Dim nodeListMessage As XmlNodeList = doc.SelectNodes("BaseVersion/ProductName/VersionNumber/PerformAction/Message/MsgText")
                    For Each itemloop As XmlNode In nodeListMessage
                        If itemloop.Attributes("Content").Value <> "" Then
                            MsgBox(itemloop.Attributes("Content").Value, MsgBoxStyle.Information, strMsgTitle)
                        End If
                    Next
                    '-------------------------------------------------------------------------------
                    Dim drArr As DataRow() = WebLvDt.Tables(0).Select("LiveUpdate_No=" & ListView_DTL_LUpdt.Items(k).Text.Substring(7))
                    ' For dbase updation in existing DB only 1 Database
                    Dim objConnection As New Npgsql.NpgsqlConnection(sConnectionString)
                    Try
                        ' Inserts one row per table row, not only the applied item, reading
                        ' columns by position: 1 as the number, 3 as the description and 2 as the
                        ' date. The connection is opened on the first pass only.
                        For i = 0 To WebLvDt.Tables(0).Rows.Count - 1
                            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                            Dim objDBCommand As New Npgsql.NpgsqlCommand("INSERT INTO ETdsLiveUpdate(LiveUpdateNo,Description,DateOfLiveUpdate) VALUES(@LiveUpdateNo,@Description,@DateOfLiveUpdate)", objConnection)
                            objDBCommand.Parameters.AddWithValue("@LiveUpdateNo", WebLvDt.Tables(0).Rows(i)(1).ToString())
                            objDBCommand.Parameters.AddWithValue("@Description", WebLvDt.Tables(0).Rows(i)(3).ToString())
                            objDBCommand.Parameters.AddWithValue("@DateOfLiveUpdate", WebLvDt.Tables(0).Rows(i)(2).ToString())
                            objDBCommand.CommandTimeout = 200
                            objDBCommand.ExecuteNonQuery()
                            ' After a self-update (see boolNewLiveUpdate), the program ends after
                            ' the first insert so it can be restarted, leaving the remaining rows
                            ' uninserted.
                            If boolNewLiveUpdate = True Then
                                boolNewLiveUpdate = False 'For Reset Anyother updation and different  version and mimimum version satisific But update not run in another version new order of update deploy and globle update reset. 04/07/2023
                                End
                            End If
                            ' Live Update Updated in grid
                            ListView_DTL_LUpdt.Items(i).SubItems(2).Text = "Updated"
                        Next
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        End
                    Finally
                        objConnection.Close()
                    End Try
                    'End For dbase updation in existing DB only 1 Database
                    ' Live Update Updated in grid
                    ListView_DTL_LUpdt.Items(k).SubItems(2).Text = "Updated"
                    ListView_DTL_LUpdt.Items(k).SubItems(2).ForeColor = Color.Green
                    Newd = Mid(Newd, 1, InStr(Newd, "Downloads") + 8)
                    Dim directorySelected As New DirectoryInfo(Newd)
                    directorySelected.Attributes = FileAttributes.Normal
                    ' Deletes the whole Downloads folder, including the ZIP and the extracted
                    ' files, recursively. The folder is made normal first so its own attributes do
                    ' not block the delete.
                    Directory.Delete(Newd, True)

                Next
                ProgressBar1.Value = ProgressBar1.Maximum
                MessageBox.Show("Updated successfully.")
                ProgressBar1.Value = 0
                label10.Text = " "
                label9.Text = "Remaining Download 0 KB"
                label8.Text = "Download completed"
                label7.Text = " "
            End If
            ' If the list was empty, Newd is still an empty string and this constructor throws,
            ' which the outer handler reports before ending.
            Dim dri As New DirectoryInfo(Newd)
            If Directory.Exists(Newd) Then
                dri.Attributes = FileAttributes.Normal
                Directory.Delete(Newd, True)
            End If
            End 'Exit application
            Try
                For i = 0 To P.Length - 1
                    Debug.WriteLine(P(i).ProcessName)
                    If UCase(P(i).ProcessName) = UCase("RenreDorLiveUpdatePop") Then
                        P(i).Kill()
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
                End
            End Try
            If isServer Then
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Extracts one named file from a ZIP into TempDir, returns its text and deletes the extracted
    ''' copy. A name that starts with neither a letter nor a digit gets a wildcard in place of its
    ''' first character, so "_data.txt" is matched by "*data.txt".
    ''' </summary>
    Private Function GetUnZipFile(ByVal filepath As String, ByVal Filename As String, ByVal TempDir As String) As String
        Dim strDBPath As String = ""
        Dim fileMask As String = ""
        ' And binds tighter than Or, so this tests for a letter A to Z or for a digit.
        If UCase(Mid(Filename, 1, 1)) >= "A" And UCase(Mid(Filename, 1, 1)) <= "Z" Or IsNumeric(Mid(Filename, 1, 1)) = True Then
            fileMask = Filename
        Else
            fileMask = "*" & Mid(Filename, 2)
        End If

        Dim Zipobject As New ZIPLight
        Zipobject.ZipFileName = filepath
        Zipobject.FilesToProcess = fileMask
        Zipobject.RecurseSubDirectories = True
        Zipobject.ExtractDirectory = TempDir
        Zipobject.Extract()

        ' The text is read from the original name, so the extracted file must keep that exact
        ' name.
        strDBPath = TempDir & "\" & Filename
        Dim sDBData As String = ""

        sDBData = File.ReadAllText(strDBPath) ''returns complete contents as string
        File.Delete(strDBPath)

        Return sDBData
    End Function

    ''' <summary>
    ''' Zips every file in SourcePath into a ZIP named after DestinationPath with its last character
    ''' removed, so "C:\x\LU12\" becomes "C:\x\LU12.ZIP". Overwrite replaces an existing archive of
    ''' that name.
    ''' </summary>
    Private Function MakeZip(ByVal SourcePath As String, ByVal DestinationPath As String) As Boolean

        Dim zpl As New ZIPLight

        With zpl
            .SourceDirectory = SourcePath
            .FilesToProcess = "*.*"
            .ZipFileName = Mid(DestinationPath, 1, Len(DestinationPath) - 1) & ".ZIP"

            .Overwrite = True
            .Add()
        End With
        zpl = Nothing
    End Function
    Private Sub FrmNewDownloader_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        FullPath = My.Application.Info.DirectoryPath
        ' The uninstall starts when the form first appears, before any update is chosen.
        UnInstallSyncronizationService(FullPath)
    End Sub
    ''' <summary>
    ''' Runs the sync-service executable with "-uninstall" if it exists in the given folder. It does
    ''' not wait for the process to finish, and every error is ignored.
    ''' </summary>
    Public Sub UnInstallSyncronizationService(ByVal sourcePath As String)
        Try
            If (File.Exists(sourcePath & "\eTDS2021SyncService.exe")) Then
                Dim startInfo As New System.Diagnostics.ProcessStartInfo
                startInfo.FileName = (sourcePath & "\eTDS2021SyncService.exe")
                startInfo.Arguments = "-uninstall"
                System.Diagnostics.Process.Start(startInfo)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Streams the response from url into filePath\fileName in chunks, moving the bar and the
    ''' status labels on each pass and pumping UI events. The result is True when the stream is read
    ''' to the end. Any failure shows a message and returns False, and the callers in this form then
    ''' end the program.
    ''' </summary>
    Public Shared Function Download(ByVal filePath As String, ByVal fileName As String,
          ByVal UID As String, ByVal PWD As String, ByVal url As String,
          ByRef Pbar As ProgressBar, ByRef LblDownload_status As Label,
          ByVal fSize As Long, ByRef lblremain As Label, ByVal File_Exist As Boolean) As Boolean
        Dim BufferSize As Integer = 4096
        Dim startDate As Date
        ' VB array bounds are inclusive, so this array has 4097 elements; each Read asks for at
        ' most BufferSize bytes.
        Dim buffer(BufferSize) As Byte
        Dim request As HttpWebRequest
        Dim bytesReceived As Integer
        Dim outStream As System.IO.FileStream
        Dim binRd As BinaryReader
        Dim [Resume] As Integer = 0
        Dim icount As Integer = 0
        Try

            finfo = New FileInfo(filePath & "\" & fileName)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)

            ' Any existing file is deleted first, so with File_Exist True the Append mode opens a
            ' new, empty file.
            If File.Exists(filePath & "\\" & fileName) Then
                File.Delete(filePath & "\\" & fileName)
            End If
            If Not File_Exist Then
                outStream = New System.IO.FileStream(filePath & "\\" & fileName, System.IO.FileMode.Create)
            Else
                finfo = New FileInfo(filePath & "\" & fileName)
                outStream = New System.IO.FileStream(filePath & "\\" & fileName, System.IO.FileMode.Append)
                request.Method = "RETR"
                ' Chunks numbered below this count are not written; with the file deleted above,
                ' finfo.Length here is the size read before the delete.
                [Resume] = CInt(finfo.Length / 4098)
            End If

            request.KeepAlive = False
            request.AuthenticationLevel = Security.AuthenticationLevel.None
            request.Timeout = 100000
            ' Closes pooled connections in this request's group, so the download does not reuse a
            ' kept-alive connection.
            request.ServicePoint.CloseConnectionGroup(request.ConnectionGroupName)

            Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
            Dim stream As Stream = response.GetResponseStream()
            binRd = New BinaryReader(stream)

            Dim filesize As Long = response.ContentLength
            bytesReceived = stream.Read(buffer, 0, BufferSize)
            startDate = DateTime.Now
            Dim icounttime As Integer = 0
            Dim first_time As Boolean = False
            lastStatusSeconds = 0
            While bytesReceived > 0
                Dim dateNow = DateTime.Now
                If icount >= [Resume] Then

                    Application.DoEvents()
                    outStream.Write(buffer, 0, bytesReceived)

                    ' Progress is in kilobytes, matching the bar maximum the caller sets, and is
                    ' clamped into the bar's range so setting Value cannot throw.
                    progressValue = CInt(finfo.Length / 1000)

                    If progressValue < Pbar.Minimum Then
                        progressValue = Pbar.Minimum
                    ElseIf progressValue > Pbar.Maximum Then
                        progressValue = Pbar.Maximum
                    End If

                    Pbar.Value = progressValue
                    bytesReceived = stream.Read(buffer, 0, BufferSize)

                End If
                ' first_time is True on the first pass and again each time the counter wraps after
                ' 1000 passes, so the status routine gets a fresh reference point every 1001
                ' chunks.
                If (icounttime = 0) Then first_time = True

                remainingBytes = Download_Status(filePath, fileName, LblDownload_status, fSize, bytesReceived, dateNow, first_time, startDate)
                first_time = False
                ' Download_Status returns remaining bytes, which are shown rounded to whole
                ' megabytes: 2,600,000 bytes shows as 3 MB.
                lblremain.Text = "Remaining Download: " & Convert.ToString(Math.Round(remainingBytes / 1000000)) & " MB"
                icounttime = icounttime + 1
                If icounttime > 1000 Then icounttime = 0
                lblremain.Update()
                Application.DoEvents()

                icount = icount + 1
            End While

            ' The streams are closed only on success. On an exception they stay open until they
            ' are collected.
            response.Close()
            stream.Close()
            outStream.Close()
            Return True

        Catch ex As Exception
            MsgBox("Live update not ready", MsgBoxStyle.Information, strMsgTitle)
            Return False
        End Try
    End Function

End Class
