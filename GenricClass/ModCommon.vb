Imports System.Globalization

' Written from the callers (002 ClsDLTransaction.3-7).
Public Module ModCommon
    Public Function ShowMessage(ByVal text As String, ByVal buttons As MessageBoxButtons, ByVal caption As String, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
        Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
    End Function

    ' The number in the value; 0 for Nothing, DBNull, "" or text that is no number.
    Public Function getValueInt(ByVal value As Object) As Long
        Dim d As Double
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        If Double.TryParse(value.ToString(), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return CLng(d)
        Return 0
    End Function

    ' The date as the SQL text elsewhere writes it (dd-MMM-yyyy); text that is no date is returned as given.
    Public Function ConvertDateForSQL(ByVal sDate As String) As String
        Dim d As DateTime
        Dim s As String = If(sDate, "").Trim()
        If DateTime.TryParseExact(s, DateFormat.AppFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse DateTime.TryParse(s, d) Then
            Return d.ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture)
        End If
        Return sDate
    End Function

    ' Doubles the single quote so the text can go into a quoted SQL literal.
    Public Function ReplaceSpecialCharacter(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace("'", "''")
    End Function
End Module
