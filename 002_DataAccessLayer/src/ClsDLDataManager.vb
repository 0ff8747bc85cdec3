Imports System.Configuration
Imports Npgsql
Imports NpgsqlTypes

''' <summary>
''' Data access for ClsDLTransaction on PostgreSQL (Npgsql). The connection string is the
''' appSettings value "ETdsConnectionString" of the host's config file, or the default below.
''' </summary>
Public Class ClsDLDataManager
    Private Const DefaultConnectionString As String = "Host=127.0.0.1;Port=5432;Database=etds;Username=postgres;Password=postgres"

    Public Shared ReadOnly Property ConnectionString As String
        Get
            Dim s As String = ConfigurationManager.AppSettings("ETdsConnectionString")
            If String.IsNullOrEmpty(s) Then s = DefaultConnectionString
            Return s
        End Get
    End Property

    Private Shared Function OpenConnection() As NpgsqlConnection
        Dim con As New NpgsqlConnection(ConnectionString)
        con.Open()
        Return con
    End Function

    ''' <summary>Rows of a query; the columns come back even when no row matches.</summary>
    Public Shared Function getTable(ByVal sql As String, Optional ByVal flag1 As Boolean = True, Optional ByVal flag2 As Boolean = False) As DataTable
        Dim dt As New DataTable
        Using con = OpenConnection(), da As New NpgsqlDataAdapter(sql, con)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>First column of the first row as text; "" for no row or NULL. The markers @p0, @p1, ... take the values in order.</summary>
    Public Shared Function GetScalarValue(ByVal sql As String, ByVal ParamArray values() As Object) As String
        Using con = OpenConnection(), cmd As NpgsqlCommand = NewCommand(sql, values)
            cmd.Connection = con
            Dim o As Object = cmd.ExecuteScalar()
            If o Is Nothing OrElse IsDBNull(o) Then Return ""
            Return Convert.ToString(o)
        End Using
    End Function

    ''' <summary>Opens a connection and begins a transaction on it.</summary>
    Public Shared Sub attachTransaction(ByRef tr As NpgsqlTransaction)
        tr = OpenConnection().BeginTransaction()
    End Sub

    Public Shared Function executequery(ByVal sql As String, ByVal tr As NpgsqlTransaction) As Integer
        Using cmd As New NpgsqlCommand(sql, tr.Connection, tr)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs sql on a connection of its own; the markers @p0, @p1, ... take the values in order.</summary>
    Public Shared Function executequery(ByVal sql As String, ByVal flag As Boolean, ByVal ParamArray values() As Object) As Integer
        Using con = OpenConnection(), cmd As NpgsqlCommand = NewCommand(sql, values)
            cmd.Connection = con
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>A statement for executeTransaction whose markers @p0, @p1, ... take the values in order.</summary>
    Public Shared Function NewCommand(ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql)
        For Each v As Object In values
            ' Nothing goes in as "", as it does when joined into SQL text.
            AddParameter(cmd, If(v, ""))
        Next
        Return cmd
    End Function

    Public Shared Function executeTransaction(ByVal sqls As Object()) As Boolean
        Return executeTransaction(New ArrayList(sqls))
    End Function

    ''' <summary>Runs the statements of both arrays in one transaction; True on commit.</summary>
    Public Shared Function executeTransaction(ByVal sqls As Object(), ByVal more As Object()) As Boolean
        Dim all As New ArrayList(sqls)
        all.AddRange(more)
        Return executeTransaction(all)
    End Function

    ''' <summary>Runs every statement, SQL text or a NewCommand (Nothing entries skipped), in one transaction; True on commit.</summary>
    Public Shared Function executeTransaction(ByVal sqls As ArrayList) As Boolean
        Using con = OpenConnection()
            Dim tr = con.BeginTransaction()
            Try
                For Each s As Object In sqls
                    If s Is Nothing OrElse Convert.ToString(s) = "" Then Continue For
                    Using cmd As NpgsqlCommand = If(TypeOf s Is NpgsqlCommand, DirectCast(s, NpgsqlCommand), New NpgsqlCommand(Convert.ToString(s)))
                        cmd.Connection = con : cmd.Transaction = tr
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tr.Commit()
                Return True
            Catch ex As Exception
                tr.Rollback()
                clsloggerDAL.getErrorMsg(ex)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>Inserts every row of dt into dt.TableName, stamping the created/updated columns.</summary>
    Public Shared Function SaveObject(ByVal dt As DataTable, ByVal currentuser As String, ByVal mode As Integer, ByVal tr As NpgsqlTransaction, ByVal extra As String) As Boolean
        For Each row As DataRow In dt.Rows
            Stamp(dt, row, currentuser, True)
            Dim names As New List(Of String), marks As New List(Of String)
            Dim cmd As New NpgsqlCommand()
            For Each col As DataColumn In dt.Columns
                If IsDBNull(row(col)) Then Continue For
                names.Add(col.ColumnName)
                marks.Add("@p" & cmd.Parameters.Count)
                AddParameter(cmd, row(col))
            Next
            cmd.CommandText = "INSERT INTO " & dt.TableName & " (" & String.Join(",", names) & ") VALUES (" & String.Join(",", marks) & ")"
            Run(cmd, tr)
        Next
        Return True
    End Function

    ''' <summary>UPDATE dt.TableName SET every column but keyColumn WHERE whereSql, from Rows(0).</summary>
    Public Shared Function UpdateObject(ByVal dt As DataTable, ByVal currentuser As String, ByVal whereSql As String, ByVal keyColumn As String, ByVal tr As NpgsqlTransaction, ByVal mode As Integer, ByVal extra As String) As Boolean
        Dim row As DataRow = dt.Rows(0)
        Stamp(dt, row, currentuser, False)
        Dim sets As New List(Of String)
        Dim cmd As New NpgsqlCommand()
        For Each col As DataColumn In dt.Columns
            If String.Equals(col.ColumnName, keyColumn, StringComparison.OrdinalIgnoreCase) Then Continue For
            sets.Add(col.ColumnName & "=@p" & cmd.Parameters.Count)
            AddParameter(cmd, row(col))
        Next
        cmd.CommandText = "UPDATE " & dt.TableName & " SET " & String.Join(",", sets) & " WHERE " & whereSql
        Return Run(cmd, tr) > 0
    End Function

    Private Shared Sub Stamp(ByVal dt As DataTable, ByVal row As DataRow, ByVal user As String, ByVal created As Boolean)
        If created AndAlso dt.Columns.Contains("CreatedBy") Then row("CreatedBy") = user
        If created AndAlso dt.Columns.Contains("CreatedOn") Then row("CreatedOn") = Now
        If dt.Columns.Contains("LastUpdatedBy") Then row("LastUpdatedBy") = user
        If dt.Columns.Contains("LastUpdatedOn") Then row("LastUpdatedOn") = Now
    End Sub

    Private Shared Sub AddParameter(ByVal cmd As NpgsqlCommand, ByVal value As Object)
        Dim p = cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, value)
        ' Text goes untyped so the server reads it as the column's type (grids hold text).
        If TypeOf value Is String OrElse IsDBNull(value) Then p.NpgsqlDbType = NpgsqlDbType.Unknown
    End Sub

    Private Shared Function Run(ByVal cmd As NpgsqlCommand, ByVal tr As NpgsqlTransaction) As Integer
        If tr IsNot Nothing Then
            cmd.Connection = tr.Connection : cmd.Transaction = tr
            Return cmd.ExecuteNonQuery()
        End If
        Using con = OpenConnection()
            cmd.Connection = con
            Return cmd.ExecuteNonQuery()
        End Using
    End Function
End Class
