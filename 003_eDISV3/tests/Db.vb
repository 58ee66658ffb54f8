Imports System.Data.SqlClient

''' <summary>Puts the rows a test needs into the SQL Server stand-in's database and reads results back.</summary>
Public Module Db
    Friend ReadOnly Property ConnectionString As String
        Get
            Dim port = Environment.GetEnvironmentVariable("EDIS_SQL_PORT")
            Dim cs = Global.eDISV3.My.MySettings.Default.iConnect
            Return If(port Is Nothing OrElse cs.Contains("," & port), cs, cs.Replace("127.0.0.1;", "127.0.0.1," & port & ";"))
        End Get
    End Property

    Private Function Command(conn As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, conn)
        For i = 0 To values.Length - 1
            ' Values bind by position: values(0) to @p0, values(1) to @p1, and so on. Nothing
            ' becomes DBNull, so SQL receives NULL.
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>Runs a statement whose parameters are @p0, @p1, ... in order.</summary>
    Public Sub Execute(sql As String, ParamArray values As Object())
        ' Each call opens its own connection, and Using closes it, so no connection state carries
        ' between calls.
        Using conn As New SqlConnection(ConnectionString)
            conn.Open()
            Command(conn, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(sql As String, ParamArray values As Object()) As Object
        Using conn As New SqlConnection(ConnectionString)
            conn.Open()
            Return Command(conn, sql, values).ExecuteScalar()
        End Using
    End Function

    Public Function Rows(sql As String, ParamArray values As Object()) As DataTable
        Using conn As New SqlConnection(ConnectionString)
            conn.Open()
            Dim table As New DataTable()
            ' Load reads every row before Using closes the connection, so the returned table stays
            ' usable.
            table.Load(Command(conn, sql, values).ExecuteReader())
            Return table
        End Using
    End Function
End Module
