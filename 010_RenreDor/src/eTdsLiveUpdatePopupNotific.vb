' Holds the shapes of three JSON responses, each pairing an envelope class (Success, StatusMsg,
' ResponseType and a Data list) with the class of its list items. Newtonsoft.Json fills public
' fields and properties by matching their names to JSON keys, so renaming a member breaks that
' mapping. Most members are strings, so any conversion is left to the code that reads them.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Net
Imports System.Security.Cryptography
Imports Newtonsoft.Json

Public Class GetJsonDataKey
    Public Success As Boolean
    Public StatusMsg As String
    Public ResponseType As String
    ''' <summary>
    ''' Stays Nothing when the JSON has no Data key, so looping over it without a check would throw.
    ''' </summary>
    Public Data As List(Of JsonDataKey)
End Class

Public Class JsonDataKey
    Public ID As String
    Public MachineCode As String
    ''' <summary>
    ''' Kept as text, like every member of this class, so no date format is checked when the JSON is
    ''' read.
    ''' </summary>
    Public DeactivationsDateTime As String
    Public IPAddress As String
    Public ActivationContext As String
    Public LS_ID As String
    Public LS_LicenseCode As String
    Public LS_ActivationsAreFloating As String
    Public LS_MaxActivations As String
    Public LS_MachineCode As String
    Public DataField_FY As String
    Public LS_RawUserData As String
    Public LS_NumberOfUsers As String
    Public LS_DetectsDateRollback As String
    Public LS_sDateExpires As String
    Public LS_sDateGenerated As String
    Public LS_sDateAdded As String
    Public LS_ProjectName As String
    Public LS_KeyName As String
    Public LS_ProfileName As String
    Public LS_SerialCode As String
    Public LicFeature_4 As String
    Public LicFeature_5 As String
    Public LicFeature_6 As String
    Public LicFeature_7 As String
    Public sDatetimestamp As String
    Public StatusCode As String
    Public DataField_RecordDeactivations As String
    Public DataField_productcode As String
    Public DataField_ProdName As String
    Public DataField_ProdType As String
End Class

Public Class GetJsonLiveupdateListData
    Public Success As Boolean
    Public StatusMsg As String
    Public ResponseType As String
    Public Data As List(Of JsonListDataKey)
End Class
Public Class JsonListDataKey

    Public ProductID As String
    Public LiveUpdate_No As String
    ''' <summary>
    ''' Unlike the string members, this value is parsed into a DateTimeOffset, so an unparseable
    ''' date makes reading fail.
    ''' </summary>
    Public Property sDate_Of_LiveUpdate As DateTimeOffset
    Public Description As String
    Public URL_LUpdateZip As String
    Public CreatedBy As String
    Public CreatedOn As String
    Public VersionType As String
    Public RecID As String
    Public IsDeleted As String
    Public ReleaseNote As String
    Public LUpVer_No As String
    Public LiveUpdate_Size As String
    ''' <summary>
    ''' The brackets let the keyword Date serve as the name, and it still matches a JSON key named
    ''' Date.
    ''' </summary>
    Public Property [Date] As DateTimeOffset
End Class

Public Class GetJsonData
    Public Success As Boolean
    Public StatusMsg As String
    Public ResponseType As String
    ''' <summary>
    ''' Same envelope as the other two; only the item type differs.
    ''' </summary>
    Public Data As List(Of JsonData)
End Class

Public Class JsonData
    Public MsgId As String
    Public Msg As String
    Public sDate As String
    Public HyperLink As String
    Public CDCode As String
    Public CdTitle As String
    Public IsDeleted As String
End Class
