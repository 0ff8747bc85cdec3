Imports System.Reflection
Imports TextScroll
Imports Xunit

Public Class ScrollTextTests
    Private Shared Sub Pump(ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    Private Shared Function Labels(ctl As ScrollText) As List(Of Label)
        Return ctl.Controls(0).Controls.OfType(Of Label)().ToList()
    End Function

    <Fact>
    Public Sub HostedScrollText_ScrollsTheLines_PausesOnHover_AndCloses()
        Dim host As New Form With {.Width = 400, .Height = 200}
        Dim ticker As New ScrollText With {.Dock = DockStyle.Fill}
        host.Controls.Add(ticker)
        host.Show()
        ticker.SetText = "first line" & vbCrLf & "second line" & vbCrLf & "third line"
        ticker.SetDelay = "10"
        ticker.scroll()
        Pump(400)

        Dim shown = Labels(ticker).Where(Function(l) l.Text <> "").ToList()
        Assert.Contains(shown, Function(l) l.Text = "second line")
        Dim label As Label = shown.First(Function(l) l.Text = "second line")
        Dim top As Integer = label.Top
        Pump(200)
        Assert.True(label.Top < top, "the line moves up")

        ' Hovering a line stops the scroll; leaving it starts it again.
        Dim raise = GetType(Control).GetMethod("OnMouseEnter", BindingFlags.Instance Or BindingFlags.NonPublic)
        raise.Invoke(label, {EventArgs.Empty})
        Pump(50)
        top = label.Top
        Pump(200)
        Assert.Equal(top, label.Top)
        GetType(Control).GetMethod("OnMouseLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(label, {EventArgs.Empty})
        Pump(200)
        Assert.NotEqual(top, label.Top)

        host.Close()
        Assert.True(host.IsDisposed)
    End Sub
End Class
