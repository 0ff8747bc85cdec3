Imports System.Xml
' The rest of ModGlobal: reading and writing the attributes of XML\UserInformation.xml and XML\ProductInformation.xml.
' GetInfoNodeOtherInfoXML and UpdateUserOtherXML come from 009's LicenseModule.Global (project-level import).
Partial Module ModGlobal

    ' The state last chosen on the registration panel (frmEvalutation.MediaCopyAndButtons.vb).
    Public Callst As String = ""

    ' frmEvalutation.OnlineActivation.vb calls it as ModGlobal.UpdateUserOtherXML: the same 009 method as the other calls.
    Public Sub UpdateUserOtherXML(ByVal sFilename As String, ByVal sMainNode As String, ByVal nodename As String, ByVal values As String)
        LicenseModule.Global.UpdateUserOtherXML(sFilename, sMainNode, nodename, values)
    End Sub

    ' An attribute of the user's registration record in XML\UserInformation.xml.
    Public Sub UpdateUserRegInfoXML(ByVal nodename As String, ByVal values As String)
        UpdateUserOtherXML(strUserInformationPath, "//UserRegistrationInfo", nodename, values)
    End Sub

    ' Sets the attribute as given (no ":" append as UpdateUserOtherXML does for UsersAttribute).
    Public Sub UpdateUserAttributes(ByVal sFilename As String, ByVal sMainNode As String, ByVal nodename As String, ByVal values As String)
        Try
            DecryptData(sFilename)
            Dim oXml As New XmlDocument
            oXml.Load(sFilename)
            CType(oXml.SelectSingleNode(sMainNode), XmlElement).SetAttribute(nodename, values)
            oXml.Save(sFilename)
            EncryptData(sFilename)
        Catch ex As Exception
            WriteLog(ex.Message, Environment.StackTrace)
        End Try
    End Sub

    ' The CD key stored for a product (MasterKey) in XML\ProductInformation.xml.
    Public Function GetCDKeyValuesByPrdKey(ByVal strPrdKey As String) As String
        Return GetInfoNodeOtherInfoXML(strProductInfoPath, "//Products/Product[@MasterKey='" & strPrdKey & "']/CDKeyAttributes", "CDKey")
    End Function

    ' The product (MasterKey) that holds a CD key in XML\ProductInformation.xml.
    Public Function GetParentValuesByCDKey(ByVal strCDKey As String) As String
        Try
            DecryptData(strProductInfoPath)
            Dim oXml As New XmlDocument
            oXml.Load(strProductInfoPath)
            EncryptData(strProductInfoPath)
            Dim node As XmlNode = oXml.SelectSingleNode("//Products/Product[CDKeyAttributes/@CDKey='" & strCDKey & "']")
            If node IsNot Nothing Then Return node.Attributes("MasterKey").Value.Trim
        Catch ex As Exception
            WriteLog(ex.Message, Environment.StackTrace)
        End Try
        Return ""
    End Function

End Module
