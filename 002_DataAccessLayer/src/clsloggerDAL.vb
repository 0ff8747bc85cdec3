Imports System.IO

''' <summary>
''' Log of the data access layer: appends timestamped lines to DataAccessLayer.log in the temp folder.
''' </summary>
Public Module clsloggerDAL
    Private ReadOnly LogFile As String = Path.Combine(Path.GetTempPath(), "DataAccessLayer.log")

    Public Sub getErrorMsg(ByVal ex As Exception)
        Clslogger.LogInfo("ERROR " & ex.ToString())
    End Sub

    Public Class Clslogger
        Public Shared Sub LogInfo(ByVal msg As String)
            File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & msg & Environment.NewLine)
        End Sub
    End Class
End Module
