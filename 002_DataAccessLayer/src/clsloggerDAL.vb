Imports System.IO

''' <summary>
''' Log of the data access layer, which no part defines: appends timestamped lines to
''' DataAccessLayer.log in the temp folder (or the path in LogFile).
''' </summary>
Public Module clsloggerDAL
    Public LogFile As String = Path.Combine(Path.GetTempPath(), "DataAccessLayer.log")

    Public Sub getErrorMsg(ByVal ex As Exception)
        Clslogger.LogInfo("ERROR " & ex.ToString())
    End Sub

    Public Class Clslogger
        Public Shared Sub LogInfo(ByVal msg As String)
            SyncLock GetType(Clslogger)
                File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & msg & Environment.NewLine)
            End SyncLock
        End Sub
    End Class
End Module
