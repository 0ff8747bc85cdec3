' Lets the user review the available live updates and start the download, or quit. On Load, the
' form reads the command line to set isServer, clips its own outline to rounded corners and fills
' the list from the ETdsLiveUpdate table. Once the form is Shown, it starts the sync service's
' uninstall. OK shows FrmNewDownloader and closes this form only when IsConnectionAvailable
' reports a connection; otherwise it ends the application. Dragging works by feeding a
' caption-click message straight into WndProc, so the form moves as if its title bar were pressed.
Imports System.IO

Public Class Form_LiveUpdateSt1
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    Public FullPath As String = ""


    ' user32 is not on Mono: managed stand-ins of the two calls
    Private Sub ReleaseCapture()
        Capture = False
    End Sub
    Private Sub SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
        ' Sending the message through this form's own WndProc makes the base form handle the click
        ' as a title-bar press.
        WndProc(Message.Create(hWnd, wMsg, New IntPtr(wParam), New IntPtr(lParam)))
    End Sub


    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        End
    End Sub
    Private Sub Button_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Ok.Click
        Try
            If IsConnectionAvailable() Then
                FrmNewDownloader.Show()
                FrmNewDownloader.BringToFront()
                ' The downloader is shown before this form closes, so one window stays open.
                Me.Close()
            Else
                MsgBox("Internet is not Connected", MsgBoxStyle.Information, strMsgTitle)
                End
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, strMsgTitle)
        End Try

    End Sub

    Private Sub makeCurveInForm2()

        Dim gp As New Drawing2D.GraphicsPath

        ' The rectangle starts at x=1 and is 2 pixels narrower, which trims one pixel from each
        ' side.
        Dim content_rect As New Rectangle(1, 0, Me.Width - 2, Me.Height)

        Dim circle_radius As Double = 5
        ' For example, radius 5 gives 10-pixel corner squares; on a 400x300 form the right arcs
        ' sit at x=389 and the lower arcs at y=290.
        Dim circle_size As Integer = 2 * circle_radius
        Dim circle_rect As New Rectangle(content_rect.Location,
            New Size(circle_size, circle_size))

        'Upper left corner.
        gp.AddArc(circle_rect, 180, 90)

        'Upper right corner.
        circle_rect.X = content_rect.Right - circle_size
        gp.AddArc(circle_rect, 270, 90)

        'Lower right corner.
        circle_rect.Y = content_rect.Bottom - circle_size
        gp.AddArc(circle_rect, 0, 90)

        'Lower left corner.
        circle_rect.X = content_rect.Left
        gp.AddArc(circle_rect, 90, 90)

        ' The Region clips drawing and mouse hits to the path; the path's closing segments form
        ' the straight edges between the arcs.
        Me.Region = New Region(gp)

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ReleaseCapture()
        SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

    Private Sub Form_LiveUpdateSt1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The check ignores case and surrounding spaces, so " Server " also sets isServer; an
        ' empty command line sets it false.
        Dim strCmmd As String = Command().Trim().ToLower()
        If strCmmd = "server" Then
            isServer = True
        Else
            isServer = False
        End If
        makeCurveInForm2()
        Try
            Dim drLst As New DataTable
            drLst = CommonFunc.GetTable("Select * from ETdsLiveUpdate order by LiveUpdateNo")

            ListView_DTL_LUpdt.Items.Clear()
            ListView_DTL_LUpdt.View = View.Details
            Dim liv As ListViewItem
            ' Rows keep the query's LiveUpdateNo order, and each row becomes one item with its
            ' description as a subitem.
            For I As Integer = 0 To drLst.Rows.Count - 1
                liv = ListView_DTL_LUpdt.Items.Add(drLst.Rows(I)("LiveUpdateNo").ToString)
                liv.SubItems.Add(drLst.Rows(I)("Description").ToString)
            Next
        Catch ex As Exception
            ' A failure partway through leaves the rows already added in the list.
            MsgBox("Live update not ready", MsgBoxStyle.Information, CommonFunc.strMsgTitle)
        End Try

    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub Form_LiveUpdateSt1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        FullPath = My.Application.Info.DirectoryPath
        ' Process.Start does not wait, so the uninstall runs alongside the form; any failure,
        ' including a missing file, is silently ignored.
        UnInstallSyncronizationService(FullPath)
    End Sub
    Public Sub UnInstallSyncronizationService(ByVal sourcePath As String)
        Try
            If File.Exists(sourcePath & "\eTDS2021SyncService.exe") Then
                Dim startInfo As New ProcessStartInfo()
                startInfo.FileName = sourcePath & "\eTDS2021SyncService.exe"
                startInfo.Arguments = "-uninstall"
                Process.Start(startInfo)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
