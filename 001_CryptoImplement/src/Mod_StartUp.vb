' Keeps the application's shared globals (database connections, a form stack, heading and notes
' strings, version fields and Win32 declarations), a keyword search expression evaluator, and the
' Main startup routine. ExpValue and ExpValue2 work in two phases: a call with Etype 1 parses an
' expression into Static variables, and later calls with any other Etype test that parsed
' expression against a text. The parse must come first, and each of the two functions has its own
' Static state, so each needs its own Etype 1 call. Main sizes the side window, opens the Jet
' database, checks the stored registration keys and then calls CallExcel.
Option Strict Off
Option Explicit On


Imports ADODB
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic


Module Mod_StartUp

    Private FSO As New Microsoft.VisualBasic.FileIO.FileSystem
    Public sProdName As String = "TDS-2009"

    Public sCHMName As String

    ''' <summary>
    ''' ShellExecute returns a value of 32 or less on failure, and these constants name the codes it
    ''' can return.
    ''' </summary>
    Public Const SW_SHOWNORMAL As Short = 1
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
    Public PrinterName As String
    Public WorkSheetFileName As String
    Public CDVolumeName As String
    Public CDDriveLetter As String
    Public CDDataPath As String
    Public CDCheckFlag As Boolean
    Public GlbFilePath As String
    Public db As New ADODB.Connection
    Public dbForms As New ADODB.Connection
    Public Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' The ANSI entry point is bound, so the string arguments are marshalled as ANSI text.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer
    Public sHtmlGFile As String
    Public GTblName As String
    Public FootNoteFile As String
    Public HTMLHeading As String
    Public ButtonWidth As Double
    Public ChapterNo As Short
    Public ChapterTariffId As String
    Public TariffHead As String
    Public TariffSubHead As String

    Public frmHeading As String
    Public SectionNotesHTM As String
    Public ChapterNotesHTM As String
    Public DeptClarrificationHTM As String
    Public NotificationHTM As String
    Public OtherNotifHTM As String
    Public NotifunderChapterHTM As String
    Public EntryFrom As String
    ' : Supporting Globale
    Public URLStr As String
    Public BackFlag As Short
    'Record Variables
    Public YRow As Short
    Public ErdChapterNo As String
    Public ErdSubHeading As String
    Public SHeadBD As Double

    Public SHeadGS As Double

    Public SHeadTA As Double

    Public TAFlag As Short
    Public ErdMsg As String
    Public RSFlag As Short
    Public RSMsg As String
    Public Ge1622Flag As Short
    Public sLblSEBIAct As String
    Public frmLabel As String
    Public iSideWindowWidth As Integer


    ''' <summary>
    ''' Both arrays run from 0 to 100, so they hold 101 entries each, one name per stored form
    ''' object.
    ''' </summary>
    Public FormsStack(100) As Object
    Public FormsStackName(100) As String
    Public FormStackPointer As Short
    Private rsTemp As New ADODB.Recordset
    Public SearchWordList() As String
    'Version Information
    Public iBaseVersion As Short
    Public iCurVersion As Short
    Public dCurVersion As Double
    Public sVersionDesc As String
    Public iRetCode As Integer
    ''' <summary>
    ''' With Etype 1 this parses Expression into STRAC and Top1 and returns True, or False when no
    ''' operand is left. With any other Etype it ignores Expression and returns whether DataStr
    ''' satisfies the last parsed expression.
    ''' </summary>
    Friend Function ExpValue(ByRef Expression As String, ByRef DataStr As String, ByRef Etype As Short) As Boolean
        ' These Static locals keep the parsed expression between the parse call and the evaluation
        ' calls. A new Etype 1 call replaces the previous expression.
        Static STRAC(25) As String
        Dim Top, I, j As Short
        Static ExpStr As String
        Static SearchStr As String
        Static OperatorCode As Boolean
        Dim VALC(25) As Boolean
        Static Top1, int1 As Short
        If Etype = 1 Then 'For Searching Keywords of Expression
            ' ReDim discards the old contents. Each character can add an operand slot and an
            ' operator slot, which is why the size is twice the length plus one.
            ReDim STRAC(Math.Max(25, 2 * Len(Expression) + 1))
            For I = 0 To 25
                STRAC(I) = ""
                VALC(I) = False
            Next I
            Top1 = 0

            ExpStr = Trim(Expression)

            ' These three loops drop the spaces around "|" and then shrink runs of spaces to one,
            ' so "a  |  b" becomes "a|b" and "a   b" becomes "a b". Without this, a space next to
            ' a pipe would also be read as an AND.
            While InStr(1, ExpStr, " |", CompareMethod.Text) > 0
                ExpStr = Mid(ExpStr, 1, InStr(1, ExpStr, " |", CompareMethod.Text) - 1) & Mid(ExpStr, InStr(1, ExpStr, " |", CompareMethod.Text) + 1, Len(ExpStr))
            End While
            While InStr(1, ExpStr, "| ", CompareMethod.Text) > 0
                ExpStr = Mid(ExpStr, 1, InStr(1, ExpStr, "| ", CompareMethod.Text)) & Mid(ExpStr, InStr(1, ExpStr, "| ", CompareMethod.Text) + 2, Len(ExpStr))
            End While
            While InStr(1, ExpStr, "  ", CompareMethod.Text) > 0
                ExpStr = Mid(ExpStr, 1, InStr(1, ExpStr, "  ", CompareMethod.Text)) & Mid(ExpStr, InStr(1, ExpStr, "  ", CompareMethod.Text) + 2, Len(ExpStr))
            End While

            ' Operands go on even slots and operators on odd slots. A space or "+" stores "+"
            ' (AND), and "|" or "-" stores "-" (OR). Example: "tax | return deduction" becomes
            ' tax, -, return, +, deduction. STRAC is sized to two slots for each character of the expression.
            For I = 1 To Len(ExpStr)
                If Mid(ExpStr, I, 1) = " " Or Mid(ExpStr, I, 1) = "+" Then
                    STRAC(Top1 + 1) = "+"
                    Top1 = Top1 + 2
                ElseIf Mid(ExpStr, I, 1) = "|" Or Mid(ExpStr, I, 1) = "-" Then
                    STRAC(Top1 + 1) = "-"
                    Top1 = Top1 + 2
                Else
                    STRAC(Top1) = STRAC(Top1) & Mid(ExpStr, I, 1)
                End If
            Next I
            ' A trailing operator leaves Top1 on an empty slot, so Top1 steps back to the last
            ' real operand. For "tax +", the slots are tax, +, "", + and Top1 is 4. It moves down
            ' to 0, which leaves only "tax".
            While True
                If Top1 < 0 Then
                    Exit While
                ElseIf STRAC(Top1) = "" Or STRAC(Top1) = "+" Or STRAC(Top1) = "-" Then
                    Top1 = Top1 - 1
                Else
                    Exit While
                End If
            End While
            ' An empty or operator-only expression drops Top1 to -1, and the parse reports False.
            If Top1 < 0 Then
                ExpValue = False
                Exit Function
            End If
            ' A leading operator leaves slot 0 empty. The empty slot and the operators after it are
            ' shifted out so that slot 0 holds an operand.
            While STRAC(0) = "" Or STRAC(0) = "+" Or STRAC(0) = "-"
                For int1 = 1 To Top1
                    STRAC(int1 - 1) = STRAC(int1)
                Next int1
                Top1 = Top1 - 1
            End While
            Return True

        Else
            ' Only even slots get a truth value. Odd slots stay False, and the loop below never
            ' reads them as operands.
            ReDim VALC(Math.Max(25, Top1))
            For I = 0 To 25 'Value Condition Setting
                VALC(I) = False
            Next I
            SearchStr = DataStr
            ' Every character that is not an ASCII letter or digit becomes a space. The loop
            ' starts at 2 and stops one short of the end, so the added padding spaces stay as they
            ' are. Operands never contain spaces, so an operand holding any other character can
            ' never match.
            SearchStr = " " & SearchStr & " "

            For I = 2 To Len(SearchStr) - 1
                If Not (Mid(SearchStr, I, 1) >= "0" And Mid(SearchStr, I, 1) <= "9" Or Mid(SearchStr, I, 1) >= "a" And Mid(SearchStr, I, 1) <= "z" Or Mid(SearchStr, I, 1) >= "A" And Mid(SearchStr, I, 1) <= "Z") Then SearchStr = Mid(SearchStr, 1, I - 1) & " " & Mid(SearchStr, I + 1, Len(SearchStr))
            Next I

            For I = 0 To Top1
                If Not (STRAC(I) = "+" Or STRAC(I) = "-") Then
                    ' The match is a case-insensitive substring test, so "tax" also matches
                    ' "taxation". An empty operand slot, as left by adjacent operators like
                    ' "a+-b", matches any text, because InStr returns the start position for an
                    ' empty search string.
                    If InStr(1, SearchStr, STRAC(I), CompareMethod.Text) > 0 Then
                        VALC(I) = True
                    Else
                        VALC(I) = False
                    End If
                End If
            Next I
            ExpValue = VALC(0)
            ' Operators are applied strictly left to right, with no precedence. For "gst | vat
            ' income" tested against "vat on income", the steps are False, then False Or True
            ' gives True, then True And True gives True. The result is therefore (gst OR vat) AND
            ' income.
            For I = 1 To Top1
                If STRAC(I) = "+" Then
                    If (ExpValue And VALC(I + 1)) Then
                        ExpValue = True
                    Else
                        ExpValue = False
                    End If
                ElseIf STRAC(I) = "-" Then
                    If (ExpValue Or VALC(I + 1)) Then
                        ExpValue = True
                    Else
                        ExpValue = False
                    End If
                Else
                    ' An odd slot that holds an operand instead of "+" or "-" makes the whole
                    ' result False.
                    ExpValue = False
                    Exit Function
                End If
                I = I + 1
            Next I
        End If
    End Function

    ''' <summary>
    ''' Parses and evaluates exactly as ExpValue does. The one difference is that the text is
    ''' searched as given, with no padding and no replacement of punctuation.
    ''' </summary>
    Friend Function ExpValue2(ByRef Expression As String, ByRef DataStr As String, ByRef Etype As Short) As Boolean
        Static STRAC(25) As String
        Dim Top, I, j As Short
        Static ExpStr As String
        Static SearchStr As String
        Static OperatorCode As Boolean
        Dim VALC(25) As Boolean
        Static Top1, int1 As Short

        If Etype = 1 Then 'For Searching Keywords of Expression
            ReDim STRAC(Math.Max(25, 2 * Len(Expression) + 1))
            For I = 0 To 25
                STRAC(I) = ""
                VALC(I) = False
            Next I
            Top1 = 0

            ExpStr = Trim(Expression)

            While InStr(1, ExpStr, " |", CompareMethod.Text) > 0
                ExpStr = Mid(ExpStr, 1, InStr(1, ExpStr, " |", CompareMethod.Text) - 1) & Mid(ExpStr, InStr(1, ExpStr, " |", CompareMethod.Text) + 1, Len(ExpStr))
            End While
            While InStr(1, ExpStr, "| ", CompareMethod.Text) > 0
                ExpStr = Mid(ExpStr, 1, InStr(1, ExpStr, "| ", CompareMethod.Text)) & Mid(ExpStr, InStr(1, ExpStr, "| ", CompareMethod.Text) + 2, Len(ExpStr))
            End While
            While InStr(1, ExpStr, "  ", CompareMethod.Text) > 0
                ExpStr = Mid(ExpStr, 1, InStr(1, ExpStr, "  ", CompareMethod.Text)) & Mid(ExpStr, InStr(1, ExpStr, "  ", CompareMethod.Text) + 2, Len(ExpStr))
            End While

            For I = 1 To Len(ExpStr)
                If Mid(ExpStr, I, 1) = " " Or Mid(ExpStr, I, 1) = "+" Then
                    STRAC(Top1 + 1) = "+"
                    Top1 = Top1 + 2
                ElseIf Mid(ExpStr, I, 1) = "|" Or Mid(ExpStr, I, 1) = "-" Then
                    STRAC(Top1 + 1) = "-"
                    Top1 = Top1 + 2
                Else
                    STRAC(Top1) = STRAC(Top1) & Mid(ExpStr, I, 1)
                End If
            Next I
            While True
                If Top1 < 0 Then
                    Exit While
                ElseIf STRAC(Top1) = "" Or STRAC(Top1) = "+" Or STRAC(Top1) = "-" Then
                    Top1 = Top1 - 1
                Else
                    Exit While
                End If
            End While
            If Top1 < 0 Then
                ExpValue2 = False
                Exit Function
            End If
            While STRAC(0) = "" Or STRAC(0) = "+" Or STRAC(0) = "-"
                For int1 = 1 To Top1
                    STRAC(int1 - 1) = STRAC(int1)
                Next int1
                Top1 = Top1 - 1
            End While
            Return True

        Else
            ReDim VALC(Math.Max(25, Top1))
            For I = 0 To 25 'Value Condition Setting
                VALC(I) = False
            Next I
            ' Because DataStr is used unchanged, an operand containing punctuation can match here,
            ' which it cannot do in ExpValue.
            SearchStr = DataStr

            For I = 0 To Top1
                If Not (STRAC(I) = "+" Or STRAC(I) = "-") Then
                    If InStr(1, SearchStr, STRAC(I), CompareMethod.Text) > 0 Then
                        VALC(I) = True
                    Else
                        VALC(I) = False
                    End If
                End If
            Next I
            ExpValue2 = VALC(0)
            For I = 1 To Top1
                If STRAC(I) = "+" Then
                    If (ExpValue2 And VALC(I + 1)) Then
                        ExpValue2 = True
                    Else
                        ExpValue2 = False
                    End If
                ElseIf STRAC(I) = "-" Then

                    If (ExpValue2 Or VALC(I + 1)) Then
                        ExpValue2 = True
                    Else
                        ExpValue2 = False
                    End If
                Else
                    ExpValue2 = False
                    Exit Function
                End If
                I = I + 1
            Next I
        End If
    End Function

    ''' <summary>
    ''' Startup sequence: set the layout width, open the database, load the keys, validate them, and
    ''' fall back to RegisterKey whenever the stored keys are missing or do not validate.
    ''' </summary>
    Public Sub Main()
        Dim SoftLoc As String
        Dim sTempSerialKey As String

        On Error GoTo CyberTax

        Dim rsTemp1 As New ADODB.Recordset
        PrinterFlag = True

        ' : Variable for Locating the Local CDROM.
        CDVolumeName = "eTDS-2008"

        sProdName = "eTDS Returns 2008"

        SoftwareKeyCheck = True
        CDCheckFlag = False
        Dim rs As New ADODB.Recordset
        Dim Acktivationkey As String
        Dim Serialkey As String

        Dim vDesktopResolution As System.Drawing.Rectangle
        vDesktopResolution = System.Windows.Forms.Screen.PrimaryScreen.Bounds


        ' The primary screen width in pixels selects iSideWindowWidth. A width above 9000 gives
        ' 7000, and anything else, such as a 1920-pixel screen, gives 5500.
        If vDesktopResolution.Width > 9000 Then
            iSideWindowWidth = 7000
        Else
            iSideWindowWidth = 5500
        End If

        ' Each On Error statement replaces the previous handler, so any error from here on jumps
        ' to CyberTax.
        On Error GoTo Err
        On Error GoTo CyberTax
        On Error GoTo CyberTax

        GlobalVar.DBConnection = New ADODB.Connection()
        ' Jet opens datasql\etds.mdb under the application folder. The database password property
        ' has to be set before Open is called.
        GlobalVar.DBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source = " & My.Application.Info.DirectoryPath & "\datasql\" & "etds.mdb;"

        GlobalVar.DBConnection.Properties("Jet OLEDB:Database Password").Value = "<DATABASE_PASSWORD>"
        GlobalVar.DBConnection.Open()
        ' The SQLite connection points to the same file path. It is created here but is not
        ' opened.
        GlobalVar.ConnStr = "Data Source=" & IO.Path.Combine(My.Application.Info.DirectoryPath, "datasql", "etds.mdb")
        GlobalVar.conn1 = New Mono.Data.Sqlite.SqliteConnection(GlobalVar.ConnStr)
        ' pkey is later converted with CShort. A setting that is missing, not numeric or outside
        ' the Short range raises an error, which ends in CyberTax.
        GlobalVar.MasterCDKey = Configuration.ConfigurationManager.AppSettings("MasterCDKey")
        GlobalVar.pkey = GlobalVar.MasterCDKey

        dbFileFlag = False


        If SoftwareKeyCheck = True Then
            sCDKey = ""
            Serialkey = ""
            Acktivationkey = ""

            ' Only the first row of UserRegistrationInfo is read. The serial and activation keys
            ' are read only when CDKey is not null.
            rs.Open("SELECT *  FROM UserRegistrationInfo", GlobalVar.DBConnection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            If (rs.BOF And rs.EOF) Then
                sCDKey = ""
            Else
                rs.MoveFirst()
                If Not IsDBNull(rs.Fields("CDKey").Value) Then
                    sCDKey = CStr(rs.Fields("CDKey").Value)
                    sSubsName = rs.Fields("FName").Value & " " & rs.Fields("LName").Value

                    If Not IsDBNull(rs.Fields("SerialKey").Value) Then
                        Serialkey = CStr(rs.Fields("SerialKey").Value)
                    End If


                    If Not IsDBNull(rs.Fields("ActKey").Value) Then
                        Acktivationkey = CStr(rs.Fields("ActKey").Value)
                    End If
                Else
                    sCDKey = ""
                End If
            End If
            rs.Close()
        End If
        Cursor.Current = Windows.Forms.Cursors.Default


        If SoftwareKeyCheck = True Then
            sCDKey = ""

            ' The table is read a second time, and sCDKey is cleared first so that an empty table
            ' or a null CDKey leaves it blank. The trimmed SerialKey feeds the check that follows.
            rs.Open("SELECT *  FROM UserRegistrationInfo", GlobalVar.DBConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

            If (rs.BOF And rs.EOF) Then
                sCDKey = ""
            Else
                rs.MoveFirst()
                If Not IsDBNull(rs.Fields("CDKey").Value) Then
                    sCDKey = CStr(rs.Fields("CDKey").Value)
                    sTempSerialKey = Trim(rs.Fields("SerialKey").Value)
                Else
                    sCDKey = ""
                End If
            End If
            rs.Close()


            ' : Activation Key setting
            If Trim(sCDKey) = "" Then
                RegisterKey(sCDKey)
            Else
                If Trim(sTempSerialKey) = "" Then
                    RegisterKey(sCDKey)
                End If
            End If
            DecodeSftKey(sCDKey, ScKey, AcKey, CfKey)
            ' All three decoded parts must be non-zero. Otherwise, RegisterKey is called again.
            If Not ScKey = 0 And Not AcKey = 0 And Not CfKey = 0 Then
                ' Any return value from SetGlobals other than 1 counts as a failed check and calls
                ' RegisterKey.
                If CRYPTO.SetGlobals(CShort(GlobalVar.pkey), CStr(CfKey)) <> 1 Then
                    RegisterKey(sCDKey)
                End If
            Else
                RegisterKey(sCDKey)
            End If
        End If

        SoftLoc = My.Application.Info.DirectoryPath & "\" & "etds.xls"
        ' Wrapping the argument in parentheses passes a temporary copy, so CallExcel's ByRef
        ' parameter cannot change SoftLoc.
        Call CallExcel((SoftLoc))

        Exit Sub
Err:
        PrinterFlag = False
        MsgBox("Please Install the Printer first", MsgBoxStyle.Information)
        Exit Sub
' Every runtime error in Main ends here. It shows the error description and then leaves Main.
CyberTax:
        MsgBox("1978 -> " & Err.Description)


    End Sub
    ''' <summary>
    ''' The body is empty, so the call from Main returns at once and sFile stays unchanged.
    ''' </summary>
    Private Sub CallExcel(ByRef sFile As String)
    End Sub


End Module
