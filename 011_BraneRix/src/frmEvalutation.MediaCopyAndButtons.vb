' Lets the user move between the evaluation panels, copies media folders from a drive into the
' installed application, records a last-used date once a connection exists, and gives picture-box
' buttons hover and press feedback. Each copy step calls CopyDataToHDD only when its source
' exists, then writes a log line whether or not anything was copied. CopyData2Sys starts the
' extract thread part way through, lets the remaining copies run alongside it, and waits for it
' before checking the configuration result. Enter-key handlers forward to click handlers, and
' btnBack.Tag, Callst and SyncNseLastUsedDateSet carry state between handlers.
Imports System.Threading

Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        ' A Tag of "DTLWebBrowser" sends the user back to the browser view. Clearing it means the
        ' next click takes the Else branch to pnlwebuser. A Tag of Nothing compares as an empty
        ' string and also takes the Else branch.
        If btnBack.Tag = "DTLWebBrowser" Then
            btnBack.Tag = ""

            Me.DTLWebBrowser.Visible = True
            Me.Panel9.Visible = True
            ' Timer1 restarts together with the browser view, and DoEvents lets the shown controls
            ' paint before the handler returns.
            Me.Timer1.Enabled = True
            Application.DoEvents()
        Else
            ShowPenalbyName("pnlwebuser")
        End If
    End Sub

    Private Sub txtState_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtState.SelectedIndexChanged, txtState.LostFocus
        ' Any error below is skipped and the next line still runs, so Callst is set even when the
        ' city list cannot be filled or its first item cannot be selected.
        On Error Resume Next
        If txtState.SelectedIndex < 0 Then
            ' Matches typed text to a list entry when nothing is selected; FindStringExact returns
            ' -1 when there is no match, so the index stays unselected.
            txtState.SelectedIndex = txtState.FindStringExact(txtState.Text)
        End If
        txtCity.Text = ""
        txtCity.Items.Clear()
        ' The city list is rebuilt from the current state text on every selection change and every
        ' loss of focus.
        Dim Cities As String() = GetStateNCities(txtState.Text)

        ' Binding the array replaces the items, and selecting index 0 shows the first city; an
        ' empty array makes that selection fail, which On Error skips.
        txtCity.DataSource = Cities
        txtCity.SelectedIndex = 0

        ' Callst keeps the chosen state text for code outside this handler.
        Callst = txtState.Text
    End Sub

    Private Sub Radio_Act_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Radio_Act.KeyDown, Radio_Pur.KeyDown
        ' Enter on either radio button acts as a click on PictureBox17, passing the key event as
        ' the click's EventArgs.
        If e.KeyValue = Keys.Enter Then PictureBox17_Click(sender, e)

    End Sub


    Private Sub Radio_contvistr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Radio_contvistr.KeyDown
        If e.KeyValue = Keys.Enter Then PictureBox25_Click(sender, e)
    End Sub


    Private Sub PictureBox15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox15.Click
        ShowPenalbyName("PnlEvaluate1")
    End Sub
    ''' <summary>
    ''' Refreshes program files from the drive's OnlineDVD folders, removing the local ValrelixIndex
    ''' folder first and not copying a new one back.
    ''' </summary>
    Private Sub CopyUpgrdData2Sys()
        ' Deletion comes before the copies, so the index folder is gone even if every later copy
        ' is skipped.
        ForceDeleteFolder(ApplicationDirectoryPath & "\ValrelixIndex")
        WriteLog("ValrelixIndex deleted properly.", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\bin") = True Then
            ' The bin source goes to the install path itself; the later folders go to its
            ' siblings.
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\bin", ApplicationDirectoryPath.ToLower())
        End If
        WriteLog("Bin folder Transferred peroperly.", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\images") = True Then
            ' The lower-cased install path has "\bin" swapped for the folder name, so "c:\app\bin"
            ' becomes "c:\app\images". Every "\bin" in the path is replaced, not only the last
            ' one.
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\images", ApplicationDirectoryPath.ToLower().Replace("\bin", "\images"))
        End If
        WriteLog("Image folder Transferred properly.", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\xml") = True Then
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\xml", ApplicationDirectoryPath.ToLower().Replace("\bin", "\xml"))
        End If
        WriteLog("XML folder Transferred properly.", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\css") = True Then
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\css", ApplicationDirectoryPath.ToLower().Replace("\bin", "\css"))
        End If
        WriteLog("CSS folder Transferred properly.", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\js") = True Then
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\js", ApplicationDirectoryPath.ToLower().Replace("\bin", "\js"))
        End If
        WriteLog("JS folder Transferred properly.", Environment.StackTrace)

    End Sub

    ''' <summary>
    ''' First-time copy of index, temp, database, script and file folders from the drive, followed
    ''' by a zip extraction and a configuration check.
    ''' </summary>
    Private Sub CopyData2Sys()

        If System.IO.Directory.Exists(GetDriveName() & "ValrelixIndex") = True Then
            CopyDataToHDD(GetDriveName() & "ValrelixIndex", ApplicationDirectoryPath & "\ValrelixIndex")
        End If
        WriteLog("ValrelixIndex folder Transferred", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\Temp") = True Then
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\Temp", ApplicationDirectoryPath & "\Temp")
        End If
        WriteLog("Temp folder Transferred", Environment.StackTrace)
        If (System.IO.File.Exists(GetDriveName() & "\Temp.zip")) Then
            ' Overwrites any existing local zip and resets its attributes, so a read-only flag
            ' carried over from the media does not block later changes to it.
            System.IO.File.Copy(GetDriveName() & "\Temp.zip", ApplicationDirectoryPath & "\Temp.zip", True)
            System.IO.File.SetAttributes(ApplicationDirectoryPath & "\Temp.zip", IO.FileAttributes.Normal)
            ' The extract thread starts only when the zip was found, and it runs while the copies
            ' below continue.
            Me.extract.Start()
            WriteLog("Temp folder Transferred", Environment.StackTrace)
        End If
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\ValrelixDataStoreOnlineDVD\DBFiles") = True Then
            ' Substring(0, 3) keeps only the drive root of the install path, so "C:\App\bin" sends
            ' the files to "C:\ValrelixDataStoreOnlineDVD\DBFiles". The install path needs at
            ' least three characters.
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\ValrelixDataStoreOnlineDVD\DBFiles", ApplicationDirectoryPath.Substring(0, 3) & "ValrelixDataStoreOnlineDVD\DBFiles")
        End If
        WriteLog("DBFiles folder Transferred", Environment.StackTrace)
        If System.IO.Directory.Exists(GetDriveName() & "\program files\Valrelix\OnlineDVD\js") = True Then
            CopyDataToHDD(GetDriveName() & "\program files\Valrelix\OnlineDVD\js", ApplicationDirectoryPath & "\js")
        End If
        WriteLog("JS folder Transferred", Environment.StackTrace)

        If System.IO.Directory.Exists(GetDriveName() & "Files") = True Then
            ' Like DBFiles, this folder goes under the drive root of the install path rather than
            ' under the install folder.
            CopyDataToHDD(GetDriveName() & "Files", ApplicationDirectoryPath.Substring(0, 3) & "ValrelixDataStoreOnlineDVD\Files")
        End If
        WriteLog("Files folder Transferred", Environment.StackTrace)
' Spins on the calling thread until extraction ends, with no sleep between checks. When the thread
' was never started, IsAlive is False and the loop passes at once.
ReCheck:
        If Me.extract.IsAlive Then
            GoTo ReCheck
        Else
            ' An empty Configured value counts as success, and the first-run file is then
            ' rewritten to "RunFirstTimeUse=0". Any other value ends the application after the
            ' message.
            If frmMsgShow.Configured = "" Then
                ' Clearing the attributes first lets WriteAllText overwrite a file that was
                ' read-only.
                System.IO.File.SetAttributes(ApplicationDirectoryPath & "\RunFirstTimeUse.txt", IO.FileAttributes.Normal)
                System.IO.File.WriteAllText(ApplicationDirectoryPath & "\RunFirstTimeUse.txt", "RunFirstTimeUse=0")
                WriteLog("RunFirstTimeUse value set to Null", Environment.StackTrace)
            Else
                WriteLog("Not Configured properly, need to re-configure the application.", Environment.StackTrace)
                MsgBox("Not Configured properly, need to reconfigure application." & ControlChars.NewLine & "Please restart the application.", MsgBoxStyle.Information, sApplicationName)
                Application.Exit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Retries on every tick until a connection is available. After one successful update the flag
    ''' and the disabled timer stop further writes, and any exception also disables the timer for
    ''' good.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            If IsConnectionAvailable() = True Then
                Try
                    If SyncNseLastUsedDateSet = False Then
                        ' The initial 0 becomes the string "0" and is overwritten at once by the
                        ' system date.
                        Dim sTempDate As String = 0
                        sTempDate = CheckUserAuth.GetSystemDate
                        ' Every "/" becomes "-", so a value such as "a/b/c" is stored as "a-b-c".
                        sTempDate = sTempDate.Replace("/", "-")
                        UpdateUserOtherXML(strProductInfoPath, "/Products", "LastUsedOn", sTempDate)
                        SyncNseLastUsedDateSet = True
                        Timer2.Enabled = False
                    End If

                Catch ex As Exception
                    Timer2.Enabled = False
                End Try
            End If
        Catch ex As Exception
            Timer2.Enabled = False
        End Try

    End Sub
    ''' <summary>
    ''' Gives a picture-box button the shared highlight image from btnbg, stretched to the button's
    ''' size. Refresh repaints it at once instead of at the next paint cycle.
    ''' </summary>
    Public Sub SetBtnBg(ByVal button As PictureBox)
        button.Image = btnbg.Image
        button.SizeMode = PictureBoxSizeMode.StretchImage
        button.Refresh()
    End Sub
    ''' <summary>
    ''' The same set of buttons shares this handler and the mouse handlers below. LostFocus,
    ''' MouseDown and MouseLeave remove the highlight, while MouseHover and MouseUp restore it, so a
    ''' pressed button looks flat until release.
    ''' </summary>
    Private Sub btnClick2ActivateProduct_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClick2ActivateProduct.LostFocus, btnClickActivateOnline.LostFocus, Pict_DTL.LostFocus, Pict_CL.LostFocus, Pict_ST.LostFocus, Pict_All.LostFocus, btnActivateOnline1.LostFocus, btnActivateOffline1.LostFocus, btnProceed2.LostFocus, PictureBox11.LostFocus, PictureBox17.LostFocus, PictureBox24.LostFocus, PictureBox25.LostFocus, PictureBox4.LostFocus, PictureBox30.LostFocus, btnPrintFax.LostFocus, btnEmail.LostFocus, btnValrelix.LostFocus, btnBack.LostFocus, PictureBox6.LostFocus
        ' The late-bound sender lets one handler clear the image of whichever control raised the
        ' event.
        sender.Image = Nothing
    End Sub
    Private Sub PictureBox17_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnClick2ActivateProduct.MouseDown, btnClickActivateOnline.MouseDown, Pict_DTL.MouseDown, Pict_CL.MouseDown, Pict_ST.MouseDown, Pict_All.MouseDown, btnActivateOnline1.MouseDown, btnActivateOffline1.MouseDown, btnBack.MouseDown, btnProceed2.MouseDown, PictureBox11.MouseDown, PictureBox17.MouseDown, PictureBox24.MouseDown, PictureBox25.MouseDown, PictureBox4.MouseDown, PictureBox30.MouseDown, btnEmail.MouseDown, btnPrintFax.MouseDown, btnValrelix.MouseDown, PictureBox6.MouseDown
        sender.Image = Nothing
    End Sub
    Private Sub PictureBox17_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClick2ActivateProduct.MouseHover, btnClickActivateOnline.MouseHover, Pict_DTL.MouseHover, Pict_CL.MouseHover, Pict_ST.MouseHover, Pict_All.MouseHover, btnActivateOnline1.MouseHover, btnActivateOffline1.MouseHover, btnBack.MouseHover, btnProceed2.MouseHover, PictureBox11.MouseHover, PictureBox17.MouseHover, PictureBox24.MouseHover, PictureBox25.MouseHover, PictureBox4.MouseHover, PictureBox30.MouseHover, btnEmail.MouseHover, btnPrintFax.MouseHover, btnValrelix.MouseHover, PictureBox6.MouseHover
        Me.SetBtnBg(sender)
    End Sub
    Private Sub PictureBox17_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClick2ActivateProduct.MouseLeave, btnClickActivateOnline.MouseLeave, Pict_DTL.MouseLeave, Pict_CL.MouseLeave, Pict_ST.MouseLeave, Pict_All.MouseLeave, btnActivateOnline1.MouseLeave, btnActivateOffline1.MouseLeave, btnBack.MouseLeave, btnProceed2.MouseLeave, PictureBox11.MouseLeave, PictureBox17.MouseLeave, PictureBox24.MouseLeave, PictureBox25.MouseLeave, PictureBox4.MouseLeave, PictureBox30.MouseLeave, btnEmail.MouseLeave, btnPrintFax.MouseLeave, btnValrelix.MouseLeave, PictureBox6.MouseLeave
        sender.Image = Nothing
    End Sub
    Private Sub PictureBox17_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnClick2ActivateProduct.MouseUp, btnClickActivateOnline.MouseUp, Pict_DTL.MouseUp, Pict_CL.MouseUp, Pict_ST.MouseUp, Pict_All.MouseUp, btnActivateOnline1.MouseUp, btnActivateOffline1.MouseUp, btnBack.MouseUp, btnProceed2.MouseUp, PictureBox11.MouseUp, PictureBox17.MouseUp, PictureBox24.MouseUp, PictureBox25.MouseUp, PictureBox4.MouseUp, PictureBox30.MouseUp, btnEmail.MouseUp, btnPrintFax.MouseUp, btnValrelix.MouseUp, PictureBox6.MouseUp
        Me.SetBtnBg(sender)
    End Sub

    ''' <summary>
    ''' Enter in any registration field or list acts as a click on PictureBox6.
    ''' </summary>
    Private Sub txteMail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txteMail.KeyDown, txtLastName.KeyDown, txtCountry.KeyDown, txtDesign.KeyDown, txtPIN.KeyDown, txtFrstName.KeyDown, txtMobile.KeyDown, txtFloor.KeyDown, txtStreet.KeyDown, txtLandmark.KeyDown, txtArea.KeyDown, txtISD.KeyDown, txtSTD.KeyDown, CombSalut.KeyDown, CheckBox1.KeyDown, txtBussnessPh.KeyDown, txtAnniver.KeyDown, txtBirthDay.KeyDown, txtState.KeyDown, txtCity.KeyDown, CmbReffered.KeyDown, txtRefferedSource.KeyDown
        If e.KeyValue = Keys.Enter Then PictureBox6_Click(sender, e)
    End Sub

    Private Sub frmEvalutation_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If pnlevaluate0.Visible = True Then
            ' Centres Panel14 inside pnlevaluate0 and shifts it down by half the title height.
            ' With heights 600, 200 and 40 the result is 300 - 100 + 20 = 220.
            Me.Panel14.Top = (Me.pnlevaluate0.Height / 2) - (Me.Panel14.Height / 2) + (PictTitle0.Height / 2)
            Me.Panel14.Left = (Me.pnlevaluate0.Width / 2) - (Me.Panel14.Width / 2)
            Application.DoEvents()
        End If
    End Sub

    Private Sub PictureBox21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox21.Click
        ShowPenalbyName("PnlEvaluate0")
    End Sub


    Private Sub txtBirthDay_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBirthDay.ValueChanged
        ' The custom format is set only after the first value change, so the picker keeps its
        ' earlier format until then.
        txtBirthDay.CustomFormat = "dd/MM/yyyy"
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are released only on an explicit dispose. The base class dispose
            ' still runs in Finally even if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
