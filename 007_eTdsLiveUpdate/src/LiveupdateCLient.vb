' Defines the shapes that Json.NET maps server replies onto, with field names matching the JSON
' keys. Two reply envelopes share the same layout: a Success flag, StatusMsg, ResponseType and a
' Data list. One envelope holds live update entries and the other holds messages. JsonDataKey is a
' flat record on its own, with no envelope in this file.
Imports Newtonsoft.Json

''' <summary>
''' Every member is a String field, so values that look like dates, counts or flags arrive as text
''' and callers must parse them.
''' </summary>
Public Class JsonDataKey
    Public ID As String
    Public MachineCode As String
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


''' <summary>
''' Data holds one JsonListDataKey per live update.
''' </summary>
Public Class GetJsonLiveupdateListData
    Public Success As Boolean
    Public StatusMsg As String
    Public ResponseType As String
    Public Data As List(Of JsonListDataKey)
End Class


Public Class JsonListDataKey
    Public ProductID As String
    ''' <summary>
    ''' Unlike the string fields, this property and Date are parsed into DateTimeOffset during
    ''' deserialization, keeping the offset.
    ''' </summary>
    Public Property sDate_Of_LiveUpdate As DateTimeOffset
    Public LiveUpdate_No As String
    Public Description As String
    Public URL_LUpdateZip As String
    Public CreatedBy As String
    Public CreatedOn As String
    Public VersionType As String
    Public RecID As String
    Public IsDeleted As String
    Public ReleaseNote As String
    Public Property [Date] As DateTimeOffset
    Public LUpVer_No As String
    Public LiveUpdate_Size As String
End Class

''' <summary>
''' This envelope has the same layout as GetJsonLiveupdateListData, but its Data holds JsonData
''' messages.
''' </summary>
Public Class GetJsonData
    Public Success As Boolean
    Public StatusMsg As String
    Public ResponseType As String
    Public Data As List(Of JsonData)
End Class

Public Class JsonData
    Public MsgId As String
    Public Msg As String
    Public sDate As String
    Public HyperLink As String
    Public CDCode As String
    ''' <summary>
    ''' These two fields are Private, unlike the other members, so only code inside this class can
    ''' read them.
    ''' </summary>
    Private CdTitle As String
    Private IsDeleted As String
End Class
