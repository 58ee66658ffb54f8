' Lets the user search console component usage records in SQL Server by a creation-date range and
' show them in a DevExpress grid. On load, both dates default to today and grid view options are
' copied from toggles on the main form. A search clears the grid, runs a parameterised query,
' binds the result, and then sets captions and formats on the generated columns. Each time the
' grid paints, a gray separator line is drawn above every visible data row. GetSerial runs a
' separate scalar lookup by ID.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports System.Linq
Imports System.Globalization
Imports System.Data.SqlClient
Imports DevExpress.LookAndFeel

Public Class XtraForm42
    ''' <summary>
    ''' Created after InitializeComponent because GridView1 only exists once the designer code has
    ''' run.
    ''' </summary>
    Dim _CellColorHelper As CellColorHelper

    Sub New()
        InitializeComponent()
        _CellColorHelper = New CellColorHelper(GridView1)
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' When the main form's connect button reads "Offline", the search quietly does nothing and
        ' shows no message.
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If


        Try

            ' Old columns are removed along with the data source, so the new table's columns are
            ' generated fresh. The BeginUpdate/EndUpdate pair batches these changes into a single
            ' redraw.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()
            End Try



            ' Only "ASC" or "DESC" is ever joined into the SQL text: index 0 gives ascending, and
            ' any other index gives descending.
            Dim sortDirection As String
            If RadioGroup1.SelectedIndex = 0 Then
                sortDirection = "ASC"
            Else
                sortDirection = "DESC"
            End If
            Using conn As New SqlConnection(Connect.ConnectionString)
            conn.Open()
            Dim sqlText As String
            ' Style 120 cut to VARCHAR(10) turns date_created into text like yyyy-mm-dd, so the
            ' BETWEEN compares whole days and includes both ends. With both dates set to today,
            ' every row created today matches, whatever its time.
            sqlText = "SELECT  * FROM TB_eDIS_USE_COMPONENT a where a.parttype='CONSOLE' " & _
                  " and CONVERT (VARCHAR(10),a.date_created, 120) between @StartDate And @EndDate " & _
                  "order by a.id " & sortDirection
            Dim da As New SqlDataAdapter(sqlText, conn)
            ' The "yyyy-MM-dd" format matches the style 120 text, so string order here is the same
            ' as date order.
            da.SelectCommand.Parameters.AddWithValue("@StartDate", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@EndDate", Format(DateEdit2.DateTime, "yyyy-MM-dd"))
            Dim ds As New DataSet()
            da.Fill(ds)
            GridControl1.DataSource = ds.Tables(0)
            conn.Close()
            End Using

            GridView1.BestFitColumns()
            ' Adds a row count on the first column, which is visible when the footer is switched
            ' on.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            ' Must run after binding, because it looks up columns by field name in the table just
            ' loaded. A missing name makes its caption assignment fail, and the Catch below
            ' reports that error.
            SettingGridview()


        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub

    Dim lines As New List(Of Rectangle)()

    ''' <summary>
    ''' This runs after the grid has drawn itself, so the rectangles are painted on top of the rows.
    ''' </summary>
    Private Sub gridControl1_Paint(sender As Object, e As PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)
        UpdateLines(view)
        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line
    End Sub


    ''' <summary>
    ''' Builds one 1-pixel-high rectangle just above each visible data row. A row with Top=40 and
    ''' Width=500 gives a rectangle at y=39, 500 wide and 1 high. Group rows are left out by the
    ''' OfType filter.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()

        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rowsInfo As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim prevValue As DateTime = DateTime.MinValue
        For i As Integer = 0 To rowsInfo.Count - 1
            Dim ri As GridDataRowInfo = rowsInfo(i)
            lines.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    Private Sub XtraForm30_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = Windows.Forms.FormWindowState.Maximized

        ' Both dates default to today, so the first search returns today's records.
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now

        With DateEdit1.Properties
            ' Uses the en-US culture so that the MMM part shows English month abbreviations
            ' whatever the machine's culture.
            .Mask.Culture = New CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With
        With DateEdit2.Properties
            .Mask.Culture = New CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With


        GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
        ' These toggles are read only once, at load. Later changes on the main form do not reach
        ' this grid while it stays open.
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

        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If

        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            GridView1.OptionsView.EnableAppearanceOddRow = False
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
    End Sub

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
        Dim view As GridView = GridControl1.FocusedView
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("serial").Caption = "Serial No."
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partfg").Caption = "FG Part"
        GridView1.Columns("partcomponent").Caption = "Component Part"
        GridView1.Columns("qtycomponent").Caption = "Component Qty"
        GridView1.Columns("weekno").Caption = "Week No."
        GridView1.Columns("month").Caption = "Month"
        GridView1.Columns("year").Caption = "Year"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.GroupSummary.Clear()
        ' date_created is shown with its time of day, even though the search itself filters by
        ' whole days.
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        For i As Integer = 0 To GridView1.Columns.Count - 1
            ' Gives every column a checked-list filter popup.
            GridView1.Columns(i).OptionsFilter.FilterPopupMode =
             Columns.FilterPopupMode.CheckedList
        Next

        GridView1.BestFitColumns()
    End Sub
    ''' <summary>
    ''' Returns serialno for the given ID through ExecuteScalar, which yields the first column of
    ''' the first row.
    ''' </summary>
    Public Function GetSerial(ByVal ID As Integer) As String
        Dim DB_Connect_SQL As New SqlConnection()
        DB_Connect_SQL.ConnectionString = Connect.ConnectionString
        Dim Str_SQL As String
        Str_SQL = "select serialno from TB_eDIS_PRODUCTION_ORDER_PLAN where  ID=@ID"
        Dim MySQLcommand As SqlCommand = New SqlCommand(Str_SQL, DB_Connect_SQL)
        MySQLcommand.Parameters.AddWithValue("@ID", CStr(ID))
        Dim xout As Object
        ' Opened before the Try, so if opening fails there is nothing to close. Once open, the
        ' Finally closes the connection even if the query throws.
        DB_Connect_SQL.Open()
        Try
            xout = MySQLcommand.ExecuteScalar()
        Finally
            DB_Connect_SQL.Close()
        End Try
        Return xout
    End Function

End Class
