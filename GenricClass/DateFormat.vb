Imports System.Globalization

Public Class DateFormat
    ' The date formats the application writes.
    Friend Shared ReadOnly AppFormats As String() = {"dd-MMM-yyyy", "dd/MM/yyyy", "dd-MM-yyyy"}

    ' True when the text is a date in one of the application's formats.
    Public Function Dateformatcheck(ByVal sDate As String) As Boolean
        Dim d As DateTime
        Return DateTime.TryParseExact(sDate.Trim(), AppFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function
End Class
