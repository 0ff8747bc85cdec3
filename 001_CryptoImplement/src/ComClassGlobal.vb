' COM-visible class that opens forms through a single FormManager and runs the startup license
' check. crypto copies its arguments into GlobalVar and creates a SQLite connection object from
' the connection string. It then configures CRYPTO with the key, the control file, the trial
' settings and the module mask, and shows frmOptionForm based on the check results.
' bRegisteredUserNew records whether the activation check passed.
Option Strict Off
Option Explicit On

<ComClass(ComClassGlobal.ClassId, ComClassGlobal.InterfaceId, ComClassGlobal.EventsId)> _
Public Class ComClassGlobal

#Region "COM GUIDs"
    Public Const ClassId As String = "3ba098c9-acef-433a-bda3-62e22d6397d5"
    Public Const InterfaceId As String = "e637d79f-604c-4125-a9d8-270d437d9a59"
    Public Const EventsId As String = "fd3864e8-f90a-4721-af14-51aae66da32f"
#End Region

	Private WithEvents frmManager As FormManager

	Public bRegisteredUserNew As Boolean = False

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub ShowForm1()
		StartForm(New Form1)
	End Sub

	Public Sub showform2()
	End Sub

	''' <summary>
	''' The first call wraps the form in a new FormManager, and later calls reuse it. When its
	''' message loop exits, the handler below clears the field, so the next call creates a new
	''' manager.
	''' </summary>
	Friend Sub StartForm(ByVal frm As System.Windows.Forms.Form)
		If IsNothing(frmManager) Then
			frmManager = New FormManager(frm)
		Else
			frmManager.ShowForm(frm)
		End If
	End Sub

	Private Sub frmManager_MessageLoopExit() Handles frmManager.MessageLoopExit
		frmManager = Nothing
	End Sub

    Public Function crypto(ByVal NoExpirationValue1 As Short, ByVal MasterCDKey1 As String, ByVal ControlFile1 As String, ByVal TrialDays1 As Short, ByVal ImageNew1 As String, _
                            ByVal ConnStr1 As String, ByVal ProjectTitle1 As String, ByVal ExeName1 As String, _
                            Optional ByVal CheckMultiUser1 As Integer = 1) As Boolean

        GlobalVar.NoExpirationValue = NoExpirationValue1
        GlobalVar.MasterCDKey = MasterCDKey1
        GlobalVar.ControlFile = ControlFile1
        GlobalVar.TrialDays = TrialDays1
        GlobalVar.CheckMultiUser = CheckMultiUser1
        GlobalVar.ImageNew = ImageNew1

        GlobalVar.ConnStr = ConnStr1
        GlobalVar.ProjectTitle = ProjectTitle1
        GlobalVar.ExeName = ExeName1
        GlobalVar.conn1 = New Mono.Data.Sqlite.SqliteConnection(GlobalVar.ConnStr)


        GlobalVar.pkey = GlobalVar.MasterCDKey
        GlobalVar.cf = GlobalVar.ControlFile
        Dim NoExpirationDays As Short
        Dim retDays As Short
        Dim TrialDays As Short

        NoExpirationDays = GlobalVar.NoExpirationValue
        retDays = 0
        TrialDays = GlobalVar.TrialDays

        Dim ModuleID As Short
        Dim RetVal As Short
        ModuleID = 1

        GlobalVar.bRegisteredUser = False


        RetVal = Global.BraneRix.CRYPTO.SetGlobals(GlobalVar.pkey, GlobalVar.cf)

        'Set Trial Settings
        RetVal = Global.BraneRix.CRYPTO.SetTrialSettings(retDays, TrialDays, ModuleID, NoExpirationDays)

        RetVal = Global.BraneRix.CRYPTO.SetModuleMask(9)

        'Call the Option Form
        Dim frmo As New frmOptionForm

        ' Each failing check shows the option form, so failing both LicenseCheck and IsLicensed
        ' shows it twice before the activation check.
        If Global.BraneRix.CRYPTO.LicenseCheck(NoExpirationDays) = 0 Then
            frmo.ShowDialog()
            bRegisteredUserNew = False
        End If
        If Global.BraneRix.CRYPTO.IsLicensed(NoExpirationDays) = 0 Then
            frmo.ShowDialog()
            bRegisteredUserNew = False
        End If
        ' Only a result of 1 marks the user as registered. Otherwise the option form opens whether
        ' or not trial days remain, and only the branch with days left clears the flags again.
        If Global.BraneRix.CRYPTO.CheckActivationCode(NoExpirationDays) = 1 Then
            GlobalVar.bRegisteredUser = True
            bRegisteredUserNew = True
        Else
            If Global.BraneRix.CRYPTO.GetDaysLeft() > 0 Then
                GlobalVar.bRegisteredUser = False
                bRegisteredUserNew = False
                frmo.ShowDialog()
            Else
                frmo.ShowDialog()
            End If
        End If

    End Function

End Class
