' Lets a user choose a date range and sort order, loads matching rows from
' TB_eDIS_FG_SERIAL_REPRINT into a DevExpress grid, then relabels and formats its columns. The
' load handler sets the date masks and copies view options from toggles on frmMain. The search
' handler queries, binds the DataTable, then calls SettingGridview, which depends on the columns
' the query returns. The clear handler drops both columns and data. CellColorHelper keeps per-cell
' background colors keyed by MyGridCell and applies them whenever the view styles a cell.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class XtraForm56
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(Me.GridView1)
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' Searching is skipped while the main form's connect button reads Offline, and the grid
        ' keeps what it already showed.
        If frmMain.btConnect.Caption = "Offline" Then
            Return
        End If
        Dim sort As String
        ' Only the literal ASC or DESC is appended to the SQL text; index 0 gives ascending, any
        ' other index descending.
        If RadioGroup1.SelectedIndex = 0 Then
            sort = "ASC"
        Else
            sort = "DESC"
        End If
        Using cn As New SqlConnection(Connect.ConnectionString)
        cn.Open()
        ' Style 120 renders DATESYS as yyyy-mm-dd text, matching the parameter format, so BETWEEN
        ' compares the date part only and includes both end days; equal pickers return one whole
        ' day.
        Dim sql As String = "SELECT  * FROM TB_eDIS_FG_SERIAL_REPRINT where CONVERT (VARCHAR(10), DATESYS,120) between @DateFrom And @DateTo order by id " & sort
        Dim da As SqlDataAdapter = New SqlDataAdapter(sql, cn)
        da.SelectCommand.Parameters.AddWithValue("@DateFrom", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
        da.SelectCommand.Parameters.AddWithValue("@DateTo", Format(DateEdit2.DateTime, "yyyy-MM-dd"))
        Dim ds As DataSet = New DataSet
        da.Fill(ds)
        GridControl1.DataSource = ds.Tables(0)
        cn.Close()
        End Using
        Me.GridView1.BestFitColumns()
        Me.GridView1.Columns.Item(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        SettingGridview()
    End Sub


    Private Sub XtraForm56_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now
        ' The en-US culture keeps the MMM month abbreviation in English whatever the machine's
        ' regional settings are.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        ' Each view option below mirrors the matching check item on frmMain as it stands when this
        ' form loads; later changes there are not picked up here.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            Me.GridView1.OptionsView.ShowAutoFilterRow = False
        End If

        If frmMain.sColumnAutoWidth.Checked = True Then
            Me.GridView1.OptionsView.ColumnAutoWidth = True
        Else
            Me.GridView1.OptionsView.ColumnAutoWidth = False
        End If

        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            Me.GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If

        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            Me.GridView1.OptionsView.EnableAppearanceOddRow = False
        End If

        If frmMain.sShowColumnHeaders.Checked = True Then
            Me.GridView1.OptionsView.ShowColumnHeaders = True
        Else
            Me.GridView1.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            Me.GridView1.OptionsView.ShowFooter = True
        Else
            Me.GridView1.OptionsView.ShowFooter = False
        End If
    End Sub


    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ' Updates are suspended so clearing causes one redraw, and Finally resumes them even if
        ' clearing throws. Removing the columns lets the next search generate fresh ones from its
        ' own table.
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Columns are looked up by name, so the query must return ID, PARTNO, PARTNAME, SERIALNO,
    ''' REMARK, USERSYS and DATESYS. Best fit runs again because the captions and date format change
    ''' text widths.
    ''' </summary>
    Private Sub SettingGridview()
        Dim gridView As GridView = GridControl1.FocusedView
        Me.GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns.Item("ID").Caption = "ID"
        GridView1.Columns.Item("PARTNO").Caption = "Part No."
        GridView1.Columns.Item("PARTNAME").Caption = "Part Name"
        GridView1.Columns.Item("SERIALNO").Caption = "Serial No."
        GridView1.Columns.Item("REMARK").Caption = "Remark"
        GridView1.Columns.Item("USERSYS").Caption = "User Sys"
        GridView1.Columns.Item("DATESYS").Caption = "Date Sys"
        GridView1.GroupSummary.Clear()
        GridView1.Columns.Item("DATESYS").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns.Item("DATESYS").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        Me.GridView1.BestFitColumns()

        Dim i As Integer
        ' Every column gets a checked-list filter popup, so users can tick several values at once.
        For i = 0 To Me.GridView1.Columns.Count - 1
            Me.GridView1.Columns(i).OptionsFilter.FilterPopupMode =
          DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next i
    End Sub

    Private _CellColorHelper As CellColorHelper

End Class
Public Class CellColorHelper
    ''' <summary>
    ''' Keys compare through MyGridCell's overrides, so setting a color again for the same cell
    ''' replaces the stored one.
    ''' </summary>
    Private colors As Dictionary(Of MyGridCell, Color) = New Dictionary(Of MyGridCell, Color)()
    Private ReadOnly _View As GridView
    Public Sub New(ByVal view As GridView)
        _View = view
        AddHandler _View.RowCellStyle, AddressOf _View_RowCellStyle
    End Sub

    Private Sub _View_RowCellStyle(ByVal sender As Object, ByVal e As RowCellStyleEventArgs)
        Dim clr As Color = Me.GetCellColor(New MyGridCell(e.RowHandle, e.Column))
        ' An empty color means none was set, so the view keeps its normal appearance.
        If clr.IsEmpty Then Return
        e.Appearance.BackColor = clr
    End Sub

    Public Function GetCellColor(ByVal cell As MyGridCell) As Color
        Dim res As Color = Color.Empty
        If colors.TryGetValue(cell, res) Then
            Return res
        Else
            Return Color.Empty
        End If
    End Function

    Public Sub SetCellColor(ByVal rowHandle As Integer, ByVal column As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Color)
        Me.SetCellColor(New MyGridCell(rowHandle, column), value)
    End Sub

    Public Sub SetCellColor(ByVal cell As MyGridCell, ByVal value As Color)
        colors(cell) = value
        ' Repaints only this cell, which raises RowCellStyle and applies the new color.
        _View.RefreshRowCell(cell.RowHandle, cell.Column)
    End Sub
End Class

''' <summary>
''' Row handles are view positions, so a color stays with a position rather than a data row when
''' sorting or filtering changes.
''' </summary>
Public Class MyGridCell
    Inherits GridCell
    Public Sub New(ByVal rowHandle As Integer, ByVal column As DevExpress.XtraGrid.Columns.GridColumn)
        MyBase.New(rowHandle, column)
    End Sub

    Public Overrides Function GetHashCode() As Integer
        ' Integer.GetHashCode returns the value itself, so row handle 3 hashes to the column's
        ' hash plus 3.
        Return Column.GetHashCode() + RowHandle.GetHashCode()
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Objects that are not GridCell reach the base comparison as Nothing.
        Return MyBase.Equals(TryCast(obj, GridCell))
    End Function
End Class
