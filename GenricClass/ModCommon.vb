Imports System.Globalization

Public Module ModCommon
    Public Function ShowMessage(ByVal text As String, ByVal buttons As MessageBoxButtons, ByVal caption As String, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
        Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
    End Function

    ' The number in the value; 0 for DBNull, "" or text that is no number.
    Public Function getValueInt(ByVal value As Object) As Long
        Dim d As Double
        If Double.TryParse(value.ToString(), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return CLng(d)
        Return 0
    End Function

    ' A date in one of the application's formats, or in the current culture, as the SQL text writes it (dd-MMM-yyyy);
    ' other text is returned as given.
    Public Function ConvertDateForSQL(ByVal sDate As String) As String
        Dim d As DateTime
        If DateTime.TryParseExact(sDate.Trim(), DateFormat.AppFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse DateTime.TryParse(sDate, d) Then
            Return d.ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture)
        End If
        Return sDate
    End Function

    ' Doubles the single quote so the text can go into a quoted SQL literal.
    Public Function ReplaceSpecialCharacter(ByVal text As String) As String
        Return text.Replace("'", "''")
    End Function
End Module
