' Shows a maximized DevExpress grid of COCKPIT production-plan rows whose status_fgstock is 0,
' left-joined to master data, and keeps it refreshed. Load copies view toggles from frmMain and
' the saved font size, then restores the auto-refresh checkbox, whose handler loads the data once
' and starts Timer1. Timer1 reloads on every fifth tick, using lbCount as the counter. After each
' load SettingGridview sets captions and visibility, taking captions from position 17 on from
' TB_eDIS_COMPONENT through getColumnName. Paint draws gray separators between data rows,
' RowCellStyle colors the partno1 cell from per-row color names, and Timer2 shows the connection
' state from frmMain.
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Data.SqlClient

Public Class XtraForm16
    Dim i1 As Integer = 0
    Dim i2 As Integer = 0
    Public Sub New()

        InitializeComponent()

        ' Created after InitializeComponent so GridView1 already exists when it is passed in.
        _CellColorHelper = New CellColorHelper(Me.GridView1)
    End Sub
    Dim _CellColorHelper As CellColorHelper

    Private Sub XtraForm16_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
        ' Each view option copies a frmMain toggle once at load; later changes on frmMain do not
        ' reach this form.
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
        GridView1.OptionsView.ShowIndicator = False
        GridView1.FocusRectStyle = DrawFocusRectStyle.None
        GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView1.OptionsSelection.EnableAppearanceHideSelection = False
        ' One saved size drives row, header, footer and group-footer fonts so they scale together;
        ' the stored text must parse as a number for Convert.ToSingle.
        txtFont.Text = My.Settings.myFontSize_16

        GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView1.BestFitColumns()
        Timer1.Enabled = False
        ' CInt("1") gives CheckState.Checked. If the state changes, CheckedChanged runs and loads
        ' the data and starts Timer1, which is disabled just before so it only starts through that
        ' handler. A stored "0" on an unchecked box raises no event, so nothing loads.
        CheckEdit1.CheckState = CInt(My.Settings.myRefresh_16)
        Me.WindowState = FormWindowState.Maximized
    End Sub
    Dim lines As New List(Of Rectangle)

    ''' <summary>
    ''' The handler runs after the grid has drawn itself, so the rectangles rebuilt here are painted
    ''' on top of the rows on every repaint.
    ''' </summary>
    Private Sub gridControl1_Paint(sender As Object, e As PaintEventArgs) Handles GridControl1.Paint
        Dim gc As GridControl = CType(sender, GridControl)

        Dim gv As GridView = CType(gc.MainView, GridView)
        UpdateLines(gv)
        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line
    End Sub

    ''' <summary>
    ''' Rebuilds the separators from the rows currently on screen: each data row gets a rectangle
    ''' one pixel high, one pixel above its top and as wide as the row. A row at Left 0, Top 40,
    ''' Width 800 gives Rectangle(0, 39, 800, 1).
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim info As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        ' OfType keeps only data-row entries, so group rows get no separator.
        Dim rowsInfo As List(Of GridDataRowInfo) = info.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim prevItem As DateTime = Date.MinValue


        For i As Integer = 0 To rowsInfo.Count - 1
            Dim dc As GridDataRowInfo = rowsInfo(i)
            lines.Add(New Rectangle(dc.Bounds.Left, dc.Bounds.Top - 1, dc.Bounds.Width, 1))
        Next i

    End Sub
    ''' <summary>
    ''' Returns columnname from the first matching row, or an empty string when no row matches or
    ''' the lookup throws.
    ''' </summary>
    Private Function getColumnName(ByVal name As String) As String
        Dim dr As SqlDataReader = Nothing
        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = Connect.ConnectionString
            cn.Open()
            Dim sql As String = "select * from TB_eDIS_COMPONENT where columnid=@columnid"
            Dim cmd As New SqlCommand(sql, cn)
            ' The grid column's field name is the lookup key, passed as a parameter.
            cmd.Parameters.AddWithValue("@columnid", name)
            dr = cmd.ExecuteReader
            ' The first Read returns at once, so at most one row is used even when several match.
            If dr.HasRows Then
                While dr.Read
                    Dim columnName As String = CStr(dr("columnname"))
                    dr.Close()
                    cn.Close()
                    Return columnName
                End While
            Else
                dr.Close()
                cn.Close()
                Return ""
            End If
            dr.Close()
            cn.Close()
        Catch ex As Exception
            Return ""
        Finally
            ' Finally also runs after each Return above; closing an already closed reader or
            ' connection has no effect.
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Runs for every cell, but only partno1 is styled, using the row's hidden fontcolor and
    ''' bgcolor texts as .NET color names. For example, bgcolor "Yellow" with fontcolor "Black"
    ''' gives black on yellow. An empty bgcolor, as with a plan row that has no master match, leaves
    ''' the cell unstyled even if fontcolor is set.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim currentView As GridView = CType(sender, GridView)
        Dim fontName As String = currentView.GetRowCellDisplayText(e.RowHandle, currentView.Columns("fontcolor")).ToString
        Dim bgName As String = currentView.GetRowCellDisplayText(e.RowHandle, currentView.Columns("bgcolor")).ToString

        If e.Column.FieldName = "partno1" Then
            If bgName <> "" Then
                e.Appearance.ForeColor = System.Drawing.Color.FromName(fontName)
                e.Appearance.BackColor = System.Drawing.Color.FromName(bgName)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Called after each DataSource assignment. Every name used must exist in the loaded table,
    ''' because Columns(name) returns Nothing otherwise. Fill names a duplicated join column with a
    ''' numeric suffix, so id1, model1, partno1 and date_created1 are the master table's copies.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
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
        GridView1.Columns("partjis").Caption = "Part JIS"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("fontcolor").Caption = "Font Color"
        GridView1.Columns("bgcolor").Caption = "Back Color"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created1").Caption = "Date Created"
        GridView1.Columns("user_edited").Caption = "User Edited"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("date_edited").Caption = "Date Edited"
        GridView1.Columns("date_created1").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created1").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"



        GridView1.Columns("status_fgstock").Visible = False
        GridView1.Columns("serialno").Visible = False
        GridView1.Columns("detail").Visible = False
        GridView1.Columns("id1").Visible = False
        GridView1.Columns("id1").Visible = False
        GridView1.Columns("model").Visible = False
        GridView1.Columns("partno").Visible = False
        GridView1.Columns("partjis").Visible = False
        GridView1.Columns("partcode").Visible = False
        GridView1.Columns("fontcolor").Visible = False
        GridView1.Columns("bgcolor").Visible = False
        GridView1.Columns("user_created").Visible = False
        GridView1.Columns("date_created1").Visible = False
        GridView1.Columns("parttype1").Visible = False
        GridView1.Columns("user_edited").Visible = False
        GridView1.Columns("date_edited").Visible = False
        GridView1.GroupSummary.Clear()
        ' Count summary on the first column; it appears in the footer when ShowFooter is on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        For i1 As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i1).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
        ' Columns are read by position in the current order, which follows the SELECT * order.
        ' Each column costs one database query per reload. A field with no matching component row
        ' gets an empty caption.
        For i As Integer = 17 To GridView1.Columns.Count - 1
            GridView1.Columns(i).Caption = getColumnName(GridView1.Columns(i).FieldName)
        Next
        GridView1.Columns("column21").Visible = False
        GridView1.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Reapplies the font from txtFont and saves it. Non-numeric text makes Convert.ToSingle throw
    ''' at the first font, so fonts stay unchanged and nothing is saved. Only the view flags set
    ''' before that point are applied.
    ''' </summary>
    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        Try
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()
            ' Set after BestFitColumns so this fixed width is not overwritten.
            GridView1.Columns("bgcolor").Width = 50
            My.Settings.myFontSize_16 = txtFont.Text
            My.Settings.Save()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        ' While frmMain's button reads Offline, the box is forced unchecked and nothing loads. The
        ' nested CheckedChanged this raises also takes this branch and exits.
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        If CheckEdit1.CheckState = CheckState.Checked Then
            ' Resets the counter that Timer1 advances toward the next reload.
            lbCount.Text = CStr(0)
            Timer1.Enabled = True
            lbCount.BackColor = System.Drawing.Color.Green
            lbCount.ForeColor = System.Drawing.Color.White
            ' The saved "1" or "0" is what Load reads back at startup.
            My.Settings.myRefresh_16 = CStr(1)
            My.Settings.Save()
            Dim con As New SqlConnection(Connect.ConnectionString)
            Try
            con.Open()
            ' The LEFT JOIN keeps plan rows that have no master row; their master fields come back
            ' as nulls.
            Dim sql As String = "SELECT *" & vbCrLf &
                "FROM" & vbCrLf &
                "  TB_eDIS_PRODUCTION_ORDER_PLAN a" & vbCrLf &
                "  LEFT OUTER JOIN TB_eDIS_MASTER  b ON (a.partno = b.partno)" & vbCrLf &
                "WHERE a.parttype='COCKPIT' and " & vbCrLf &
                "  a.status_fgstock = 0" & vbCrLf &
                "ORDER BY" & vbCrLf &
                "  a.id"
            Dim da As New SqlDataAdapter(sql, con)
            Dim ds As New DataSet
            da.Fill(ds)
            GridControl1.DataSource = ds.Tables(0)
            con.Close()
            ' An error here, including a missing column name, is shown in a message box, unlike
            ' the silent timer path.
            SettingGridview()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                con.Close()
            End Try
        Else
            lbCount.Text = CStr(0)
            Timer1.Enabled = False
            lbCount.BackColor = System.Drawing.Color.Red
            lbCount.ForeColor = System.Drawing.Color.White
            My.Settings.myRefresh_16 = CStr(0)
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' The counter goes 0→1→2→3→4 on the first four ticks. The fifth tick sees 4, resets it to 0
    ''' and reloads, so one reload happens per five ticks. While Offline the counter stays where it
    ''' is.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            ' Val returns 0 for non-numeric text, so odd label text restarts the count instead of
            ' throwing.
            If Val(lbCount.Text) < 4 Then
                lbCount.Text = CStr(Val(lbCount.Text) + 1)
            Else
                lbCount.Text = CStr(0)
                Dim con As New SqlConnection(Connect.ConnectionString)
                Try
                con.Open()
                Dim sql As String = "SELECT *" & vbCrLf &
                    "FROM" & vbCrLf &
                    "  TB_eDIS_PRODUCTION_ORDER_PLAN a" & vbCrLf &
                    "  LEFT OUTER JOIN TB_eDIS_MASTER  b ON (a.partno = b.partno)" & vbCrLf &
                    "WHERE a.parttype='COCKPIT' and " & vbCrLf &
                    "  a.status_fgstock = 0 " & vbCrLf &
                    "ORDER BY" & vbCrLf &
                    "  a.id asc"
                Dim da As New SqlDataAdapter(sql, con)
                Dim ds As New DataSet
                da.Fill(ds)
                GridControl1.DataSource = ds.Tables(0)
                con.Close()
                SettingGridview()
                Finally
                    con.Close()
                End Try
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub XtraForm16_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stops reloads from firing while the form is closing.
        Timer1.Enabled = False
    End Sub

    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        Select Case e.KeyChar
            ' Enter in the size box applies the font just as the button does.
            Case ChrW(Keys.Return)
                sbFont.PerformClick()
                Return
        End Select
    End Sub
    ''' <summary>
    ''' Only the exact caption "Offline" counts as offline; any other caption is shown as Online.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If frmMain.btConnect.Caption = "Offline" Then
            lbConnect.Text = "Offline"
            lbConnect.ForeColor = System.Drawing.Color.White
            lbConnect.BackColor = System.Drawing.Color.Red
        Else
            lbConnect.Text = "Online"
            lbConnect.ForeColor = System.Drawing.Color.White
            lbConnect.BackColor = System.Drawing.Color.Green
        End If
    End Sub
End Class
