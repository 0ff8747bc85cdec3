' Registration dialog that collects a product key in three parts plus contact details, checks
' them, and keeps them as the single row of the SQLite table UserRegistrationInfo. On load it
' fills the boxes from that row, falling back to the sTextFileKey parts for any blank key part or
' an empty table. Next validates the input, normalises the key, copies the values into shared
' variables, then either updates the stored row or replaces it through InsertRecords. Each path
' opens the shared connection conn1 only when it is closed and closes it in a Finally block, which
' InsertRecords relies on since it never closes it.
Option Strict Off
Option Explicit On
Imports System.Data
Imports Mono.Data.Sqlite
Public Class ACode_FrmUserRegistration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared default instance handed out by DefInstance; it is set either by the DefInstance
    ''' getter or by the first instance of this form when the form's type holds the assembly's entry
    ''' point.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As ACode_FrmUserRegistration
    ''' <summary>
    ''' True only while DefInstance is constructing a replacement, so the constructor knows to
    ''' register itself as the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Registers this instance as the default only if none exists yet; any later instance is
    ''' independent and leaves the default alone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Assembly.EntryPoint is Nothing when the assembly has no entry point, so the
                ' comparison can throw; the empty Catch simply leaves the default unset.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The getter builds a fresh form whenever the stored one is missing or disposed, so callers
    ''' never get a closed form; the setter lets any instance, or Nothing, be installed directly.
    ''' </summary>
    Public Shared Property DefInstance() As ACode_FrmUserRegistration
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New ACode_FrmUserRegistration()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As ACode_FrmUserRegistration)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the Cancel result before calling DeleteMainProjExe, so whoever shows this dialog sees
    ''' Cancel even if that call fails.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        DeleteMainProjExe()
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNext.Click

        Dim vUserCDKey As String

        ' Each key part must be at least 4 characters after trimming; Address2 and Fax are the
        ' only other fields allowed to stay blank.
        If Len(Trim(txtKey1.Text)) < 4 Or Len(Trim(txtKey2.Text)) < 4 Or Len(Trim(txtKey3.Text)) < 4 Then
            MsgBox("CD Key not entered", MsgBoxStyle.Critical, ProjectTitle)
            Exit Sub
        End If

        If Len(Trim(txtFName.Text)) = 0 Then
            MsgBox("First name cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtFName.Focus()
            Exit Sub
        End If

        If Len(Trim(txtLName.Text)) = 0 Then
            MsgBox("Last name cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtLName.Focus()
            Exit Sub
        End If

        If Len(Trim(txtDesignation.Text)) = 0 Then
            MsgBox("Designation cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtDesignation.Focus()
            Exit Sub
        End If

        If Len(Trim(txtCompName.Text)) = 0 Then
            MsgBox("Company name cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtCompName.Focus()
            Exit Sub
        End If

        If Len(Trim(txtAddress1.Text)) = 0 Then
            MsgBox("Address cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtAddress1.Focus()
            Exit Sub
        End If

        If Len(Trim(txtCity.Text)) = 0 Then
            MsgBox("City cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtCity.Focus()
            Exit Sub
        End If

        If Len(Trim(txtPinCode.Text)) = 0 Then
            MsgBox("PinCode cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtPinCode.Focus()
            Exit Sub
        End If

        If Len(Trim(txtState.Text)) = 0 Then
            MsgBox("State cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtState.Focus()
            Exit Sub
        End If

        If Len(Trim(txtCountry.Text)) = 0 Then
            MsgBox("Country cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtCountry.Focus()
            Exit Sub
        End If

        If Len(Trim(txtTelephone.Text)) = 0 Then
            MsgBox("Telephone cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtTelephone.Focus()
            Exit Sub
        End If

        If Len(Trim(txtEMail.Text)) = 0 Then
            MsgBox("Email cannot be blank.", MsgBoxStyle.Critical, ProjectTitle)
            txtEMail.Focus()
            Exit Sub
        End If

        ' VarifyEMailID shows its own message box for most rejections, so the user can see two
        ' messages here; a text longer than 255 characters gets only this one.
        If Not VarifyEMailID(Trim(txtEMail.Text), 255, True) Then
            MsgBox("Invalid EMailID", MsgBoxStyle.Critical, ProjectTitle)
            txtEMail.Focus()
            Exit Sub
        End If


        ' The key is upper-cased, trimmed and has "Ø" mapped to "0" (for example "aØ12" becomes
        ' "A012"), and the result is written back to the boxes so the later comparison with the
        ' stored key uses the same form.
        txtKey1.Text = Replace(Trim(UCase(txtKey1.Text)), "Ø", "0")
        txtKey2.Text = Replace(Trim(UCase(txtKey2.Text)), "Ø", "0")
        txtKey3.Text = Replace(Trim(UCase(txtKey3.Text)), "Ø", "0")
        sCDKey = txtKey1.Text & "-" & txtKey2.Text & "-" & txtKey3.Text
        vUserCDKey = sCDKey


        ' The values DecodeSftKey produces are not checked here; saving goes ahead whatever it
        ' returns.
        DecodeSftKey(vUserCDKey, ScKey, AcKey, CfKey)

        ' The shared variables get the untrimmed text, while the database gets trimmed values
        ' below.
        uSfNAME = txtFName.Text
        USLASTNAME = txtLName.Text
        USDESIGNATION = txtDesignation.Text
        USCOMPANYNAME = txtCompName.Text
        USADDRESS1 = txtAddress1.Text

        USADDRESS2 = txtAddress2.Text
        USCITY = txtCity.Text
        USPINCODE = txtPinCode.Text
        USSTATE = txtState.Text
        USCOUNTRY = txtCountry.Text
        USTELEPHONE = txtTelephone.Text
        USFAX = txtFax.Text
        USEMAIL = txtEMail.Text


        Try

            Dim sqlCmd As New SqliteCommand
            Dim DS As New DataSet

            If conn1.State = ConnectionState.Closed Then
                conn1.Open()
            End If
            ' The connection is closed right after Fill because the insert and update branches
            ' each reopen it themselves.
            Dim AdapterObj As SqliteDataAdapter = New SqliteDataAdapter("SELECT *  FROM UserRegistrationInfo", conn1)
            AdapterObj.Fill(DS)
            conn1.Close()

            ' An empty table goes straight to InsertRecords; otherwise only the first row is
            ' compared with the entered key.
            If DS.Tables(0).Rows.Count <= 0 Then
                InsertRecords()
            Else
                ' The row is updated in place only when its stored key has something besides
                ' dashes and equals the entered key exactly; a blank or different key makes
                ' InsertRecords replace the whole table.
                If Len(Replace(Trim("" & DS.Tables(0).Rows(0).Item("CDKey")), "-", "")) > 0 And Trim("" & DS.Tables(0).Rows(0).Item("CDKey")) = Trim(txtKey1.Text & "-" & txtKey2.Text & "-" & txtKey3.Text) Then
                    If conn1.State = ConnectionState.Closed Then
                        conn1.Open()
                    End If
                    With sqlCmd
                        .Connection = conn1
                        ' There is no WHERE clause, so every row is rewritten; InsertRecords keeps
                        ' the table at one row.
                        .CommandText = "UPDATE UserRegistrationInfo SET CDKey=?,FName = ?,LName = ?,Designation = ?,CompName = ?,Address1 = ?,Address2 = ?,City = ?,PinCode = ?,State = ?,Country = ?,Telephone = ?,Fax = ?,EMail = ?"
                        ' The "?" markers bind by position, not by name, so the AddWithValue
                        ' order must match the column order in CommandText.
                        .Parameters.AddWithValue("@CDKey", sCDKey)
                        .Parameters.AddWithValue("@FName", Trim(txtFName.Text))
                        .Parameters.AddWithValue("@LName", Trim(txtLName.Text))
                        .Parameters.AddWithValue("@Designation", Trim(txtDesignation.Text))
                        .Parameters.AddWithValue("@CompName", Trim(txtCompName.Text))
                        .Parameters.AddWithValue("@Address1", Trim(txtAddress1.Text))
                        .Parameters.AddWithValue("@Address2", Trim(txtAddress2.Text))
                        .Parameters.AddWithValue("@City", Trim(txtCity.Text))
                        .Parameters.AddWithValue("@PinCode", Trim(txtPinCode.Text))
                        .Parameters.AddWithValue("@State", Trim(txtState.Text))
                        .Parameters.AddWithValue("@Country", Trim(txtCountry.Text))
                        .Parameters.AddWithValue("@Telephone", Trim(txtTelephone.Text))
                        .Parameters.AddWithValue("@Fax", Trim(txtFax.Text))
                        .Parameters.AddWithValue("@EMail", Trim(txtEMail.Text))
                        .ExecuteNonQuery()
                    End With
                    sqlCmd.Dispose()

                Else
                    InsertRecords()
                End If
            End If

        Catch ex As Exception
            ' A database error is reported but does not stop the dialog: it still returns OK and
            ' closes below.
            MsgBox(ex.Message)
        Finally
            If conn1.State = ConnectionState.Open Then conn1.Close()
        End Try

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empties the table and inserts one row from the current boxes. It opens conn1 if needed but
    ''' leaves it open for the caller's Finally block to close.
    ''' </summary>
    Private Sub InsertRecords()

        If conn1.State = ConnectionState.Closed Then
            conn1.Open()
        End If
        Dim sqlCmd As New SqliteCommand

        With sqlCmd
            .Connection = conn1
            .CommandText = "DELETE from UserRegistrationInfo"
            ' The delete and the insert run as separate statements, so an exception from the
            ' insert leaves the table with no rows.
            .ExecuteNonQuery()
            ' VALUES has no column list, so it depends on the table's column order: the key goes
            ' in the first column, the second and third each get a single space, and the 13
            ' remaining markers match the 13 parameters after CDKey, in order.
            .CommandText = "INSERT INTO UserRegistrationInfo VALUES(?,' ', ' ',?,?,?,?,?,?,?,?,?,?,?,?,?)"
            .Parameters.AddWithValue("@CDKey", sCDKey)
            .Parameters.AddWithValue("@FName", Trim(txtFName.Text))
            .Parameters.AddWithValue("@LName", Trim(txtLName.Text))
            .Parameters.AddWithValue("@Designation", Trim(txtDesignation.Text))
            .Parameters.AddWithValue("@CompName", Trim(txtCompName.Text))
            .Parameters.AddWithValue("@Address1", Trim(txtAddress1.Text))
            .Parameters.AddWithValue("@Address2", Trim(txtAddress2.Text))
            .Parameters.AddWithValue("@City", Trim(txtCity.Text))
            .Parameters.AddWithValue("@PinCode", Trim(txtPinCode.Text))
            .Parameters.AddWithValue("@State", Trim(txtState.Text))
            .Parameters.AddWithValue("@Country", Trim(txtCountry.Text))
            .Parameters.AddWithValue("@Telephone", Trim(txtTelephone.Text))
            .Parameters.AddWithValue("@Fax", Trim(txtFax.Text))
            .Parameters.AddWithValue("@EMail", Trim(txtEMail.Text))
            .ExecuteNonQuery()
        End With
        sqlCmd.Dispose()


    End Sub
    ''' <summary>
    ''' Fills the dialog from the first stored row, or from the sTextFileKey parts when the table is
    ''' empty; any error is swallowed, leaving the boxes as they were.
    ''' </summary>
    Private Sub ACode_FrmUserRegistration_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sUCAse() As String

        Try
            Dim DS As New DataSet
            If conn1.State = ConnectionState.Closed Then
                conn1.Open()
            End If
            Dim AdapterObj As SqliteDataAdapter = New SqliteDataAdapter("SELECT *  FROM UserRegistrationInfo", conn1)
            AdapterObj.Fill(DS)

            If DS.Tables(0).Rows.Count > 0 Then

                If IsDBNull(DS.Tables(0).Rows(0)("CDKey")) Then
                    ' A NULL key is split into three blank parts so that each falls back to its
                    ' sTextFileKey part below.
                    sUCAse = Split(" - - ", "-")
                Else
                    sUCAse = Split(Replace(UCase(DS.Tables(0).Rows(0)("CDKey")), "Ø", "0"), "-")
                End If
                ' A blank part takes the matching sTextFileKey part, e.g. "ABCD--WXYZ" splits into
                ' "ABCD", "" and "WXYZ", and the middle box gets sTextFileKey2. A stored key with
                ' fewer than two dashes makes this indexing throw, and the empty Catch leaves the
                ' remaining boxes unfilled.
                If Len(Trim(sUCAse(0))) < 1 Then sUCAse(0) = sTextFileKey1
                If Len(Trim(sUCAse(1))) < 1 Then sUCAse(1) = sTextFileKey2
                If Len(Trim(sUCAse(2))) < 1 Then sUCAse(2) = sTextFileKey3

                txtKey1.Text = Trim(sUCAse(0))
                txtKey2.Text = Trim(sUCAse(1))
                txtKey3.Text = Trim(sUCAse(2))

                ' Each column shows as empty when NULL and upper-cased otherwise, so text saved
                ' again from these boxes comes back upper-cased.
                txtFName.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("FName")), "", UCase(DS.Tables(0).Rows(0)("FName")))
                txtLName.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("LName")), "", UCase(DS.Tables(0).Rows(0)("LName")))
                txtDesignation.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("Designation")), "", UCase(DS.Tables(0).Rows(0)("Designation")))
                txtCompName.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("CompName")), "", UCase(DS.Tables(0).Rows(0)("CompName")))
                txtAddress1.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("Address1")), "", UCase(DS.Tables(0).Rows(0)("Address1")))
                txtAddress2.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("Address2")), "", UCase(DS.Tables(0).Rows(0)("Address2")))
                txtCity.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("City")), "", UCase(DS.Tables(0).Rows(0)("City")))
                txtPinCode.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("PinCode")), "", UCase(DS.Tables(0).Rows(0)("PinCode")))
                txtState.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("State")), "", UCase(DS.Tables(0).Rows(0)("State")))
                txtCountry.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("Country")), "", UCase(DS.Tables(0).Rows(0)("Country")))
                txtTelephone.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("Telephone")), "", UCase(DS.Tables(0).Rows(0)("Telephone")))
                txtFax.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("Fax")), "", UCase(DS.Tables(0).Rows(0)("Fax")))
                txtEMail.Text = IIf(IsDBNull(DS.Tables(0).Rows(0)("EMail")), "", UCase(DS.Tables(0).Rows(0)("EMail")))

                ' SERIALKEY is only read into sRKey; this form never writes it.
                sRKey = IIf(IsDBNull(DS.Tables(0).Rows(0)("SERIALKEY")), "", UCase(DS.Tables(0).Rows(0)("SERIALKEY")))

            Else

                ' The three sTextFileKey parts are used only when sTextFileKey itself is not
                ' empty.
                If sTextFileKey <> "" Then
                    txtKey1.Text = sTextFileKey1
                    txtKey2.Text = sTextFileKey2
                    txtKey3.Text = sTextFileKey3
                Else
                    txtKey1.Text = ""
                    txtKey2.Text = ""
                    txtKey3.Text = ""
                End If

                txtFName.Text = ""
                txtLName.Text = ""
                txtDesignation.Text = ""
                txtCompName.Text = ""
                txtAddress1.Text = ""
                txtAddress2.Text = ""
                txtCity.Text = ""
                txtPinCode.Text = ""
                txtState.Text = ""
                txtCountry.Text = ""
                txtTelephone.Text = ""
                txtFax.Text = ""
                txtEMail.Text = ""


            End If

        Catch ex As Exception

        Finally
            If conn1.State = ConnectionState.Open Then conn1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True for an acceptable address, showing a message box for most rejections; an empty
    ''' or missing value passes only when IsRequired is False.
    ''' </summary>
    Public Function VarifyEMailID(ByVal Value As String, _
     Optional ByVal MaxLength As Integer = 255, _
     Optional ByVal IsRequired As Boolean = True) As Boolean

        If Value Is Nothing OrElse Value.Length = 0 Then
            Return Not IsRequired
        End If
        ' An over-long value is rejected with no message, so callers must report it themselves.
        If Value.Length > MaxLength Then
            Return False
        End If
        ' Besides the characters the message lists, the pattern also allows a hyphen.
        If Not System.Text.RegularExpressions.Regex.IsMatch(Value, _
         "^[-A-Za-z0-9_@.]+$") Then
            MsgBox(" Invalid character in the E-Mail ID. Only(A-Z,a-z,_,0-9,@,.)is valid. ", MsgBoxStyle.Critical, ProjectTitle)
            Return False
        End If
        Dim AtIndex As Integer = Value.IndexOf("@"c)
        If AtIndex <= 0 _
         Or AtIndex >= Value.Length - 3 Then
            MsgBox("Enter valid E-Mail ID", MsgBoxStyle.Critical, ProjectTitle)
            Return False
        End If
        ' Any second "@" after the first is rejected.
        If Value.IndexOf("@"c, AtIndex + 1) >= 0 Then
            MsgBox("Enter valid E-Mail ID", MsgBoxStyle.Critical, ProjectTitle)
            Return False
        End If
        Dim PeriodIndex As Integer = Value.LastIndexOf("."c)
        If PeriodIndex < 0 _
         Or PeriodIndex <= AtIndex + 1 Then
            MsgBox("Enter valid E-Mail ID", MsgBoxStyle.Critical, ProjectTitle)
            Return False
        End If
        Return True
    End Function

End Class
