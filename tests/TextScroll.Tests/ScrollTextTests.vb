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

    ' The host runs on its own thread, so a message loop that never ends fails the test instead of hanging it.
    <Fact>
    Public Sub HostedScrollText_DrawsAndScrollsTheLines_PausesOnHover_AndTheRunEndsOnClose()
        Dim failure As Exception = Nothing
        Dim ui As New Threading.Thread(Sub()
                                           Try
                                               RunHost()
                                           Catch ex As Exception
                                               failure = ex
                                           End Try
                                       End Sub) With {.IsBackground = True}
        ui.Start()
        Assert.True(ui.Join(10000), "Application.Run of the host ends when its form closes")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Shared Sub RunHost()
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
        ' The line's text is drawn: some pixels differ from the label's background.
        Dim shot As New Bitmap(label.Width, label.Height)
        label.DrawToBitmap(shot, New Rectangle(Point.Empty, label.Size))
        Assert.NotEmpty(From x In Enumerable.Range(0, shot.Width), y In Enumerable.Range(0, shot.Height)
                        Where shot.GetPixel(x, y).ToArgb() <> label.BackColor.ToArgb())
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

        ' A close request that arrives while the ticker moves its lines, as the window's close box sends it.
        Dim asked As Boolean = False
        AddHandler label.LocationChanged, Sub()
                                              If Not asked Then host.BeginInvoke(New MethodInvoker(AddressOf host.Close))
                                              asked = True
                                          End Sub
        Application.Run(host)
        Assert.True(host.IsDisposed)
    End Sub

    ' Text set before Load is the text shown; fewer pieces than labels wrap round; a second scroll() replaces the labels.
    <Fact>
    Public Sub TextSetBeforeLoad_IsShown_FewerPiecesWrap_AndScrollReplacesTheLabels()
        Dim failures As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) failures.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Dim host As New Form With {.Width = 400, .Height = 200}
        Try
            Dim ticker As New ScrollText With {.Dock = DockStyle.Fill, .SetText = "first line" & vbCrLf & "second line"}
            host.Controls.Add(ticker)
            host.Show()
            Pump(200)
            Assert.Contains(Labels(ticker), Function(l) l.Text = "second line")
            Assert.DoesNotContain(Labels(ticker), Function(l) l.Text.StartsWith("TDS/TCS"))

            ticker.SetText = "one"
            Pump(200)
            Assert.Empty(failures)
            Assert.All(Labels(ticker), Sub(l) Assert.Equal("one", l.Text))

            ticker.scroll()
            Assert.Single(Labels(ticker))
        Finally
            RemoveHandler Application.ThreadException, onError
            host.Close()
        End Try
    End Sub

    ' A control sized before it loads (a hidden tab page) has no labels yet: its timer waits for Load.
    <Fact>
    Public Sub ControlSizedBeforeLoad_DoesNotTick()
        Dim failures As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) failures.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Try
            Dim ticker As New ScrollText With {.Size = New Size(300, 100), .SetDelay = "10"}
            Pump(200)
            Assert.Empty(failures)
        Finally
            RemoveHandler Application.ThreadException, onError
        End Try
    End Sub
End Class
