' Holds the shared key state and the helpers that turn a 14-character CD key into three numeric
' codes, check an entered e-mail address, and run the two-stage serial and activation exchange on
' the key registration form. DecodeSftKey picks characters from fixed key positions and maps them
' to digits with DeCodeString. Get_SerialNo_Validate and RegisterKeyCheck_AfterActivation both
' decode the key this way and pass the third code to CRYPTO.SetGlobals. Get_SerialNo_Validate is
' called once with OkState 1, which shows a serial code and moves OkState to 2, then again with
' OkState 2 to submit the activation code. Every decode overwrites the module-level ScKey, AcKey
' and CfKey.
Option Explicit On

Imports ADODB

Module ACode_ModSoft_KeyRegistration

    Public Const SW_SHOWNORMAL As Short = 1
    ''' <summary>
    ''' ShellExecute returns one of these codes, or another value no greater than 32, when it fails;
    ''' larger return values mean success.
    ''' </summary>
    Public Const SE_ERR_FNF As Short = 2
    Public Const SE_ERR_PNF As Short = 3
    Public Const SE_ERR_ACCESSDENIED As Short = 5
    Public Const SE_ERR_OOM As Short = 8
    Public Const SE_ERR_DLLNOTFOUND As Short = 32
    Public Const SE_ERR_SHARE As Short = 26
    Public Const SE_ERR_ASSOCINCOMPLETE As Short = 27
    Public Const SE_ERR_DDETIMEOUT As Short = 28
    Public Const SE_ERR_DDEFAIL As Short = 29
    Public Const SE_ERR_DDEBUSY As Short = 30
    Public Const SE_ERR_NOASSOC As Short = 31
    Public Const ERROR_BAD_FORMAT As Short = 11

    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" ( _
                                   ByVal hwnd As Integer, _
                                   ByVal lpOperation As String, _
                                   ByVal lpFile As String, _
                                   ByVal lpParameters As String, _
                                   ByVal lpDirectory As String, _
                                   ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Shared instance, so every RegisterKey call goes through the same ComClassGlobal and
    ''' therefore the same FormManager.
    ''' </summary>
    Dim objFrm As New ComClassGlobal

    Public sRKey As String
    Public sCDKey As String
    Public sActKey As String
    Public sProdKey As String

    Public KeyCnn As String
    Public SoftwareKeyCheck As Boolean


    Public ScKey As Integer
    Public AcKey As Integer
    Public CfKey As Integer

    Public CommandLineArg As String
    Public MsgBoxHeading As String

    Public PrinterFlag As Boolean
    Public PrinterName As String

    Public sTextFileKey As String
    Public sTextFileKey1 As String
    Public sTextFileKey2 As String
    Public sTextFileKey3 As String
    Public dbFileFlag As Boolean

    Public sSubsName As String

    'Set Global Variables Of CryptoAPI...
    Public uSfNAME As String
    Public USLASTNAME As String
    Public USDESIGNATION As String
    Public USCOMPANYNAME As String
    Public USADDRESS1 As String
    Public USADDRESS2 As String
    Public USCITY As String
    Public USPINCODE As String
    Public USSTATE As String
    Public USCOUNTRY As String
    Public USTELEPHONE As String
    Public USFAX As String
    Public USEMAIL As String

    ''' <summary>
    ''' Leaves the key in CommandLineArg before the registration form is started, so it is readable
    ''' from module state once the form runs.
    ''' </summary>
    Public Sub RegisterKey(ByRef sKey As String)
        CommandLineArg = sKey

        Dim sfrm As New ACode_FrmUserRegistration

        objFrm.StartForm(sfrm)
    End Sub


    ''' <summary>
    ''' A key of any length other than 14 sets all three outputs to 0, which callers treat as no
    ''' key. Positions 5 and 10 are never read. For "ABCDXEFGHXIJKL": the first code comes from
    ''' ABC+EFG+IJK = 111222344, the second from the same nine characters reversed = 443222111, and
    ''' the third from D, H, L plus a fixed "S" = 2347.
    ''' </summary>
    Public Sub DecodeSftKey(ByRef sKey As String, ByRef XScKey As Integer, ByRef XAcKey As Integer, ByRef XCfKey As Integer)
        Dim sSub As String
        Dim sAct As String
        Dim sCD As String

        If Len(sKey) < 14 Or Len(sKey) > 14 Then
            XScKey = 0
            XAcKey = 0
            XCfKey = 0
        Else
            sCD = Mid(sKey, 1, 3) & Mid(sKey, 6, 3) & Mid(sKey, 11, 3)
            sAct = Mid(sKey, 13, 1) & Mid(sKey, 12, 1) & Mid(sKey, 11, 1) & Mid(sKey, 8, 1) & Mid(sKey, 7, 1) _
                & Mid(sKey, 6, 1) & Mid(sKey, 3, 1) & Mid(sKey, 2, 1) & Mid(sKey, 1, 1)
            sSub = Mid(sKey, 4, 1) & Mid(sKey, 9, 1) & Mid(sKey, 14, 1) & "S"

            ' Val of an empty result gives 0, so a group whose characters are all unmapped counts
            ' as a missing key.
            XScKey = Val(DeCodeString(sCD))
            XAcKey = Val(DeCodeString(sAct))
            XCfKey = Val(DeCodeString(sSub))

            ' On a mismatch the outputs keep their decoded values; the error and DeleteMainProjExe
            ' are the only effect.
            If XCfKey <> GlobalVar.MasterCDKey Then
                MsgBox("Invalid CD-Key", MsgBoxStyle.Critical, ProjectTitle)
                DeleteMainProjExe()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps each letter, in groups of three as on a phone keypad, to a digit from 1 to 9 after
    ''' trimming and upper-casing. Y, Z and the digit 9 all give 9. Any other character adds
    ''' nothing, so "d-E f" gives "222" and an empty input gives "".
    ''' </summary>
    Public Function DeCodeString(ByRef sInString As String) As String
        Dim nCount As Short
        Dim sUpperString As String = UCase(Trim(sInString))
        Dim sOutString As String

        sOutString = ""
        ' The nine letter sets do not overlap, so each character adds at most one digit.
        For nCount = 1 To Len(sUpperString)
            If Mid(sUpperString, nCount, 1) = "A" Or Mid(sUpperString, nCount, 1) = "B" Or Mid(sUpperString, nCount, 1) = "C" Then
                sOutString = sOutString & "1"
            End If

            If Mid(sUpperString, nCount, 1) = "D" Or Mid(sUpperString, nCount, 1) = "E" Or Mid(sUpperString, nCount, 1) = "F" Then
                sOutString = sOutString & "2"
            End If

            If Mid(sUpperString, nCount, 1) = "G" Or Mid(sUpperString, nCount, 1) = "H" Or Mid(sUpperString, nCount, 1) = "I" Then
                sOutString = sOutString & "3"
            End If

            If Mid(sUpperString, nCount, 1) = "J" Or Mid(sUpperString, nCount, 1) = "K" Or Mid(sUpperString, nCount, 1) = "L" Then
                sOutString = sOutString & "4"
            End If

            If Mid(sUpperString, nCount, 1) = "M" Or Mid(sUpperString, nCount, 1) = "N" Or Mid(sUpperString, nCount, 1) = "O" Then
                sOutString = sOutString & "5"
            End If

            If Mid(sUpperString, nCount, 1) = "P" Or Mid(sUpperString, nCount, 1) = "Q" Or Mid(sUpperString, nCount, 1) = "R" Then
                sOutString = sOutString & "6"
            End If

            If Mid(sUpperString, nCount, 1) = "S" Or Mid(sUpperString, nCount, 1) = "T" Or Mid(sUpperString, nCount, 1) = "U" Then
                sOutString = sOutString & "7"
            End If

            If Mid(sUpperString, nCount, 1) = "V" Or Mid(sUpperString, nCount, 1) = "W" Or Mid(sUpperString, nCount, 1) = "X" Then
                sOutString = sOutString & "8"
            End If

            If Mid(sUpperString, nCount, 1) = "Y" Or Mid(sUpperString, nCount, 1) = "Z" Or Mid(sUpperString, nCount, 1) = "9" Then
                sOutString = sOutString & "9"
            End If

        Next nCount
        DeCodeString = sOutString
    End Function

    Public Sub Get_SerialNo_ValidateActivation(ByRef OkState As Short, ByRef frm As System.Windows.Forms.Form)

    End Sub

    ''' <summary>
    ''' OkState selects the stage, and frm must be an ACode_FrmKeyRegistration_A1 because the
    ''' implicit conversion throws for any other form. actKey is split on "-" before the stage is
    ''' checked.
    ''' </summary>
    Public Sub Get_SerialNo_Validate(ByRef OkState As Short, ByRef frm As System.Windows.Forms.Form, ByRef sCDKey As String, ByRef sSRNo As String, ByRef actKey As String)
        Dim S1, S2, S3 As String
        Dim xtSCK, xtActK, xtConfK As String
        Dim sActK As String
        Dim RetCode As Short
        Dim KeyActCodeArr() As String
        KeyActCodeArr = Split(actKey, "-")

        ' CRYPTO API FROM 
        Dim frm1 As ACode_FrmKeyRegistration_A1 = frm

        With frm1

            If OkState = 1 Then
                xtSCK = sCDKey
                DecodeSftKey(xtSCK, ScKey, AcKey, CfKey)

                'get SersialKey and decode it
                If ScKey <> 0 And AcKey <> 0 And CfKey <> 0 Then

                    ' CfKey is passed as its decimal text, so 2347 becomes "2347".
                    If CRYPTO.SetGlobals(GlobalVar.pkey, CStr(CfKey)) <> 1 Then
                        MsgBox("Error: in Setting Globals definition", MsgBoxStyle.Critical, ProjectTitle)
                    End If


                    .txtSerialCode.Visible = True
                    .txtSerialCode.Text = ""

                    sActK = Space(19)
                    xtActK = Space(7)
                    xtConfK = Space(7)
                    S1 = Space(7)
                    S2 = Space(7)
                    S3 = Space(7)

                    ' The buffer has a fixed length of 19 before the call. A return other than 13
                    ' shows a message but the code still displays whatever is in the buffer.
                    If CRYPTO.GetEncryptedInfo(sActK) <> 13 Then
                        MsgBox("Error in EncryptedInfo", MsgBoxStyle.Critical, ProjectTitle)
                    End If

                    ' The upper-cased buffer is shown as the serial code even when
                    ' GetEncryptedInfo reported an error.
                    .txtSerialCode.Text = UCase(sActK)
                    S1 = "0" : S2 = "0" : S3 = "0" : xtSCK = "0" : xtActK = "0" : xtConfK = "0"
                    RetCode = CRYPTO.SetActivationCode(S1)
                    ' Moving to 2 makes the next call treat the typed text as an activation code.
                    OkState = 2
                Else
                    ' This branch handles any zero code, including a key of the wrong length, and
                    ' it clears the three key boxes.
                    MsgBox("Error: No Key entered.", MsgBoxStyle.Critical, ProjectTitle)
                    .txtKey1.Text = ""
                    .txtKey2.Text = ""
                    .txtKey3.Text = ""
                End If
            ElseIf OkState = 2 Then

                S1 = Space(7)
                S2 = Space(7)
                S3 = Space(7)
                xtSCK = Space(7)
                xtActK = Space(7)
                xtConfK = Space(7)

                'As user may have entered some control character while entering 0-0-0-0-0-0 values,
                'which, in turn, may have been mapped to some special character or alphabate,
                'the logic below is added to ensure that the numeric values are always numeric.
                KeyActCodeArr(0) = UCase(Replace(Trim(KeyActCodeArr(0)), "Ø", "0"))
                ' Indexes 0 to 5 are read, so actKey must split into at least six dash-separated
                ' parts to get past these lines.
                KeyActCodeArr(1) = UCase(Replace(Trim(KeyActCodeArr(1)), "Ø", "0"))
                KeyActCodeArr(2) = UCase(Replace(Trim(KeyActCodeArr(2)), "Ø", "0"))
                KeyActCodeArr(3) = UCase(Replace(Trim(KeyActCodeArr(3)), "Ø", "0"))
                KeyActCodeArr(4) = UCase(Replace(Trim(KeyActCodeArr(4)), "Ø", "0"))
                KeyActCodeArr(5) = UCase(Replace(Trim(KeyActCodeArr(5)), "Ø", "0"))

                ' A blank part becomes "0", so "12--5-6-7-8" turns its second part into "0".
                If Trim(KeyActCodeArr(0)) = "" Then
                    KeyActCodeArr(0) = "0"
                End If

                If Trim(KeyActCodeArr(1)) = "" Then
                    KeyActCodeArr(1) = "0"
                End If

                If Trim(KeyActCodeArr(2)) = "" Then
                    KeyActCodeArr(2) = "0"
                End If

                If Trim(KeyActCodeArr(3)) = "" Then
                    KeyActCodeArr(3) = "0"
                End If

                If Trim(KeyActCodeArr(4)) = "" Then
                    KeyActCodeArr(4) = "0"
                End If

                If Trim(KeyActCodeArr(5)) = "" Then
                    KeyActCodeArr(5) = "0"
                End If

                S1 = KeyActCodeArr(0)
                S2 = KeyActCodeArr(1)
                S3 = KeyActCodeArr(2)
                xtSCK = KeyActCodeArr(3)
                xtActK = KeyActCodeArr(4)
                xtConfK = KeyActCodeArr(5)

                ' The raw actKey string is submitted, not the cleaned parts. Any return other than
                ' 1 shows an error and ends the stage.
                If CRYPTO.SetActivationCode(actKey) <> 1 Then
                    MsgBox("Error in Seting Activation Code", MsgBoxStyle.Critical, ProjectTitle)
                Else
                    Dim sActCode As String

                    sActCode = Space(64)
                    If actKey = "" Then
                        actKey = "0-0-0-0-0-0"
                    End If

                    sActCode = actKey

                    ' The activation code is submitted a second time. An empty actKey would first
                    ' be replaced by six zero parts.
                    RetCode = CRYPTO.SetActivationCode(sActCode)

                    MsgBox("The Activation code has been entered." & vbLf & _
                          "Please restart the application to check if the activation code has been properly updated in the system." & vbLf & _
                          "If the application does not start properly please contact Valrelix service center.", _
                           MsgBoxStyle.Information, ProjectTitle)

                    Dim frmInetConn As New ACode_FrmInetConnection

                    ' The same three lines are appended to Txtmsg on a new connection form.
                    frmInetConn.Txtmsg.Text = frmInetConn.Txtmsg.Text & vbCrLf & "The Activation code has been entered."
                    frmInetConn.Txtmsg.Text = frmInetConn.Txtmsg.Text & vbCrLf & "Please restart the application to check if the activation code has been properly updated in the system."
                    frmInetConn.Txtmsg.Text = frmInetConn.Txtmsg.Text & vbCrLf & "If the application does not start properly please contact Valrelix service center."
                    ' Reached after a successful submission as well as on a CD-key mismatch in
                    ' DecodeSftKey.
                    DeleteMainProjExe()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A blank address passes because e-mail is optional. Every other rejection exits with the
    ''' False set first.
    ''' </summary>
    Public Function VarifyEMailID(ByRef sEmailID As String, ByRef str_Invalid_Char As String) As Boolean
        On Error GoTo err_handel
        Dim i As Short
        Dim strBeforeAt As String
        Dim strAfterAt As String


        VarifyEMailID = False

        'email is optional
        If Len(Trim(sEmailID)) = 0 Then
            VarifyEMailID = True
            Exit Function
        End If

        If Len(Trim(sEmailID)) <= 2 Then ' if length of string is less then 2 then invalid
            Exit Function
        End If

        If InStr(1, Trim(sEmailID), "@") = 0 Or InStr(1, Trim(sEmailID), ".") = 0 _
        Or Right(Trim(sEmailID), 1) = "." Or Right(Trim(sEmailID), 1) = "@" _
        Or Mid(Trim(sEmailID), Len(Trim(sEmailID)) - 1, 1) = "." _
        Or InStr(1, Trim(sEmailID), "@.") > 0 Or InStr(1, Trim(sEmailID), "..") > 0 _
         Then
            Exit Function
        End If

        ' The address is split at the first "@", so "@ab.cd" leaves an empty local part and is
        ' rejected below.
        strBeforeAt = Left(Trim(sEmailID), InStr(1, Trim(sEmailID), "@") - 1)
        strAfterAt = Right(Trim(sEmailID), Len(Trim(sEmailID)) - Len(Trim(strBeforeAt)) - 1)

        'first character after and before @ is present damn in this case it is invalid
        If Len(Trim(strBeforeAt)) <= 0 Or Len(Trim(strAfterAt)) <= 0 Then
            Exit Function
        End If

        'check the last charcter of after @.... if dot is not present 
        If InStr(1, Trim(strAfterAt), ".") = 0 _
        Or InStr(1, Trim(strBeforeAt), "@") > 0 Or InStr(1, Trim(strAfterAt), "@") > 0 _
         Then
            Exit Function
        End If

        ' Any single character of str_Invalid_Char found anywhere in the address fails. An empty
        ' list skips the loop.
        For i = 1 To Len(str_Invalid_Char)
            If InStr(1, Trim(sEmailID), Mid(str_Invalid_Char, i, 1)) > 0 Then
                Exit Function
            End If
        Next

        VarifyEMailID = True
        Exit Function

' Any runtime error in the checks makes the address invalid.
err_handel:
        VarifyEMailID = False
        Exit Function
    End Function
    ''' <summary>
    ''' Starts from True and falls to False on each failed step. When SoftwareKeyCheck is False
    ''' nothing is assigned, so the Boolean default False is returned.
    ''' </summary>
    Public Function RegisterKeyCheck_AfterActivation() As Boolean
        Dim MSRec As New ADODB.Recordset

        If SoftwareKeyCheck = True Then
            RegisterKeyCheck_AfterActivation = True
            sCDKey = ""
            'Extract Key From Table
            MSRec.Open("SELECT *  FROM UserRegistrationInfo", DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' BOF and EOF both true means the table is empty. Otherwise only the CDKey of the
            ' first row is used.
            If MSRec.BOF And MSRec.EOF Then
                sCDKey = ""
            Else
                MSRec.MoveFirst()
                If Not IsDBNull(MSRec.Fields("CDKey").Value) Then
                    sCDKey = MSRec.Fields("CDKey").Value
                Else
                    sCDKey = ""
                End If
            End If
            MSRec.Close()

            'Check If Value are null or equals to zero
            If Trim(sCDKey) = "" Then
                RegisterKeyCheck_AfterActivation = False
                Exit Function
            End If

            ' A key whose third code does not match MasterCDKey also triggers DeleteMainProjExe
            ' from inside this call.
            DecodeSftKey(sCDKey, ScKey, AcKey, CfKey)

            If ScKey <> 0 And AcKey <> 0 And CfKey <> 0 Then

                If CRYPTO.SetGlobals(GlobalVar.pkey, CStr(CfKey)) <> 1 Then
                    RegisterKeyCheck_AfterActivation = False
                    Exit Function
                Else

                End If

            Else
                RegisterKeyCheck_AfterActivation = False
                Exit Function
            End If

        Else
        End If
    End Function

    ''' <summary>
    ''' Uses late binding on an untyped argument.
    ''' </summary>
    Public Function NullToNum(ByRef vVar) As Object
        On Error GoTo ErrHandle
        ' DBNull, Nothing and an empty string give 0. Other values are returned unchanged, not
        ' converted to a number.
        If IsDBNull(vVar) OrElse CStr(vVar) = "" Then
            NullToNum = 0
            Exit Function
        Else
            NullToNum = vVar
            Exit Function
        End If

' Any value that CStr cannot convert ends up here and returns 0.
ErrHandle:
        NullToNum = 0
    End Function
End Module
