''' <summary>
''' The media / upgrade message dialog (ModGlobal.ShowMediaNotFound, frmEvalutation). PictureBox1 asks for the
''' product media, PictureBox2 says the upgrade file is not on it; OK closes.
''' Configured is "" while the application is configured (frmEvalutation.MediaCopyAndButtons.vb reads it).
''' </summary>
Public Class frmMsgShow
    Public Shared Configured As String = ""
End Class
