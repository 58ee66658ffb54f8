' Holds app-wide state and helpers for reaching SQL Server and for driving DevExpress grids. Every
' data helper builds its own SqlConnection from ConnectionString, which is read from settings when
' the module is first used, so reassigning that field redirects every later call. The scalar
' helpers each run one parameterized query and return the first column of the first row. The grid
' helpers walk master rows recursively and wrap each level in BeginUpdate/EndUpdate.
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting.Preview

Module Connect
    Public FormName As String
    ''' <summary>
    ''' Shared by every helper below; a new connection is built from it on each call and none is
    ''' cached.
    ''' </summary>
    Public ConnectionString As String = My.Settings.iConnect
    Public x As String
    Public y As String
    ''' <summary>
    ''' Each read creates and opens a new connection, which the caller owns and must close or
    ''' dispose.
    ''' </summary>
    Public ReadOnly Property Connection As SqlConnection
        Get
            Dim conn As New SqlClient.SqlConnection(ConnectionString)
            conn.Open()
            Return conn
        End Get
    End Property
    Public dt As DataTable
    Public FilePic As String
    Public userLogIn As String
    Public Sub PreviewFormEx_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim form As PrintPreviewFormEx = CType(sender, PrintPreviewFormEx)
    End Sub
    ''' <summary>
    ''' Runs one non-query statement. Any exception closes the connection and is then passed on to
    ''' the caller. There is no Return, so the result is always
    ''' Nothing.
    ''' </summary>
    Public Function cmdSQLExecute(ByVal sql As String)
        ' Created outside Try so the Catch can close it before rethrowing.
        Dim c As New SqlConnection(ConnectionString)
        Try

            c.Open()
            Dim cmd As SqlCommand = New SqlCommand()
            cmd.Connection = c
            cmd.CommandType = CommandType.Text
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            c.Close()
            cmd.Dispose()

        Catch ex As Exception
            c.Close()
            Throw
        End Try
    End Function
    Public Sub ViewCollapseAll(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView)
        view.BeginUpdate()
        Try
            view.CollapseAllGroups()
            view.BestFitColumns()
            ' The loop stops at the first row that is not a master row, so any rows after it are
            ' left as they are.
            For i As Integer = 0 To view.DataRowCount - 1
                If Not view.IsMasterRow(i) Then
                    Exit For
                End If
                ' Only the first relation (index 0) is followed, and the child view is collapsed
                ' before its own master row is.
                Dim detailView As DevExpress.XtraGrid.Views.Base.BaseView = view.GetDetailView(i, 0)
                If TypeOf detailView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                    ViewCollapseAll(CType(detailView, DevExpress.XtraGrid.Views.Grid.GridView))
                End If
                view.SetMasterRowExpanded(i, False)
            Next
        Finally
            ' Finally keeps BeginUpdate and EndUpdate paired even if a nested call throws.
            view.EndUpdate()
        End Try
    End Sub
    Public Sub ViewExpandAll(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView)
        view.BeginUpdate()
        Try
            view.ExpandAllGroups()
            view.BestFitColumns()
            For i As Integer = 0 To view.DataRowCount - 1
                If Not view.IsMasterRow(i) Then
                    Exit For
                End If
                ' The row is expanded before GetDetailView is called, so that a detail view can
                ' exist to recurse into.
                view.SetMasterRowExpanded(i, True)
                Dim detailView As DevExpress.XtraGrid.Views.Base.BaseView = view.GetDetailView(i, 0)
                If TypeOf detailView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                    ViewExpandAll(CType(detailView, DevExpress.XtraGrid.Views.Grid.GridView))
                End If
            Next
        Finally
            view.EndUpdate()
        End Try
    End Sub
    Public Function DateServer() As DateTime

        Dim sql As String = "SELECT GETDATE()"

        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim _cmd As New SqlClient.SqlCommand
            _cmd.Connection = conn
            _cmd.CommandText = sql
            conn.Open()

            ' ExecuteScalar returns Object, and the Return converts the server's GETDATE() value
            ' to DateTime.
            Dim result As Object = _cmd.ExecuteScalar
            conn.Close()
            Return result
        End Using

    End Function
    Public Function YearServer(ByVal yy As String) As String

        Dim sql As String = "SELECT CODE FROM TB_YEAR_CODE WHERE YEAR=@yy"

        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim _cmd As New SqlClient.SqlCommand
            _cmd.Connection = conn
            _cmd.CommandText = sql
            ' A Nothing year is sent as an empty string, so the parameter always carries a value.
            _cmd.Parameters.AddWithValue("@yy", If(yy, ""))
            conn.Open()

            ' If no row matches, ExecuteScalar gives Nothing, and that becomes a Nothing String.
            Dim result As Object = _cmd.ExecuteScalar
            conn.Close()
            Return result
        End Using

    End Function
    Public Function MonthServer(ByVal mm As Integer) As String

        Dim sql As String = "SELECT CODE FROM TB_MONTH_CODE WHERE MONTH=@mm"

        Using conn As New SqlClient.SqlConnection(ConnectionString)
            Dim _cmd As New SqlClient.SqlCommand
            _cmd.Connection = conn
            _cmd.CommandText = sql
            ' The month is bound as text, so 3 is sent as "3".
            _cmd.Parameters.AddWithValue("@mm", CStr(mm))
            conn.Open()

            Dim result As String = _cmd.ExecuteScalar
            conn.Close()
            Return result
        End Using

    End Function

End Module
