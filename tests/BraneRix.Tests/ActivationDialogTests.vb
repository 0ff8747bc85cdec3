Imports System.IO
Imports System.Reflection
Imports BraneRix
Imports Xunit

' B1, B2, B5, B9, B13 through 011's own code as a host joins it (Activation.DoActivation), under Xvfb.
' The dialog is modal: a WinForms timer runs each step on the UI thread once the form is shown.
<Collection("frmEvalutation")>
Public Class ActivationDialogTests
    Private Shared failure As Exception

    ' The dialog makes a "C:\Temp" folder in the working directory: keep it out of the source tree.
    Shared Sub New()
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "BraneRix.Tests")).FullName
    End Sub

    ' Runs body on the shown form of type T, then (for the main dialog) closes it the way the user's close does.
    Private Shared Sub WhenShown(Of T As Form)(ByVal body As Action(Of T), Optional ByVal typeName As String = Nothing)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (typeName Is Nothing OrElse x.GetType().Name = typeName))
                                If f Is Nothing Then Return
                                tm.Stop()
                                Try
                                    body(f)
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                Dim ev = TryCast(f, frmEvalutation)
                                If ev IsNot Nothing AndAlso ev.Visible Then ev.AskQuit = False : ev.Close()
                            End Sub
        tm.Start()
    End Sub

    ' Answers the next message boxes with OK.
    Private Shared Sub AnswerMessageBoxes(ByVal count As Integer)
        WhenShown(Of Form)(Sub(f)
                               f.DialogResult = DialogResult.OK
                               If count > 1 Then AnswerMessageBoxes(count - 1)
                           End Sub, "MessageBoxForm")
    End Sub

    Private Shared Function OpenDialog(ByVal body As Action(Of frmEvalutation), Optional ByRef registered As Boolean = False) As Boolean
        failure = Nothing
        For Each p In {"XML", "images", "oldt.inf", "OleTxOl.tlb"}
            Dim full = Path.Combine(Application.StartupPath, p)
            If Directory.Exists(full) Then Directory.Delete(full, True)
            If File.Exists(full) Then File.Delete(full)
        Next
        Activation.CdKeyNo = "8557"
        Activation.CdControlFile = "DEFAE"
        Activation.ExpirationDays = 25591
        WhenShown(body)
        Dim result = New Activation().DoActivation(registered)
        If failure IsNot Nothing Then Throw New Exception("in the dialog: " & failure.Message, failure)
        Return result
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    <Fact>
    Public Sub B1_FreshFolder_EngineRefuses_DialogOpensOnStartPanel_ClosedGivesFalse()
        Dim registered As Boolean = True
        Dim result = OpenDialog(Sub(f)
                                    Assert.True(File.Exists(Path.Combine(Application.StartupPath, "XML", "ProductInformation.xml")))
                                    Assert.True(File.Exists(Path.Combine(Application.StartupPath, "XML", "UserInformation.xml")))
                                    Assert.True(f.pnlevaluate0.Visible)
                                    Assert.False(f.PnlEvaluate1.Visible)
                                End Sub, registered)
        Assert.False(result)
        Assert.False(registered)
    End Sub

    ' True when the control's text is on the screen (dark pixels), not only the form's background behind it.
    Private Shared Function ShowsText(ByVal c As Control) As Boolean
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        Dim r As Rectangle = Rectangle.Intersect(c.RectangleToScreen(c.ClientRectangle), Screen.PrimaryScreen.Bounds)
        Using b As New Bitmap(r.Width, r.Height), g As Graphics = Graphics.FromImage(b)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            For x As Integer = 0 To b.Width - 1 Step 3
                For y As Integer = 0 To b.Height - 1 Step 3
                    If b.GetPixel(x, y).GetBrightness() < 0.3 Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Fact>
    Public Sub B2_StartChoicesShowTheirPanels_ExitAsksWithFrmMsgExit()
        Dim asked As Boolean
        OpenDialog(Sub(f)
                       f.Radio_Pur.Checked = True
                       Assert.True(StandInSite.Opens(Activation.PurchaseUrl, Sub() f.PictureBox17_Click(Nothing, EventArgs.Empty)))
                       f.Radio_Act.Checked = True
                       f.PictureBox17_Click(Nothing, EventArgs.Empty)
                       Assert.True(f.pnlwebuser.Visible)
                       Assert.True(ShowsText(f.pnlwebuser))
                       f.ShowPenalbyName("pnlevaluate0")
                       f.Radio_Eva.Checked = True
                       f.PictureBox17_Click(Nothing, EventArgs.Empty)
                       Assert.True(f.pnlwebuser.Visible)
                       ' Exit: Cancel in frmMsgExit keeps the dialog open.
                       WhenShown(Of frmMsgExit)(Sub(m)
                                                    asked = True
                                                    m.DialogResult = DialogResult.Cancel
                                                End Sub)
                       Raise(f.PictureBox24, "OnClick", EventArgs.Empty)
                       Assert.True(asked)
                       Assert.True(f.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub B5_TypedAndPastedKeys_InvalidKey_NextShowsThisMachinesSerialCode()
        OpenDialog(Sub(f)
                       f.ShowPenalbyName("pnlevaluate1")
                       ' Typed: three groups of four; a key that does not decode to a product is refused.
                       f.txtCDKey1.Text = "ABCD" : f.txtCDKey2.Text = "EFGH" : f.txtCDKey3.Text = "JKLM"
                       Raise(f.txtCDKey3, "OnKeyUp", New KeyEventArgs(Keys.M))
                       Assert.True(f.Panel6.Visible)
                       Assert.Equal("Key not valid. Please check key.", f.LblActivating4.Text)
                       Assert.False(f.PictureBox4.Visible)
                       ' Pasted: Ctrl+V splits the clipboard key into the three boxes.
                       f.txtCDKey1.Text = "" : f.txtCDKey2.Text = "" : f.txtCDKey3.Text = ""
                       Clipboard.SetText("WXYZ-2345-6789")
                       Raise(f.txtCDKey1, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
                       Assert.Equal({"WXYZ", "2345", "6789"}, {f.txtCDKey1.Text, f.txtCDKey2.Text, f.txtCDKey3.Text})
                       ' Next, behind the key check: the serialization code from this machine's licence engine.
                       cdKey = "WXYZ-2345-6789"
                       ResetSerialNumber()
                       Dim engine As String = Space(19)
                       CRYPTO.GetEncryptedInfo(engine)
                       Dim code = f.lblSerializationCode1.Text
                       Assert.Matches("^\w{4}-\w{4}-\w{4}-\w{4}-\w{4}$", code)
                       Assert.Equal(engine.Substring(0, 4), code(1) & code(3) & code(6) & code(8))
                       Assert.Equal("WXYZ-2345-6789", f.lblKeyEntered1.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub B9_ResetSerialNumber_ConfirmedShowsANewSerialCode()
        OpenDialog(Sub(f)
                       ' Behind the key check, as after Next on a key of this product: the engine has its key and control file.
                       MasterCDKey = Activation.CdKeyNo
                       CryptoCls.crypto()
                       f.ShowPenalbyName("pnlevaluate3")
                       Dim before As String = Space(19)
                       CRYPTO.GetEncryptedInfo(before)
                       AnswerMessageBoxes(2)
                       Raise(f.PictureBox11, "OnClick", EventArgs.Empty)
                       Dim after As String = Space(19)
                       CRYPTO.GetEncryptedInfo(after)
                       Dim code = f.lblSerializationCode1.Text
                       Assert.NotEqual(before, after)
                       Assert.Equal(after.Substring(0, 4), code(1) & code(3) & code(6) & code(8))
                   End Sub)
    End Sub

    <Fact>
    Public Sub B13_MediaNotFound_ShowsInsertMediaMessage()
        Dim shown As Boolean
        WhenShown(Of frmMsgShow)(Sub(m)
                                     shown = m.PictureBox1.Visible AndAlso Not m.PictureBox2.Visible
                                     m.btnOk.PerformClick()
                                 End Sub)
        Assert.Equal("\Files", ShowMediaNotFound("\Files"))
        Assert.True(shown)
    End Sub

    ' A copy error while the source is there (the destination is a file) ends the copy after one pass; the media
    ' message shows twice per pass. After four messages the test frees the destination, so a copy that retries ends.
    <Fact>
    Public Sub B13_CopyErrorWithSourcePresentIsNotRetried()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "BraneRix.Tests", "copy")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(Path.Combine(dir, "src"))
        File.WriteAllText(Path.Combine(dir, "src", "a.txt"), "a")
        File.WriteAllText(Path.Combine(dir, "dst"), "in the way")
        Dim seen As New List(Of Form)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim m = Application.OpenForms.OfType(Of frmMsgShow)().FirstOrDefault(Function(x) x.Visible AndAlso Not seen.Contains(x))
                                If m Is Nothing Then Return
                                seen.Add(m)
                                If seen.Count = 4 Then File.Delete(Path.Combine(dir, "dst"))
                                m.btnOk.PerformClick()
                            End Sub
        tm.Start()
        CopyDataToHDD(Path.Combine(dir, "src"), Path.Combine(dir, "dst"))
        tm.Dispose()
        Assert.Equal(2, seen.Count)
    End Sub

    ' 009's WriteLog into a folder that cannot be made gives up on that line and returns.
    <Fact>
    Public Sub B14_WriteLogToAFolderThatCannotBeMadeReturns()
        Dim saved As String = LicenseModule.Global.TempPath
        LicenseModule.Global.TempPath = "/proc/no-such-folder"
        Try
            LicenseModule.Global.WriteLog("log line", "")
        Finally
            LicenseModule.Global.TempPath = saved
        End Try
    End Sub
End Class
