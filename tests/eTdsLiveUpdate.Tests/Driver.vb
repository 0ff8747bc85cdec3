Imports System.Reflection
Imports eTdsLiveUpdate

' Child-process driver: the jobs under test end with End, which would end the test host.
' Usage: eTdsLiveUpdate.Tests.exe u2|nonet <ApisUrl>, or dl <package URL> (Download alone, its result printed).
' Message boxes are printed ("MSG: ...") and closed.
Public Module Driver
    Public Sub Main(ByVal args() As String)
        ' args(1) is the ApisUrl in u2 and nonet modes. In dl mode it is the package URL, which is
        ' also passed to Download.
        CommonFunc.ApisUrl = args(1)
        ' A 300 ms WinForms timer keeps closing message boxes, so a modal box cannot stall the
        ' child while a message loop runs.
        Dim closer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler closer.Tick, Sub() CloseMessageBoxes()
        If args(0) = "dl" Then
            ' Prints Download's Boolean result so the parent test can read it from standard
            ' output.
            Console.WriteLine("DOWNLOAD: " & FrmNewDownloader.Download(Application.StartupPath, "Slow.ZIP", "", "", args(1), New ProgressBar, New Label, 7, New Label, False))
            Return
        End If
        Dim f As Form
        If args(0) = "u2" Then
            Dim d As New FrmNewDownloader
            AddHandler d.Shown, Sub()
                                    For Each it As ListViewItem In d.ListView_DTL_LUpdt.Items
                                        Console.WriteLine("ITEM: " & it.Text & " | " & it.SubItems(1).Text)
                                    Next
                                    ' With no newer updates the form simply closes, so
                                    ' Application.Run returns. Otherwise the download button
                                    ' starts the job.
                                    If d.ListView_DTL_LUpdt.Items.Count = 0 Then d.Close() Else d.BtnDownload.PerformClick()
                                End Sub
            f = d
        Else
            Dim w As New Form_LiveUpdateSt1
            AddHandler w.Shown, Sub() w.Button_Ok.PerformClick()
            f = w
        End If
        Application.Run(f)
        ' Reached only when the run ends without End, and the parent tests look for this text.
        Console.WriteLine("EXIT without End")
    End Sub

    Private Sub CloseMessageBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Message boxes are found by type name. Each private string field is printed, and that
            ' output is where the tests find the message texts.
            If f.GetType().Name.Contains("MessageBox") Then
                For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                    If fi.FieldType Is GetType(String) Then Console.WriteLine("MSG: " & CStr(fi.GetValue(f)))
                Next
                ' Flushing before Close gets the text to the parent even if End follows at once.
                Console.Out.Flush()
                f.Close()
            End If
        Next
    End Sub
End Module
