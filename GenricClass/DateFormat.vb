Imports System.Globalization

' Written from the caller (008 GenerateSelectionQuery.GenerateQuery).
Public Class DateFormat
    ' The date formats the application writes.
    Friend Shared ReadOnly AppFormats As String() = {"dd-MMM-yyyy", "dd/MM/yyyy", "dd-MM-yyyy"}

    ' True when the text is a valid date in one of the application's formats; never throws.
    Public Function Dateformatcheck(ByVal sDate As String) As Boolean
        Dim d As DateTime
        Return DateTime.TryParseExact(If(sDate, "").Trim(), AppFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function
End Class
