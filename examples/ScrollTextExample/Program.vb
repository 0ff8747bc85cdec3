' Example host: a form showing the ScrollText news ticker with the host's own lines.
Module Program
    Sub Main()
        Dim host As New Form With {.Text = "ScrollText example", .Width = 480, .Height = 220}
        Dim ticker As New TextScroll.ScrollText With {.Dock = DockStyle.Fill}
        host.Controls.Add(ticker)
        AddHandler host.Shown, Sub()
                                   ticker.SetText = "Quarterly returns are due on the 31st." & vbCrLf & "Form 16A is now issued from TIN." & vbCrLf & "Hover a line to pause the ticker."
                                   ticker.SetDelay = "30"
                                   ticker.scroll()
                               End Sub
        Application.Run(host)
    End Sub
End Module
