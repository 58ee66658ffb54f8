' Searches production order plan rows of part type COCKPIT created within a chosen date range,
' joins them with master data and shows the result in a DevExpress grid, where an administrator
' can also delete a row by ID. A search clears the grid, fills a DataSet and binds its table.
' SettingGridview then renames, formats and hides columns by field name, and looks up captions for
' later columns through getColumnName, one query per column. The Paint handler draws a gray line
' above each visible data row. Load copies view options from the main form, and a delete reruns
' the search so the grid shows the change.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class XtraForm17
    ''' <summary>
    ''' Built after InitializeComponent because it needs GridView1 to exist.
    ''' </summary>
    Dim _CellColorHelper As CellColorHelper
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(Me.GridView1)

    End Sub
    ''' <summary>
    ''' Returns the columnname stored in TB_eDIS_COMPONENT for a column id, or an empty string when
    ''' no row matches; errors are rethrown and the Finally still closes the connection.
    ''' </summary>
    Private Function getColumnName(ByVal name As String) As String
        Dim _name As String
        Dim sqlConn As New SqlClient.SqlConnection
        Try
            Dim drco As SqlClient.SqlDataReader
            sqlConn.ConnectionString = ConnectionString
            sqlConn.Open()
            Dim sqlquery As String = "select * from TB_eDIS_COMPONENT where columnid=@columnid"
            Dim sqlComm As New SqlClient.SqlCommand(sqlquery, sqlConn)
            sqlComm.Parameters.AddWithValue("@columnid", name)
            drco = sqlComm.ExecuteReader

            If drco.HasRows Then
                While drco.Read
                    _name = drco("columnname")
                    ' Only the first matching row is used, so duplicate column ids do not change
                    ' the result.
                    Exit While
                End While
            Else
                _name = ""
            End If
            drco.Close()
            sqlConn.Close()
        Catch ex As Exception
            Throw
        Finally
            sqlConn.Close()
        End Try

        Return _name
    End Function

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' A search does nothing while the main form's connect button reads "Offline".
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Try
            ' Batching the clear means the grid redraws once, and clearing the columns lets the
            ' new table create its own columns, which SettingGridview then finds by field name.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()
            End Try
            ' ORDER BY direction cannot be a parameter, so it is joined into the SQL, but only as
            ' ASC (radio index 0) or DESC (any other index).
            Dim sortDirection As String
            If Me.RadioGroup1.SelectedIndex = 0 Then
                sortDirection = "ASC"
            Else
                sortDirection = "DESC"
            End If
            Dim sqlCon As New SqlClient.SqlConnection(ConnectionString)
            sqlCon.Open()

            ' Both dates become yyyy-MM-dd strings, and CONVERT style 120 cut to 10 characters
            ' gives the same form, so string order matches date order; BETWEEN includes both ends,
            ' so picking the same day in both editors returns that whole day.
            Dim SQLQuery As String = "SELECT * FROM TB_eDIS_PRODUCTION_ORDER_PLAN a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno  where a.parttype='COCKPIT' and CONVERT (VARCHAR(10),a.date_created, 120) between @datefrom And @dateto order by a.id " & sortDirection
            Dim sqlda As New SqlClient.SqlDataAdapter(SQLQuery, sqlCon)
            sqlda.SelectCommand.Parameters.AddWithValue("@datefrom", Format(Me.DateEdit1.DateTime, "yyyy-MM-dd"))
            sqlda.SelectCommand.Parameters.AddWithValue("@dateto", Format(Me.DateEdit2.DateTime, "yyyy-MM-dd"))
            Dim dts As New DataSet
            Try
                sqlda.Fill(dts)
            Finally
                sqlCon.Close()
            End Try
            ' The adapter gives repeated column names from the join a numeric suffix, which is
            ' where id1, model1, partno1 and date_created1 come from.
            GridControl1.DataSource = dts.Tables(0)
            sqlCon.Close()
            GridView1.BestFitColumns()
            ' The count summary on the first column shows the number of rows in the footer when
            ' the footer is visible.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

            ' Must run after binding, since it addresses columns that only exist once the new
            ' table is bound; any error there is shown by the Catch below.
            Call SettingGridview()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The lines are rebuilt on every paint because the visible rows change with scrolling and
    ''' resizing.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)
        UpdateLines(view)
        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line

    End Sub
    ''' <summary>
    ''' Shared between UpdateLines, which fills it, and the Paint handler, which draws it.
    ''' </summary>
    Private lines As New List(Of Rectangle)

    ''' <summary>
    ''' OfType keeps data rows only, so group rows get no line; for a row with Top 40 and Width 800
    ''' the line is a 1-pixel-high, 800-wide rectangle at y 39, just above the row.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim dataRows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim value As DateTime = DateTime.MinValue
        Dim row As GridDataRowInfo
        For i As Integer = 0 To dataRows.Count - 1
            row = dataRows(i)
            lines.Add(New Rectangle(row.Bounds.Left, row.Bounds.Top - 1, row.Bounds.Width, 1))
        Next i
    End Sub

    Private Sub XtraForm17_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.DateEdit1.EditValue = DateTime.Now
        Me.DateEdit2.EditValue = DateTime.Now
        ' The en-US culture makes the MMM month abbreviation show in English whatever the system
        ' culture is; the query formats the dates separately.
        Me.DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        Me.DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        Me.DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

        Me.DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        Me.DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        Me.DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        ' The main form's options are read only once at load, so changing them later does not
        ' affect a form that is already open.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            GridView1.OptionsView.ShowAutoFilterRow = False
        End If


        If frmMain.sColumnAutoWidth.Checked = True Then
            GridView1.OptionsView.ColumnAutoWidth = True
        Else
            GridView1.OptionsView.ColumnAutoWidth = False
        End If


        If frmMain.sShowColumnHeaders.Checked = True Then
            GridView1.OptionsView.ShowColumnHeaders = True
        Else
            GridView1.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            GridView1.OptionsView.ShowFooter = True
        Else
            GridView1.OptionsView.ShowFooter = False
        End If

        ' Delete is available only when the user caption is exactly "ADMINISTRATOR".
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbDelete.Enabled = True
        Else
            sbDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears both columns and data so the next search starts from an empty grid.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub
    Private Sub SettingGridview()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        ' Every field named here must be in the joined result for these settings to succeed.
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("serialno").Caption = "Serial No."
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("status_fgstock").Caption = "Status FGStock"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("id1").Caption = "ID"
        GridView1.Columns("model1").Caption = "Model"
        GridView1.Columns("partno1").Caption = "Part No."
        GridView1.Columns("detail").Caption = "Detail"
        GridView1.Columns("partjis").Caption = "Part No."
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("fontcolor").Caption = "Font Color"
        GridView1.Columns("bgcolor").Caption = "Back Color"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created1").Caption = "Date Created"
        GridView1.Columns("user_edited").Caption = "User Edited"
        GridView1.Columns("parttype").Caption = "Type"

        GridView1.GroupSummary.Clear()

        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("date_created1").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created1").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("date_edited").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_edited").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        ' Hides the duplicate columns from the second table and the audit fields, leaving the plan
        ' columns in view.
        GridView1.Columns("id1").Visible = False
        GridView1.Columns("model1").Visible = False
        GridView1.Columns("partno1").Visible = False
        GridView1.Columns("partjis").Visible = False
        GridView1.Columns("partcode").Visible = False
        GridView1.Columns("fontcolor").Visible = False
        GridView1.Columns("bgcolor").Visible = False
        GridView1.Columns("user_created").Visible = False
        GridView1.Columns("user_edited").Visible = False
        GridView1.Columns("date_created1").Visible = False
        GridView1.Columns("date_edited").Visible = False
        GridView1.Columns("column21").Visible = False

        ' All columns get checked-list filter popups.
        For a = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(a).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
        ' Columns from position 17 onward, in SELECT * order, take their caption from
        ' TB_eDIS_COMPONENT; each column costs one query, and an id with no match gets an empty
        ' caption.
        For b = 17 To GridView1.Columns.Count - 1
            GridView1.Columns(b).Caption = getColumnName(GridView1.Columns(b).FieldName)
        Next
        ' Set after the loop, so date_edited ends up as "Date Edited" even if the loop gave it
        ' another caption.
        GridView1.Columns("date_edited").Caption = "Date Edited"
        GridView1.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Deletes the plan row whose id is typed in txtID after a Yes/No confirmation; an empty ID
    ''' shows a prompt instead, and any error is shown in a message box.
    ''' </summary>
    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            If txtID.Text <> "" Then
                Dim result As DialogResult
                result = XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "confirm", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    Dim sqlconn As New SqlClient.SqlConnection
                    Dim sqlcomm As New SqlClient.SqlCommand
                    Dim da As New SqlClient.SqlDataAdapter
                    Dim ds As New DataSet
                    Try
                        sqlconn.ConnectionString = ConnectionString
                        sqlconn.Open()
                        sqlcomm.Connection = sqlconn
                        sqlcomm.CommandText = "delete from TB_eDIS_PRODUCTION_ORDER_PLAN WHERE id=@id"
                        ' The trimmed text is sent as a parameter, so surrounding spaces do not
                        ' stop a match.
                        sqlcomm.Parameters.AddWithValue("@id", txtID.Text.Trim)
                        sqlcomm.ExecuteNonQuery()
                    Finally
                        sqlconn.Close()
                    End Try
                    txtID.Focus()
                    ' Reruns the search with the current dates and sort, so the deleted row leaves
                    ' the grid; the search exits early when offline.
                    sbSearch.PerformClick()
                End If
            Else
                XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub
    ''' <summary>
    ''' FormName holds this form's name while XtraForm13 is shown as a modal dialog.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
