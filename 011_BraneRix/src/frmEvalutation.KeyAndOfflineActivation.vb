' Handles CD key entry and offline product activation on the evaluation form. Three four-character
' boxes feed SelectCorrectModule, which builds a 14-character key, decodes it through
' DecodeSftKeyNSetCrypto, checks the result against the current product, and looks up any earlier
' key through CheckNsetOldCDKey. The activation button decodes the typed activation code with
' DecryptActcode, passes it to CRYPTO, and on success records the activation in the product-info
' XML before closing the form. The steps share module-level fields such as cdKey, sftkey,
' MasterCDKey, OldCDKey, CrryForwdDaysLeft, sActKey and MultiDataFile, so SelectCorrectModule has
' to run before activation, which reads cdKey and MasterCDKey.
Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

    Private Sub txtCDKey1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCDKey1.TextChanged, txtCDKey3.TextChanged, txtCDKey2.TextChanged
        ' Errors are swallowed and execution moves on, so an empty or short clipboard makes
        ' Substring fail without surfacing an exception.
        On Error Resume Next
        ' Paste detection applies only while the box holds at most four characters.
        If sender.text.length <= 4 Then
            Dim strClipboard As String = Windows.Forms.Clipboard.GetText()
            ' The box text must equal the first four clipboard characters, compared without case,
            ' which means the user has just pasted a whole key into this box.
            If sender.text.ToString.ToUpper = strClipboard.Substring(0, 4).ToUpper.ToUpper Then
                ' A full key is three groups of four plus two separators, for example
                ' "ABCD-EFGH-IJKL", so the groups start at offsets 0, 5 and 10.
                If strClipboard.Length = 14 Then 'paste content from clipboard

                    If sender.name.ToString.Contains("txtCDKey") Then
                        ' A box that already holds four characters keeps its own text; only
                        ' shorter boxes take their group from the clipboard.
                        If txtCDKey1.Text.Length < 4 Then txtCDKey1.Text = strClipboard.Substring(0, 4)
                        If txtCDKey2.Text.Length < 4 Then txtCDKey2.Text = strClipboard.Substring(5, 4)
                        If txtCDKey3.Text.Length < 4 Then txtCDKey3.Text = strClipboard.Substring(10, 4)
                    End If

                    ' With all three groups filled, focus moves to the last box and the assembled
                    ' key is validated at once.
                    txtCDKey3.Focus()
                    SelectCorrectModule()

                End If
            End If
        End If
    End Sub

    Private Sub rtxtCDKey1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCDKey1.KeyPress, txtCDKey3.KeyPress, txtCDKey2.KeyPress
        ' Each typed character is forced to upper case, so keys typed in lower case match the
        ' stored keys.
        e.KeyChar = e.KeyChar.ToString.ToUpper
    End Sub

    Private Sub txtCDKey1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCDKey1.KeyUp, txtCDKey3.KeyUp, txtCDKey2.KeyUp
        ' Tab and Shift are ignored so that Shift+Tab back into a full box does not jump straight
        ' forward again.
        If Not e.KeyCode = Keys.Tab And Not e.KeyCode = Keys.ShiftKey Then
            ' A box holding four characters hands focus to the next box; the third box has no
            ' successor, so it keeps focus.
            If sender.text.length > 3 Then
                If sender.name = "txtCDKey1" Then
                    txtCDKey2.Select()
                End If
                If sender.name = "txtCDKey2" Then
                    txtCDKey3.Select()
                End If
            End If
        End If

        ' Validation runs on every key release, so the status panel follows the key as it is
        ' typed.
        SelectCorrectModule()
    End Sub

    ''' <summary>
    ''' Validates the typed key, shows the result in Panel6, and on success sets MasterCDKey and
    ''' OldCDKey for the activation step.
    ''' </summary>
    Public Sub SelectCorrectModule()
        ' A "Ø" typed for zero is turned into the digit 0 in each group, and the groups are joined
        ' with dashes.
        cdKey = (txtCDKey1.Text.Trim.Replace("Ø", "0") & "-" & txtCDKey2.Text.Trim.Replace("Ø", "0") & "-" & txtCDKey3.Text.Trim.Replace("Ø", "0"))
        If Not cdKey = "" Then
            ' Only a complete 14-character key is checked; any other length hides the status
            ' panel.
            If cdKey.Length = 14 Then
                sftkey = cdKey

                lblKeyEntered1.Text = cdKey

                Try
                    ' This first decode is a probe: if decoding or the MasterInformations lookup
                    ' throws, the key is reported invalid and nothing else runs.
                    Dim csCDKey As String = MasterInformations(DecodeSftKeyNSetCrypto(sftkey, ScKey, AcKey, CfKey)).ToString.Trim

                Catch ex As Exception
                    Label35.Visible = False
                    PictureBox4.Visible = False
                    LblActivating4.Text = "Key not valid. Please check key."
                    Panel6.Visible = True
                    Exit Sub
                End Try

                Try
                    ' A key is accepted if its lookup text is non-empty, or if that text contains
                    ' the product name with "and" written as "&&".
                    If Not MasterInformations(DecodeSftKeyNSetCrypto(sftkey, ScKey, AcKey, CfKey)).ToString.Trim = "" Or MasterInformations(DecodeSftKeyNSetCrypto(sftkey, ScKey, AcKey, CfKey)).ToString.ToLower.Trim.Contains(Activation.AppInfo.ProductName.ToLower.Trim.Replace("and", "&&")) Then


                        MasterCDKey = DecodeSftKeyNSetCrypto(sftkey, ScKey, AcKey, CfKey)
                        ' This decoded value is rejected for every product.
                        If MasterCDKey = 9917 Then
                            Label35.Visible = False
                            PictureBox4.Visible = False
                            LblActivating4.Text = "Key not valid. Please check key."
                            Panel6.Visible = True
                            Exit Sub
                        Else
                            ' Each of the two named products accepts exactly one decoded value;
                            ' other product names skip this check.
                            Select Case Activation.AppInfo.ProductName
                                Case "Valrelix's ETDS Returns"
                                    If MasterCDKey <> 8557 Then
                                        Label35.Visible = False
                                        PictureBox4.Visible = False
                                        LblActivating4.Text = "Key not valid. Please check key."
                                        Panel6.Visible = True
                                        Exit Sub
                                    End If
                                Case "Tax Computation and E-Filing of Income Tax Returns"
                                    If MasterCDKey <> 9767 Then
                                        Label35.Visible = False
                                        PictureBox4.Visible = False
                                        LblActivating4.Text = "Key not valid. Please check key."
                                        Panel6.Visible = True
                                        Exit Sub
                                    End If
                            End Select
                        End If
                    End If

                Catch ex As Exception

                End Try
                ' The key counts as valid only when a fresh decode still equals MasterCDKey;
                ' errors in the block above are ignored, and this comparison decides the result.
                If MasterCDKey = DecodeSftKeyNSetCrypto(sftkey, ScKey, AcKey, CfKey) Then
                    OldCDKey = ""
                    ' Fetches the most recent earlier key stored for this product, which also sets
                    ' CrryForwdDaysLeft.
                    OldCDKey = CheckNsetOldCDKey(MasterCDKey)

                    ' sftkey is cleared once the key has been decoded and checked.
                    sftkey = ""

                    Label35.Visible = True
                    PictureBox4.Visible = True
                    ' On success the panel shows the key's lookup text in place of an error
                    ' message.
                    LblActivating4.Text = MasterInformations(MasterCDKey).ToString
                    Panel6.Visible = True

                Else
                    Label35.Visible = False
                    PictureBox4.Visible = False
                    LblActivating4.Text = "Key not valid. Please check key."
                    Panel6.Visible = True
                End If
            Else
                Panel6.Visible = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the newest stored key for the given master key when it differs from the entered
    ''' cdKey, otherwise an empty string, and leaves that key's remaining days in CrryForwdDaysLeft.
    ''' </summary>
    Function CheckNsetOldCDKey(ByVal strMasterKey As String) As String
        Dim xmlDocument As New Xml.XmlDocument
        ' The file is decrypted in place, loaded into memory, then encrypted again at once, so it
        ' stays encrypted on disk while the in-memory copy is read.
        DecryptData(strProductInfoPath)
        xmlDocument.Load(strProductInfoPath)
        EncryptData(strProductInfoPath)
        Dim dtTableToCheck As New DataTable
        dtTableToCheck.Clear()
        dtTableToCheck.Columns.Clear()
        ' Carry-forward days start at zero and stay zero when no matching product is found.
        CrryForwdDaysLeft = 0

        Dim nodeList As Xml.XmlNodeList = xmlDocument.SelectNodes("//Product[@MasterKey='" & strMasterKey & "']/CDKeyAttributes")

        If nodeList.Count > 0 Then

            Dim RowCount As Integer = 0
            Dim ColumnCount As Integer = 0

            For Each xmlNode As Xml.XmlNode In nodeList

                For Each XmlAttrib As Xml.XmlNode In xmlNode.Attributes
                    ' Columns are created only while the table has no rows, so the schema comes
                    ' from the first node's attributes.
                    If dtTableToCheck.Rows.Count < 1 Then
                        If Not XmlAttrib.Name.Contains("date") Then
                            dtTableToCheck.Columns.Add(XmlAttrib.Name)
                        Else
                            dtTableToCheck.Columns.Add(XmlAttrib.Name, GetType(Date))
                        End If
                    End If
                    ' Attributes whose names contain "date" are read as DD-MM-YYYY: the year is
                    ' the four characters after the last dash, the month lies between the dashes,
                    ' and the day comes before the first dash.
                    If XmlAttrib.Name.Contains("date") Then
                        Dim dtMyDate As Date
                        dtMyDate = New Date(XmlAttrib.Value.ToString.Substring(XmlAttrib.Value.ToString.LastIndexOf("-") + 1, 4), XmlAttrib.Value.ToString.Substring(XmlAttrib.Value.ToString.IndexOf("-") + 1, XmlAttrib.Value.ToString.LastIndexOf("-") - (XmlAttrib.Value.ToString.IndexOf("-") + 1)), XmlAttrib.Value.ToString.Substring(0, XmlAttrib.Value.ToString.IndexOf("-")))
                        ' Each value goes into the column's DefaultValue, so the Rows.Add() call
                        ' below creates a row that holds the current node's values.
                        dtTableToCheck.Columns(XmlAttrib.Name).DefaultValue = dtMyDate
                    Else
                        dtTableToCheck.Columns(XmlAttrib.Name).DefaultValue = XmlAttrib.Value
                    End If
                Next

                ' Every node must carry a RemingDays attribute; after the loop this holds the last
                ' node's value.
                CrryForwdDaysLeft = CType(xmlNode.Attributes.Item("RemingDays").Value, Integer)
                dtTableToCheck.Rows.Add()
            Next

            Dim _DataView As DataView
            _DataView = dtTableToCheck.DefaultView
            ' Sorting by date_of_deactivation in descending order puts the most recently
            ' deactivated key in row 0.
            _DataView.Sort = "date_of_deactivation" & " DESC"
            dtTableToCheck = _DataView.ToTable
            ' A newest key that matches the one just entered is not an old key, so both the result
            ' and the carried-forward days are cleared.
            If dtTableToCheck.Rows(0).Item("CDKey").ToString() <> cdKey Then
                CheckNsetOldCDKey = dtTableToCheck.Rows(0).Item("CDKey").ToString()
            Else
                CheckNsetOldCDKey = ""
                CrryForwdDaysLeft = 0
            End If
            Return CheckNsetOldCDKey
        End If
        CheckNsetOldCDKey = ""
        Return CheckNsetOldCDKey
    End Function

    ''' <summary>
    ''' Reports a decode failure by returning the exception, after logging it, instead of throwing;
    ''' it returns Nothing on success or for an empty key.
    ''' </summary>
    Function CheckCDKey(ByVal cdKey As String) As Exception
        Try
            If cdKey <> "" Then
                sftkey = cdKey
                DecodeSftKey(sftkey, ScKey, AcKey, CfKey)
            End If
        Catch ex As Exception
            WriteLog("Error = " & ex.Message.ToString & " : Methodname = " & ex.StackTrace.ToString, "")
            Return ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Hides each field's required-field marker as soon as the user edits that field.
    ''' </summary>
    Private Sub txtFrstName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txteMail.TextChanged, txtCountry.TextChanged, _
txtPIN.TextChanged, txtFrstName.TextChanged, txtMobile.TextChanged, txtState.TextChanged, txtCity.TextChanged, CmbReffered.TextChanged, txtRefferedSource.TextChanged
        If sender.name = "txtFrstName" Then
            Label25.Visible = False
        End If
        If sender.name = "txtCity" Then
            Label24.Visible = False
        End If
        If sender.name = "txtPIN" Then
            Label23.Visible = False
        End If
        If sender.name = "txtCountry" Then
            Label22.Visible = False
        End If
        If sender.name = "txteMail" Then
            Label20.Visible = False
        End If
        If sender.name = "txtMobile" Then
            Label57.Visible = False
        End If
        If sender.name = "txtRefferedSource" Then
            Label53.Visible = False
        End If
        If sender.name = "CmbReffered" Then
            Label46.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' After confirmation the serial number is reset and the form repainted so the new
    ''' serialization code appears.
    ''' </summary>
    Private Sub PictureBox11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.Click, PictureBox6.Click
        If MsgBox("This will Reset the Serialization code." & vbLf & "You will have to get a new Activation Code from Valrelix.", MsgBoxStyle.OkCancel, sApplicationName) = MsgBoxResult.Cancel Then
            Exit Sub
        Else
            ResetSerialNumber()
            Refresh()
            MsgBox("The Serialization code has been changed." & vbLf & "A new activation code has to be taken before this application can work.", MsgBoxStyle.Information, sApplicationName)
        End If
    End Sub

    Private Sub btnClick2ActivateProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClick2ActivateProduct.Click
        If txtEnterActivationCode.Text.Trim = "" Then
            MsgBox("Please enter activation code.", MsgBoxStyle.Critical, sApplicationName)
            txtEnterActivationCode.Select()
            Exit Sub
        End If

        Dim Astr As String
        Dim sPlusActkey As String = Space(64)

        sPlusActkey = txtEnterActivationCode.Text.Trim()
        ' The first four characters act as a prefix passed to CRYPTO.encryptdate, and they are not
        ' part of the code itself.
        Dim strKeyPrefix As String = Mid(sPlusActkey, 1, 4)
        CRYPTO.encryptdate(strKeyPrefix)

        ' Mid from position 6 skips the four-character prefix and its separator, so "ABCD-rest"
        ' becomes "rest".
        Dim Bstr As String = Mid(sPlusActkey, 6)
        Astr = Bstr
        sActKey = Bstr
        ' DecryptActcode reads sActKey and returns an empty string when the number of fields does
        ' not fit the user mode.
        sActKey = DecryptActcode() 'removing extra 
        Astr = sActKey
        ' SetActivationCode returning 1 means the code was accepted; it must then also pass
        ' CheckActivationCode, or it is overwritten with an all-zero code.
        If CRYPTO.SetActivationCode(Astr) = 1 Then
            If CRYPTO.CheckActivationCode(NoExpirationValue) = 0 Then
                Astr = "0-0-0-0-0-0"
                Dim CheckPoint As Short = CRYPTO.SetActivationCode(Astr)
                MsgBox("Activation not completed. Please try again.", MsgBoxStyle.Information, sApplicationName)
                Exit Sub
            End If
            ' Both branches make the same writes and differ only in the log message.
            If bRenewalUser = False Then
                WriteLog("Not the renewal user.", Environment.StackTrace)

                ' The activation attributes are recorded for the entered cdKey with "365" as the
                ' last argument.
                CreateNUpdateCDAttributes(pkey, cdKey, lblSerializationCode2.Text, actdate, deactdate, "365")

                UpdateUserOtherXML(CType(strProductInfoPath, String), "//Products", "UsersAttribute", pkey)
                UpdateUserOtherXML(CType(strProductInfoPath, String), "//Products", "LastActivated", pkey)
                ' Marks the product entry activated, using the MasterCDKey set by
                ' SelectCorrectModule.
                UpdateUserOtherXML(CType(strProductInfoPath, String), "//Products/Product[@MasterKey='" & MasterCDKey & "']", "Status", "Activated")
                UpdateUserRegInfoXML("UsersAttribute", pkey)
                UpdateUserRegInfoXML("LastActivated", pkey)
            Else
                WriteLog("Renewal user.", Environment.StackTrace)

                CreateNUpdateCDAttributes(pkey, cdKey, lblSerializationCode2.Text, actdate, deactdate, "365")

                UpdateUserOtherXML(CType(strProductInfoPath, String), "//Products", "UsersAttribute", pkey)
                UpdateUserOtherXML(CType(strProductInfoPath, String), "//Products", "LastActivated", pkey)
                UpdateUserOtherXML(CType(strProductInfoPath, String), "//Products/Product[@MasterKey='" & MasterCDKey & "']", "Status", "Activated")
                UpdateUserRegInfoXML("UsersAttribute", pkey)
                UpdateUserRegInfoXML("LastActivated", pkey)
            End If

            Check_N_Rearrange_Activation_Stage()

            ShowPenalbyName("PnlEvaluate4")

            ' DoEvents lets the newly shown panel paint before the one-second pause.
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
            bRegisteredUser = True
            Dim sPath As String = Application.StartupPath
            ' The file's attributes are reset to Normal first, because File.Delete fails on a
            ' read-only file.
            If System.IO.File.Exists(sPath & "\oldt.inf") Then
                System.IO.File.SetAttributes(sPath & "\oldt.inf", IO.FileAttributes.Normal)
                System.IO.File.Delete(sPath & "\oldt.inf")
                sPath = ""
            End If
            WriteLog("Checking by Crypto sucessfull.", Environment.StackTrace)

            CancelFlag = False
            AskQuit = False
            Close()
        Else
            MsgBox("Invalid activation code. Please check the entered activation code and try again.", MsgBoxStyle.Information, sApplicationName)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Three buttons share this handler, and the lower-cased sender name picks the action.
    ''' </summary>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintFax.Click, btnEmail.Click, btnValrelix.Click
        strEmail_Body = ""
        If sender.name.ToString.ToLower = "btnprintfax" Then
            UpdateHTMLUserInfo()
        End If

        If sender.name.ToString.ToLower = "btnvalrelix" Then
            LoadExternalUrl("https://www.vendor.example/CDKeyActivation/Serial.aspx")
        End If

        If sender.name.ToString.ToLower = "btnemail" Then

            If MsgBox("Activation code will be send on '" & txteMail.Text & "'.", MsgBoxStyle.OkCancel, sApplicationName) = MsgBoxResult.Cancel Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            strEmail_Body = "Dear Sir/Madam," & vbNewLine & vbNewLine & "Please give activation code according to attached document." & vbNewLine & vbNewLine & "Thanking You" & vbNewLine & txtFrstName.Text.Trim & " " & txtLastName.Text.Trim
            ' Runs before the send, which attaches UserPrintInfo.htm from the application folder.
            UpdateHTMLUserInfo()
            ' The mail goes through MAPI with UserPrintInfo.htm attached; a False return means it
            ' could not be sent.
            If blnSendMail_Mapi("support@vendor.example", "Activation Code For " & sApplicationName, strEmail_Body, ModGlobal.ApplicationDirectoryPath & "\UserPrintInfo.htm") = False Then
                MsgBox(sApplicationName & " cannot send your eMail." & vbNewLine & "Please check your microsoft outlook / outlook express settings.", MsgBoxStyle.Critical, sApplicationName)
            Else
                MsgBox("eMail has been sent successfully.", MsgBoxStyle.Information, sApplicationName)
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Checks the field count of sActKey against the user mode, strips the optional extra field,
    ''' and sets CheckMultiUser and MultiDataFile to match.
    ''' </summary>
    Public Function DecryptActcode() As String
        Dim strActKey As String = sActKey
        Dim strExpirationIndex As String = String.Empty
        'Check if extra key is added after the key is decoded
        'Eg Activation code is PQRS-DEFG-GDGN-ABIF 
        'Decoding the Activation code product = PQRS-DEFG-additionalindex
        'Where additional index is the index according to which 0 and given number of days are allocated.
        'If its value is 1 then it is 0 for One day

        strActKey = Trim(strActKey)

        ' A doubled dash is collapsed, so "A--B" becomes "A-B" and does not produce an empty
        ' field.
        strActKey = Replace(strActKey, "--", "-")
        'Array will have length 6 if no extra key is added otherwise it will be 7
        Dim fields() As String = strActKey.Split("-")
        'Take the Extra key as the third part of the Activation Code

        If fields.Length > 2 Then strExpirationIndex = fields(2)

        ' In the eTds case the field count is not checked against the multi-user setting.
        If Activation.Case_eTds = True Then
            'Normal Code
        Else
            ' A multi-user install requires the seven-field form, and a single-user install
            ' rejects it.
            If Activation.IsMultiUser = True Then
                If fields.Length = 6 Then
                    MsgBox("Wrong Key Provided -Please enter the correct key", MsgBoxStyle.Information, sApplicationName)
                    Return ""
                End If
            Else
                If fields.Length = 7 Then
                    MsgBox("Wrong Key Provided -Please enter the correct key", MsgBoxStyle.Information, sApplicationName)
                    Return ""
                End If
            End If
        End If
        ' Six fields is the plain form, which is returned unchanged.
        If fields.Length = 6 Then
            'Normal Code No Extra key
            CheckMultiUser = False
            'Leave str as it is
            Return strActKey

        ElseIf fields.Length = 7 Then
            'Extra Key Added so remove it from the activation code
            CheckMultiUser = True

            ' Removes the dash and the third field, so "A-B-X-C-D-E-F" becomes "A-B-C-D-E-F".
            Dim strTemp As String = Replace(strActKey, "-" & strExpirationIndex, "")

            'Set the multidatafile path which will contain the string as
            'FirstPart-NextPartIndex
            Dim strMultiDataFile_contain As String = String.Empty
            ' The extra field is embedded twice: once whole and once as its first character at the
            ' end.
            strMultiDataFile_contain = "82A9494D1E" & strExpirationIndex & "30482EACD747559A3CD321GT9" & Mid(strExpirationIndex, 1, 1)
            MultiDataFile = strMultiDataFile_contain

            Return strTemp
        Else
            ' Any field count other than six or seven is rejected with an empty result.
            MsgBox("Wrong Key Provided -Please enter the correct key", MsgBoxStyle.Information, sApplicationName)
            Return ""
        End If
    End Function

End Class
