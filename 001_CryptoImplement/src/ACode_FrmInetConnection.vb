''' <summary>
''' A message window whose Txtmsg collects the lines about the entered activation code.
''' </summary>
Public Class ACode_FrmInetConnection

End Class
