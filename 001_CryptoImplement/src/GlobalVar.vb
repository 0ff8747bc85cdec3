' Keeps process-wide settings and shared connections that the forms read directly.
' DeleteMainProjExe reads CheckMultiUser and ExeName, so both must be set before it is called.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Data.OleDb

Module GlobalVar
    Public pkey As String
    Public cf As String

    Public bRegisteredUser As Boolean
    Public NoExpirationValue As Int16 = 0
    Public MasterCDKey As String = ""
    Public ControlFile As String = ""
    Public TrialDays As Int16 = 0
    Public DBConnection As New ADODB.Connection
    Public CheckMultiUser As Integer = 0
    Public ImageNew As String = ""
    Public ConnStr As String = ""
    Public ProjectTitle As String = ""  'Register Project Name
    Public ExeName As String = ""
    Public FormName As New Form
    Public conn1 As New Mono.Data.Sqlite.SqliteConnection

    Public Sub DeleteMainProjExe()
        Dim pNames() As Process = Process.GetProcesses
        Dim iNameExe As Integer

        For iNameExe = 0 To pNames.Length - 1
            ' This check does not depend on the loop, so any value other than 1 turns the whole
            ' loop into a no-op.
            If CheckMultiUser = 1 Then 'Check Qty for multisusers 
                ' ProcessName has no .exe extension, so ExeName must be given without it to match.
                If pNames(iNameExe).ProcessName = ExeName Then
                    pNames(iNameExe).Kill()
                End If
            End If
        Next
    End Sub

End Module
