' Declares a delegate type, nested in the form class, that takes a single String result.
Partial Class frmEvalutation
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code"
    Public Delegate Sub StringOKEventHandler(ByVal Result As String)
#End Region

End Class
