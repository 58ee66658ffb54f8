' Loads records from TB_eDIS_USE_COMPONENT whose part type is COCKPIT for a chosen date range and
' shows them in a DevExpress grid. Search clears the grid, fills a DataSet from a parameterized
' query whose sort direction comes from a radio group, then SettingGridview sets captions, formats
' and filter modes. On every paint, UpdateLines rebuilds the shared lines list with a thin
' rectangle above each visible data row, and the Paint handler fills those rectangles gray. Load
' sets the date masks and copies view options from toggles on frmMain, and GetSerial looks up one
' serial number by ID.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Globalization
Imports DevExpress.Utils
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Linq
Imports DevExpress.Utils.Drawing
Public Class XtraForm30
    Private _CellColorHelper As CellColorHelper
    ''' <summary>
    ''' Holds one-pixel-high separator rectangles in grid coordinates; it is emptied and refilled by
    ''' UpdateLines on each paint, then drawn by the Paint handler.
    ''' </summary>
    Private lines As New List(Of Rectangle)
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(Me.GridView1)
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' When the main form's connect button reads "Offline", the search does nothing and the
        ' grid keeps its current contents.
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Try
            ' Columns are cleared along with the data source so that the grid generates columns
            ' afresh from the new result set; BeginUpdate/EndUpdate makes the grid redraw once.
            Me.GridControl1.BeginUpdate()
            Try
                Me.GridView1.Columns.Clear()
                Me.GridControl1.DataSource = Nothing
            Finally
                Me.GridControl1.EndUpdate()
            End Try
            Dim sortDirection As String
            Dim sql As String
            ' Index 0 gives ascending order and any other index gives descending. The direction is
            ' joined into the SQL text because ORDER BY cannot take a parameter, and it can only
            ' be one of these two literals.
            If RadioGroup1.SelectedIndex = 0 Then
                sortDirection = "ASC"
            Else
                sortDirection = "DESC"
            End If
            Using cn As New SqlConnection(Connect.ConnectionString)
            cn.Open()
            ' CONVERT style 120 yields 'yyyy-mm-dd hh:mi:ss', and VARCHAR(10) keeps just the date
            ' part, so BETWEEN compares day strings inclusively; a row created late on the DateTo
            ' day still matches.
            sql = "SELECT  * FROM TB_eDIS_USE_COMPONENT a where a.parttype='COCKPIT' and CONVERT (VARCHAR(10),a.date_created, 120) between @DateFrom And @DateTo order by a.id " & sortDirection

            Dim da As New SqlDataAdapter(sql, cn)
            ' Both bounds are formatted as yyyy-MM-dd to match the converted column text, so any
            ' time of day in the pickers is dropped.
            da.SelectCommand.Parameters.AddWithValue("@DateFrom", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@DateTo", Format(DateEdit2.DateTime, "yyyy-MM-dd"))

            Dim ds As New DataSet()
            da.Fill(ds)
            Me.GridControl1.DataSource = ds.Tables(0)
            cn.Close()
            End Using

            Me.GridView1.BestFitColumns()
            ' A count of rows is placed on the first column and appears in the footer when
            ' ShowFooter is on.
            Me.GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            SettingGridview()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub

    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint

        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)

        ' The lines are recomputed on every paint so that they follow scrolling, resizing and
        ' regrouping.
        UpdateLines(view)

        For Each item In lines
            e.Graphics.FillRectangle(Brushes.Gray, item)
        Next

    End Sub
    Private Sub UpdateLines(ByVal view As GridView)

        lines.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        ' RowsInfo covers only rows currently laid out on screen, and OfType drops group rows, so
        ' separators appear only above visible data rows.
        Dim dataRows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim prevGroupDate As DateTime = DateTime.MinValue
        Dim drow As GridDataRowInfo

        For i = 0 To dataRows.Count - 1
            drow = dataRows(i)
            ' A row with Bounds.Top 40 gets a line at y 39, one pixel high and as wide as the row.
            lines.Add(New Rectangle(drow.Bounds.Left, drow.Bounds.Top - 1, drow.Bounds.Width, 1))
        Next

    End Sub

    Private Sub XtraForm30_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' Both pickers default to now, so an immediate search covers today's records.
        Me.DateEdit1.EditValue = System.DateTime.Now
        Me.DateEdit2.EditValue = System.DateTime.Now
        ' The en-US culture keeps the MMM month abbreviations in English whatever the system
        ' culture is.
        Me.DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        Me.DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        Me.DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        Me.DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        Me.DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways

        ' These view options are read from frmMain's toggles only here, when the form loads.
        If frmMain.sShowAutoFilterRow.Checked Then
            Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            Me.GridView1.OptionsView.ShowAutoFilterRow = False
        End If
        If frmMain.sColumnAutoWidth.Checked Then
            Me.GridView1.OptionsView.ColumnAutoWidth = True
        Else
            Me.GridView1.OptionsView.ColumnAutoWidth = False
        End If
        If frmMain.sEnableAppearanceEvenRow.Checked Then
            Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            Me.GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If
        If frmMain.sEnableAppearanceOddRow.Checked Then
            Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            Me.GridView1.OptionsView.EnableAppearanceOddRow = False
        End If

        If frmMain.sShowColumnHeaders.Checked Then
            Me.GridView1.OptionsView.ShowColumnHeaders = True
        Else
            Me.GridView1.OptionsView.ShowColumnHeaders = False
        End If
        If frmMain.sShowFooter.Checked Then
            Me.GridView1.OptionsView.ShowFooter = True
        Else
            Me.GridView1.OptionsView.ShowFooter = False
        End If

    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Me.GridControl1.BeginUpdate()
        Try
            Me.GridView1.Columns.Clear()
            Me.GridControl1.DataSource = Nothing
        Finally
            Me.GridControl1.EndUpdate()
        End Try
    End Sub
    Private Sub SettingGridview()
        Dim currentView As GridView = CType(Me.GridControl1.FocusedView, GridView)
        Me.GridView1.OptionsFind.AlwaysVisible = False
        Me.GridView1.ExpandAllGroups()
        ' Columns are looked up by field name, so the query must return these fields; otherwise an
        ' exception reaches the search handler.
        Me.GridView1.Columns("id").Caption = "ID"
        Me.GridView1.Columns("serial").Caption = "Serial No."
        Me.GridView1.Columns("model").Caption = "Model"
        Me.GridView1.Columns("partfg").Caption = "FG Part"
        Me.GridView1.Columns("partcomponent").Caption = "Component Part"
        Me.GridView1.Columns("qtycomponent").Caption = "Component Qty"
        Me.GridView1.Columns("weekno").Caption = "Week No."
        Me.GridView1.Columns("month").Caption = "Month"
        Me.GridView1.Columns("year").Caption = "Year"
        Me.GridView1.Columns("date_created").Caption = "Date Created"

        ' Clearing group summaries on each search keeps them from piling up.
        Me.GridView1.GroupSummary.Clear()

        Me.GridView1.Columns("date_created").DisplayFormat.FormatType = FormatType.DateTime
        Me.GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        For i As Integer = 0 To Me.GridView1.Columns.Count - 1
            ' Each column's filter dropdown shows a plain list of values.
            Me.GridView1.Columns.Item(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.List
        Next

        ' Best fit runs again because the new captions can be wider than the field names.
        Me.GridView1.BestFitColumns()
    End Sub
    ''' <summary>
    ''' Opens its own connection for a single scalar query, and the Finally block closes it even
    ''' when the query throws.
    ''' </summary>
    Public Function GetSerial(ID As Integer) As String
        Dim cn As New SqlConnection
        cn.ConnectionString = Connect.ConnectionString
        Dim sql As String = "select serialno from TB_eDIS_PRODUCTION_ORDER_PLAN where  ID=@ID"
        Dim cm2 As New SqlCommand(sql, cn)
        cm2.Parameters.AddWithValue("@ID", ID)
        Dim s_Result As Object
        cn.Open()
        Try
            s_Result = cm2.ExecuteScalar
        Finally
            cn.Close()
        End Try
        Return CStr(s_Result)
    End Function
End Class
