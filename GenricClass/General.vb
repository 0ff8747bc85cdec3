' Written from the callers (002): the product name used as the caption of its messages (the value 001 sets as sProdName).
Public Module General
    Public Sprodname As String = "eTDS Returns 2008"
End Module
