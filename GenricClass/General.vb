' The product name, the caption of the messages the data access layer shows.
Public Module General
    Public Sprodname As String = "eTDS Returns 2008"
End Module
