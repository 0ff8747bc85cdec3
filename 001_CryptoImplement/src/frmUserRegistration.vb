''' <summary>
''' Shows every row of UserRegistrationInfo in a Crystal report viewer. The rows are read through
''' the shared GlobalVar.conn1 into a DataSet that is bound to the report file under Reports.
''' </summary>
Public Class frmUserRegistration

    Dim da As New Mono.Data.Sqlite.SqliteDataAdapter
    Dim cmd As New Mono.Data.Sqlite.SqliteCommand
    Dim cn As New Mono.Data.Sqlite.SqliteConnection

    Dim ds As New DataSet
    Private Sub frmUserRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim reporter As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try
            reporter = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            ' Any failure, such as a missing report file or folder, goes to the catch, and the
            ' viewer gets no report source.
            reporter.Load(My.Application.Info.DirectoryPath & "\Reports\UserInformation.rpt")

            cmd.Connection = GlobalVar.conn1
            cmd.CommandText = "Select * from UserRegistrationInfo"

            da.SelectCommand = cmd
            da.Fill(ds)

            ' The schema is rewritten on each load, so it follows the table's current columns.
            ds.WriteXmlSchema(My.Application.Info.DirectoryPath & "\Reports\XML\UserRegistration.xml")
            reporter.SetDataSource(ds)

            With ReportViewer
                .Top = 25
                ' The viewer is sized from the form: a 600-pixel-high form gives a 500-pixel
                ' viewer placed 25 pixels down.
                .Height = Me.Height - 100
                .Width = Me.Width - 10
                .ReportSource = reporter
            End With
        Catch ex As Exception
            MsgBox("System error report Can not be Opened." & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
End Class
