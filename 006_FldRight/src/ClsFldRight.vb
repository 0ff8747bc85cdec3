Imports System.IO
Imports System.Security
Imports System.Security.Permissions
Imports System.Security.AccessControl
Imports System.Management
Imports System.Management.Instrumentation
Imports System.Security.Principal

Public Class ClsFldRight

    ''' <summary>
    ''' Reads the file's ACL and walks its access rules, both explicit and inherited, with
    ''' identities resolved as NTAccount names. For each rule whose rights are not exactly
    ''' FullControl, it adds an Allow FullControl rule for sUserAccount and writes the ACL back. The
    ''' addition depends only on other rules being present. If every rule is FullControl, nothing is
    ''' written. For example, rules of Read and FullControl give one write.
    ''' </summary>
    Public Shared Sub FileFullPermision(ByVal sFilePath As String, ByVal sUserAccount As String)

        '1. Create "file" object
        '2. Get AccessControl information from file object
        '3. Get security info about file object
        '4. If user permission issue is found, grant Full control to user

        Dim security As New FileSecurity
        security = IO.File.GetAccessControl(sFilePath)
        Dim rules As AuthorizationRuleCollection
        rules = security.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

        For Each rule As FileSystemAccessRule In rules
            If rule.FileSystemRights <> System.Security.AccessControl.FileSystemRights.FullControl Then
                ' The ACL is re-read on every pass so each write starts from the file's current
                ' state, including rules added on earlier passes, not from the snapshot taken
                ' before the loop.
                Dim acl As FileSecurity = IO.File.GetAccessControl(sFilePath)
                'give full access to the file for the given user account
                Dim fsrule As New FileSystemAccessRule(sUserAccount, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow)
                acl.AddAccessRule(fsrule)
                IO.File.SetAccessControl(sFilePath, acl)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Grants the Everyone SID (WorldSid) full control on the directory through three Allow rules.
    ''' One is inherited by files only: ObjectInherit with InheritOnly does not apply to the folder
    ''' itself. One is inherited by subfolders only. One applies to the folder itself with no
    ''' inheritance. Together they cover the folder, its files and its subfolders. sUserAccount is
    ''' not read by this method.
    ''' </summary>
    Public Shared Sub FullAdministratorFld_Permision(ByVal sDirPath As String, ByVal sUserAccount As String, Optional ByVal RemoveExistingPermissions As Boolean = False)
        Dim objDirInfo As New DirectoryInfo(sDirPath)
        ' Create a new instance of the DirectorySecurity class
        Dim objSec As New DirectorySecurity()

        ' The object built on the line above is replaced here by the directory's current security,
        ' so the new rules are added to the existing ones.
        objSec = objDirInfo.GetAccessControl()

        objSec.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), _
                                                          FileSystemRights.FullControl, _
                                                          InheritanceFlags.ObjectInherit, _
                                                          PropagationFlags.InheritOnly, _
                                                          AccessControlType.Allow))

        objSec.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), _
                                                      FileSystemRights.FullControl, _
                                                      InheritanceFlags.ContainerInherit, _
                                                      PropagationFlags.InheritOnly, _
                                                      AccessControlType.Allow))

        objSec.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), _
                                                      FileSystemRights.FullControl, _
                                                      InheritanceFlags.None, _
                                                      PropagationFlags.None, _
                                                      AccessControlType.Allow))
        ' Protects the DACL from the parent's inheritance and discards the inherited entries
        ' instead of copying them. The explicit entries, including the three just added, remain.
        If RemoveExistingPermissions = True Then
            objSec.SetAccessRuleProtection(True, False)

        End If

        ' No change reaches the disk until this call. Rules added above are lost if it is skipped
        ' or throws.
        objDirInfo.SetAccessControl(objSec)
        objSec = Nothing
        objDirInfo = Nothing
    End Sub
    ''' <summary>
    ''' Adds the same three Everyone FullControl rules as FullAdministratorFld_Permision. It has no
    ''' option to cut off inheritance, so inherited entries are always kept.
    ''' </summary>
    Public Shared Sub Add_EveryonePermision_Win7(ByVal sDirPath As String)
        Dim objDirInfo As New DirectoryInfo(sDirPath)
        Dim objSec = objDirInfo.GetAccessControl()

        objSec.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), _
                                                          FileSystemRights.FullControl, _
                                                          InheritanceFlags.ObjectInherit, _
                                                          PropagationFlags.InheritOnly, _
                                                          AccessControlType.Allow))

        objSec.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), _
                                                      FileSystemRights.FullControl, _
                                                      InheritanceFlags.ContainerInherit, _
                                                      PropagationFlags.InheritOnly, _
                                                      AccessControlType.Allow))

        objSec.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing), _
                                                      FileSystemRights.FullControl, _
                                                      InheritanceFlags.None, _
                                                      PropagationFlags.None, _
                                                      AccessControlType.Allow))


        objDirInfo.SetAccessControl(objSec)
        objDirInfo = Nothing


    End Sub

    ''' <summary>
    ''' Creates a share through the WMI Win32_Share.Create method. Optional password and
    ''' maximum-user values are passed through unchanged, and Nothing leaves them unset.
    ''' </summary>
    Public Shared Sub SharedFolder(ByVal sFldPath As String, ByVal sFldDesc As String, _
                               ByVal sFldName As String, Optional ByVal sPass As String = Nothing, Optional ByVal MaxAllowed As String = Nothing)
        ' Obtain in-parameters for the method
        Dim shareClass As New ManagementClass("win32_share")
        Dim inParams As ManagementBaseObject = shareClass.GetMethodParameters("Create")
        ' Create a value for the in-parameters
        inParams("Description") = sFldDesc
        inParams("Name") = sFldName
        inParams("Path") = sFldPath
        ' Type 0 requests a disk-drive share.
        inParams("Type") = 0
        inParams("MaximumAllowed") = MaxAllowed
        inParams("Password") = sPass
        ' No Access descriptor is supplied, so the share gets whatever default security WMI
        ' applies.
        inParams("Access") = Nothing
        ' Execute the method and obtain the return values.
        Dim outParams As ManagementBaseObject = shareClass.InvokeMethod("Create", inParams, Nothing)
        ' A ReturnValue of zero means success. Any other code is raised as a ManagementException
        ' that carries the code.
        If CInt(outParams("ReturnValue")) <> 0 Then Throw New ManagementException("Win32_Share.Create returned " & outParams("ReturnValue").ToString())

    End Sub

    ''' <summary>
    ''' Replaces the share-level permissions of an existing share named sfldName with a single entry
    ''' that gives Everyone full control, and sets its description. Then, if sDirPath exists, it
    ''' adds the same three NTFS rules used by Add_EveryonePermision_Win7. The share must already
    ''' exist, for example one made by SharedFolder. Because SetShareInfo runs first and throws on
    ''' failure, a failed share update leaves the folder's NTFS rules untouched.
    ''' </summary>
    Public Shared Sub SetEveryone_FullControl_Win7(ByVal sDirPath As String, ByVal sfldName As String, ByVal sFldDescription As String)
        Dim shareClass As ManagementClass



        'proper AccessMask (.Net FileSystemRights = WMI AccessMask)
        'http://msdn.microsoft.com/en-us/library/system.security.accesscontrol.filesystemrights.aspx
        'http://msdn.microsoft.com/en-us/library/cc246521.aspx
        Dim sid As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
        Dim sidBytes As Byte() = New Byte(sid.BinaryLength - 1) {}
        ' Win32_Trustee takes the SID as its binary byte form, so the well-known SID is serialized
        ' into a buffer sized by BinaryLength.
        sid.GetBinaryForm(sidBytes, 0)

        ' Win32_Trustee
        Dim EveryoneTrustee As ManagementObject = New ManagementClass(New ManagementPath("Win32_Trustee"), Nothing)
        EveryoneTrustee("Name") = "Everyone"
        EveryoneTrustee("SID") = sidBytes

        ' Win32_Ace
        '
        Dim EveryoneAce As ManagementObject = New ManagementClass(New ManagementPath("Win32_Ace"), Nothing)
        EveryoneAce("AccessMask") = CInt(FileSystemRights.FullControl)
        ' FileSystemRights.FullControl = 0x001F01FF, 2032127
        '
        EveryoneAce("AceFlags") = AceFlags.ContainerInherit Or AceFlags.ObjectInherit
        ' The inherit flags set on the previous line let the ACE flow to files and subfolders. The
        ' type makes it a grant, not a denial.
        EveryoneAce("AceType") = AceType.AccessAllowed
        EveryoneAce("Trustee") = EveryoneTrustee


        'http://msdn.microsoft.com/en-us/library/cc144307(VS.85).aspx
        ' Win32_SecurityDescriptor

        Dim EveryonesSD As ManagementObject = New ManagementClass(New ManagementPath("Win32_SecurityDescriptor"), Nothing)
        EveryonesSD("ControlFlags") = CInt(ControlFlags.DiscretionaryAclPresent) ' SE_DACL_PRESENT = 4
        ' The DACL holds only this one ACE, so any share permissions it had before are not kept.
        EveryonesSD("DACL") = New Object() {EveryoneAce}


        shareClass = New ManagementClass("Win32_Share")
        ' Backslashes and single quotes are escaped because the name is embedded in a quoted WMI
        ' object path. For example, Bob's becomes Bob\'s. A Nothing name becomes an empty string.
        Dim sEscapedName As String = If(sfldName, String.Empty).Replace("\", "\\").Replace("'", "\'")
        Dim share As ManagementObject = New ManagementObject(shareClass.Path.ToString() + ".Name='" + sEscapedName + "'")


        ' SetShareInfo arguments are given in order as MaximumAllowed, Description and Access.
        ' Int32.MaxValue is passed as the user limit. The returned object is the method's
        ' ReturnValue.
        Dim oReturn As Object = share.InvokeMethod("SetShareInfo", New Object() {Int32.MaxValue, sFldDescription, EveryonesSD})
        If CInt(oReturn) <> 0 Then Throw New ManagementException("Win32_Share.SetShareInfo returned " & oReturn.ToString())


        ' When the directory is missing, only the share permissions are changed and no error is
        ' raised.
        If Directory.Exists(sDirPath) Then
            Dim objDirInfo As New DirectoryInfo(sDirPath)
            Dim objSec = objDirInfo.GetAccessControl()

            objSec.AddAccessRule(New FileSystemAccessRule(sid, _
                                                              FileSystemRights.FullControl, _
                                                              InheritanceFlags.ObjectInherit, _
                                                              PropagationFlags.InheritOnly, _
                                                              AccessControlType.Allow))

            objSec.AddAccessRule(New FileSystemAccessRule(sid, _
                                                          FileSystemRights.FullControl, _
                                                          InheritanceFlags.ContainerInherit, _
                                                          PropagationFlags.InheritOnly, _
                                                          AccessControlType.Allow))

            objSec.AddAccessRule(New FileSystemAccessRule(sid, _
                                                          FileSystemRights.FullControl, _
                                                          InheritanceFlags.None, _
                                                          PropagationFlags.None, _
                                                          AccessControlType.Allow))


            objDirInfo.SetAccessControl(objSec)
        End If

    End Sub
End Class
