Imports CryptoImplement
Imports Mono.Data.Sqlite
Imports Xunit

Public Class CryptoTests
    ''' <summary>
    ''' Base folder of the test run; the built database is read from its datasql folder and the
    ''' report XML is written under its Reports\XML folder.
    ''' </summary>
    Private Shared ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>A fresh copy of the built database, joined to the forms as Main and crypto() join it.</summary>
    Private Shared Function NewDb() As String
        ' The GUID file name makes each copy unique, so rows one test writes are never seen by
        ' another; the copies are left in the temp folder.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.Copy(IO.Path.Combine(Dir, "datasql", "etds.mdb"), file)
        ' The forms under test take their connection from GlobalVar, so this must run before any
        ' form is created; resetting the keys and CheckMultiUser gives every test the same
        ' starting state.
        GlobalVar.ConnStr = "Data Source=" & file
        GlobalVar.conn1 = New SqliteConnection(GlobalVar.ConnStr)
        GlobalVar.MasterCDKey = "0" : GlobalVar.pkey = "0" : GlobalVar.CheckMultiUser = 0
        Return file
    End Function

    ''' <summary>
    ''' Opens its own connection by file path, apart from GlobalVar.conn1. The tests also pass
    ''' UPDATE and INSERT statements here, where Fill just returns an empty table after running
    ''' them.
    ''' </summary>
    Private Shared Function Query(ByVal file As String, ByVal sql As String) As DataTable
        Dim t As New DataTable
        Using da As New SqliteDataAdapter(sql, "Data Source=" & file)
            da.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>Raises the button's Click as a mouse click does (PerformClick is skipped by Mono after a modal box).</summary>
    Private Shared Sub Click(ByVal b As Button)
        ' OnClick is protected, so it is found with NonPublic and Instance binding flags and
        ' invoked directly on the button.
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
    End Sub

    Private Shared Sub Fill(ByVal f As ACode_FrmUserRegistration, ByVal key As String, ByVal name As String, ByVal email As String)
        ' The key must have at least two dashes or k(1) and k(2) are out of range; for example,
        ' "ABCD-EFGH-IJKL" gives the three boxes ABCD, EFGH and IJKL.
        Dim k() As String = key.Split("-"c)
        f.txtKey1.Text = k(0) : f.txtKey2.Text = k(1) : f.txtKey3.Text = k(2)
        ' Every other required box gets "X" so that only the name and e-mail decide the
        ' validation; txtFName is in this list and is overwritten just below.
        For Each t As TextBox In {f.txtFName, f.txtLName, f.txtDesignation, f.txtCompName, f.txtAddress1, f.txtCity, f.txtPinCode, f.txtState, f.txtCountry, f.txtTelephone}
            t.Text = "X"
        Next
        f.txtFName.Text = name : f.txtEMail.Text = email
    End Sub

    <Fact> Sub C1_StartWithEmptyTableOpensRegistrationForm()
        ' Rows are deleted in the built database itself, not a copy, so Main starts with an empty
        ' UserRegistrationInfo; NewDb copies this same file afterwards.
        Dim db As String = IO.Path.Combine(Dir, "datasql", "etds.mdb")
        Using c As New SqliteConnection("Data Source=" & db)
            c.Open()
            Call New SqliteCommand("DELETE FROM UserRegistrationInfo", c).ExecuteNonQuery()
        End Using
        Dim seen As Integer
        ' The watcher closes the registration form as soon as it is visible and counts it; any
        ' message box text goes to w.Messages, so the Empty check means no box appeared.
        Using w As New Watcher(Sub(f) If TypeOf f Is ACode_FrmUserRegistration Then seen += 1 : f.Close())
            Mod_StartUp.Main()
            Assert.True(Watcher.WaitFor(Function() seen > 0))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact> Sub C2_C3_CryptoRefusedShowsOptionFormWithEvaluationExpired()
        ' A 1x1 bitmap saved to disk is enough for the image-path argument of crypto.
        Dim img As String = IO.Path.Combine(IO.Path.GetTempPath(), "c2.png")
        Call New Bitmap(1, 1).Save(img)
        Dim file As String = NewDb()
        Dim shown As Integer, rd1Enabled As Boolean = True, rd1Text As String = ""
        ' Each option form is closed on sight; rd1's state is captured from the last one shown, so
        ' the asserts after the Using check that last instance.
        Using w As New Watcher(Sub(f)
                                   If TypeOf f Is frmOptionForm Then
                                       shown += 1
                                       rd1Enabled = CType(f, frmOptionForm).rd1.Enabled : rd1Text = CType(f, frmOptionForm).rd1.Text
                                       f.Close()
                                   End If
                               End Sub)
            Dim c As New ComClassGlobal
            ' With a fresh database and a host executable name that matches nothing, crypto
            ' returns False and leaves the user unregistered; the watcher then sees the option
            ' form three times.
            Assert.False(c.crypto(0, "0", "host.ctl", 30, img, "Data Source=" & file, "Host", "NoSuchHostExe"))
            Assert.False(c.bRegisteredUserNew)
        End Using
        Assert.Equal(3, shown)
        Assert.False(rd1Enabled)
        Assert.Equal("Your Evaluation Period is expired.", rd1Text)
        ' crypto copies its title argument "Host" into the shared GlobalVar.ProjectTitle.
        Assert.Equal("Host", GlobalVar.ProjectTitle)
    End Sub

    <Fact> Sub C4_BlankFieldAndBadEmailGiveTheirMessages()
        NewDb()
        ' A watcher without a callback only closes and records message boxes; the form stays open.
        Using w As New Watcher(), f As New ACode_FrmUserRegistration
            f.Show()
            ' The first click has a blank first name; the second has a name but the address "a@b",
            ' which gives two e-mail messages in turn.
            Fill(f, "ABCD-EFGH-IJKL", "", "a@b.com")
            Click(f.btnNext)
            Fill(f, "ABCD-EFGH-IJKL", "Ann", "a@b")
            Click(f.btnNext)
            ' Waits at most 3 s for all three boxes; the expected order is one blank-name message,
            ' then the two e-mail messages.
            Watcher.WaitFor(Function() w.Messages.Count >= 3, 3000)
            Assert.Equal({"First name cannot be blank.", "Enter valid E-Mail ID", "Invalid EMailID"}, w.Messages.ToArray())
            ' Failed validation leaves the form open.
            Assert.True(f.Visible)
        End Using
    End Sub

    <Fact> Sub C4_NextInsertsThenUpdatesTheSameKey()
        Dim file As String = NewDb()
        Using w As New Watcher()
            Using f As New ACode_FrmUserRegistration
                f.Show()
                ' The key is typed in lower case; the stored CDKey is expected upper-cased, and
                ' SerialKey as a single space.
                Fill(f, "abcd-efgh-ijkl", "Ann", "ann@example.com")
                Click(f.btnNext)
                Assert.Equal(DialogResult.OK, f.DialogResult)
            End Using
            Dim t As DataTable = Query(file, "SELECT * FROM UserRegistrationInfo")
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("ABCD-EFGH-IJKL", t.Rows(0)("CDKey"))
            Assert.Equal(" ", t.Rows(0)("SerialKey"))
            ' Sets a serial on the stored row so the second pass can show whether an update keeps
            ' it.
            Query(file, "UPDATE UserRegistrationInfo SET SerialKey='S1'")
            Using f As New ACode_FrmUserRegistration
                f.Show()
                ' The reopened form reloads the stored name, which comes back upper-cased as
                ' "ANN".
                Assert.Equal("ANN", f.txtFName.Text)
                f.txtFName.Text = "Bob"
                Click(f.btnNext)
            End Using
            ' Still one row: the second Next updates the row for the same key instead of
            ' inserting, changes FName and keeps SerialKey S1.
            t = Query(file, "SELECT * FROM UserRegistrationInfo")
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("Bob", t.Rows(0)("FName"))
            Assert.Equal("S1", t.Rows(0)("SerialKey"))
            ' Only asks that this message appeared at some point during the two passes.
            Assert.Contains("Invalid CD-Key", w.Messages)
        End Using
    End Sub

    <Fact> Sub C5_Stage1ShowsSerialCodeStage2IsRefused()
        NewDb()
        ' The form reads the key from the shared sCDKey, so it is set before the form is created.
        sCDKey = "ABCD-EFGH-IJKL"
        Using w As New Watcher(), f As New ACode_FrmKeyRegistration_A1
            f.Show()
            ' The first Validate must fill in a serial code and move OkState to 2.
            Click(f.btnValidate)
            Assert.NotEqual("", Trim(f.txtSerialCode.Text))
            Assert.Equal(2, f.OkState)
            ' Six made-up activation groups; the second Validate must refuse them with a message
            ' and leave OkState at 2.
            For Each t As TextBox In {f.txtAct1, f.txtAct2, f.txtAct3, f.txtAct4, f.txtAct5, f.txtAct6}
                t.Text = "1234"
            Next
            Click(f.btnValidate)
            Assert.True(Watcher.WaitFor(Function() w.Messages.Contains("Error in Seting Activation Code")))
            Assert.Equal(2, f.OkState)
        End Using
    End Sub

    <Fact> Sub C6_ReportWritesUserRegistrationXmlAndShowsRows()
        Dim file As String = NewDb()
        ' The row is inserted before the form opens, because showing the form runs the report
        ' query.
        Query(file, "INSERT INTO UserRegistrationInfo (CDKey, FName) VALUES ('K', 'Ann')")
        Dim xml As String = IO.Path.Combine(Dir, "Reports", "XML", "UserRegistration.xml")
        ' Deleting first proves the form wrote the XML during this test; File.Delete does not
        ' throw when the file is absent.
        IO.File.Delete(xml)
        Using w As New Watcher(), f As New frmUserRegistration
            f.Show()
            Assert.Empty(w.Messages)
            Assert.Contains("FName", IO.File.ReadAllText(xml))
            ' Single throws unless the report viewer holds exactly one DataGridView.
            Assert.Equal("Ann", f.ReportViewer.Controls.OfType(Of DataGridView).Single().Rows(0).Cells("FName").Value)
        End Using
    End Sub

    <Fact> Sub C7_ShowForm1RunsOnItsOwnLoopAndAgainAfterItEnds()
        Dim c As New ComClassGlobal
        ' Two passes check that ShowForm1 can start its form again once the earlier one has
        ' closed.
        For i As Integer = 1 To 2
            Dim closed As Boolean
            Using w As New Watcher(Sub(f) If TypeOf f Is Form1 Then f.Close() : closed = True)
                c.ShowForm1()
                Assert.True(Watcher.WaitFor(Function() closed))
            End Using
            ' Gives the closed form's loop time to end before the next ShowForm1 call.
            Threading.Thread.Sleep(300)
        Next
    End Sub

    <Fact> Sub C8_NullToNumReturnsANumberUnchangedAndZeroForNull()
        ' Equal(Of Object) compares boxed values with Equals, so both results must be Integers: 5
        ' comes back unchanged and DBNull becomes 0.
        Assert.Equal(Of Object)(5, NullToNum(5))
        Assert.Equal(Of Object)(0, NullToNum(DBNull.Value))
    End Sub
End Class
