Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing
Imports System.Collections.Generic
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Public Class XtraForm38
    ''' <summary>
    ''' Per-call tallies filled while GetTable walks the query rows; GetTable writes them to the
    ''' labels and then resets them to zero, so each search counts from scratch.
    ''' </summary>
    Dim deliveredCount As Integer = 0
    Dim pendingCount As Integer = 0
    Dim _CellColorHelper As CellColorHelper
    Public Sub New()
        InitializeComponent()
        _CellColorHelper = New CellColorHelper(GridView1)
    End Sub
    ''' <summary>
    ''' Does nothing while the main form reports Offline. With auto-refresh on, a range wider than 7
    ''' days triggers the Thai message saying data beyond 7 days cannot be viewed, and the dates are
    ''' reset to the last day before the query still runs. Any exception from the query or the
    ''' column setup, such as a null delivery status failing CBool, is shown in a message box.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub
        Try
            If DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime) > 7 And (CheckEdit1.CheckState = CheckState.Checked) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("ไม่สามารถเรียกดูข้อมูล เกิน 7 วัน")
                DateEdit1.EditValue = DateTime.Now.AddDays(-1)
                DateEdit2.EditValue = DateTime.Now
            End If
            GridControl1.DataSource = GetTable()
            ' SettingGridview addresses columns by name, so it must run after the DataSource has
            ' produced them.
            SettingGridview()
            GridView1.Columns("bgcolor").Width = 50
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try

    End Sub
    ''' <summary>
    ''' The dates default to yesterday through now. View options come from frmMain toggles, and the
    ''' font size, sort and auto-refresh choice come from saved settings.
    ''' </summary>
    Private Sub XtraForm8_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = DateTime.Now.AddDays(-1)
        DateEdit2.EditValue = DateTime.Now
        'หลังเลือกเวลามาแเล้ว
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True

        GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        'ShowAutoFilterRow
        If frmMain.sShowAutoFilterRow.Checked = True Then
            GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            GridView1.OptionsView.ShowAutoFilterRow = False
        End If
        'ColumnAutoWidth
        If frmMain.sColumnAutoWidth.Checked = True Then
            GridView1.OptionsView.ColumnAutoWidth = True
        Else
            GridView1.OptionsView.ColumnAutoWidth = False
        End If
        'ShowColumnHeaders
        If frmMain.sShowColumnHeaders.Checked = True Then
            GridView1.OptionsView.ShowColumnHeaders = True
        Else
            GridView1.OptionsView.ShowColumnHeaders = False
        End If
        'ShowFooter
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
        txtFont.Text = My.Settings.myFontSize_8
        GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.BestFitColumns()
        ' Timer1 is turned off here; setting CheckEdit1 to Checked below raises CheckedChanged,
        ' which turns it back on and runs the first search.
        Timer1.Enabled = False
        Me.WindowState = FormWindowState.Maximized
        RadioGroup1.SelectedIndex = CInt(My.Settings.mySort_8)
        If CDbl(My.Settings.myRefresh_8) = 1 Then
            CheckEdit1.CheckState = CheckState.Checked
        Else
            CheckEdit1.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' On every repaint, draws a 1-pixel gray rule over the top edge of each visible data row, on
    ''' top of the grid's own painting.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)

        UpdateLines(view)
        For Each r As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub
    Private lines As New List(Of Rectangle)()

    ''' <summary>
    ''' Rebuilds the rectangles from the view's current layout each time, so rows that scroll or
    ''' resize get correctly placed rules. Each rectangle sits one pixel above the row's Bounds.Top
    ''' and spans the row's full width.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As DateTime = DateTime.MinValue
        For i As Integer = 0 To rows.Count - 1
            Dim row As GridDataRowInfo = rows(i)
            lines.Add(New Rectangle(row.Bounds.Left, row.Bounds.Top - 1, row.Bounds.Width, 1))
        Next
    End Sub
    ''' <summary>
    ''' Copies the query result into a new table that adds a computed timediff column. The column
    ''' order here must match the positional arguments in Rows.Add below, with timediff between
    ''' date_sys and barcode.
    ''' </summary>
    Private Function GetTable() As DataTable
        Dim DS As New DataSet("AddPubs")
        Dim tb1 As DataTable = DS.Tables("TB_SEQ")
        tb1 = New DataTable

        tb1.Columns.Add("id", GetType(String))
        tb1.Columns.Add("delivery_status", GetType(Boolean))
        tb1.Columns.Add("sheetno", GetType(String))
        tb1.Columns.Add("startcsn", GetType(String))
        tb1.Columns.Add("model", GetType(String))
        tb1.Columns.Add("bgcolor", GetType(String))
        tb1.Columns.Add("partno", GetType(String))
        tb1.Columns.Add("reqarrivetime", GetType(String))
        tb1.Columns.Add("date_sys", GetType(Date))
        tb1.Columns.Add("timediff", GetType(String))
        tb1.Columns.Add("barcode", GetType(String))
        tb1.Columns.Add("csn_no", GetType(String))
        tb1.Columns.Add("parttype", GetType(String))
        Dim sort As String
        If RadioGroup1.SelectedIndex = 0 Then
            sort = "ASC"
        Else
            sort = "DESC"
        End If
        Dim conn As New SqlConnection(Connect.ConnectionString)
        conn.Open()
        ' Compares only the yyyy-MM-dd part of date_sys, so both end days are included in full.
        ' Rows are ordered by startcsn, ascending when the first radio option is chosen and
        ' descending otherwise.
        Dim da As New SqlDataAdapter("SELECT id,delivery_status,sheetno,startcsn,model,bgcolor,partno,reqarrivetime,date_sys,barcode,csn_no,parttype FROM TB_eDIS_JIS where parttype='CONSOLE' and CONVERT (VARCHAR(10),date_sys, 120) between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "'order by startcsn " & sort, conn)
        Dim ds1 As New DataSet("Pubs")
        da.FillSchema(ds1, SchemaType.Source, "TB_SEQ")
        da.Fill(ds1, "TB_SEQ")
        conn.Close()
        Dim t1 As DataTable = ds1.Tables("TB_SEQ")
        For Each r1 As DataRow In t1.Rows
            Dim timediff As Object
            ' An undelivered row gets the minutes elapsed since date_sys, measured at query time.
            ' For example, a date_sys of 08:00 with a search at 09:15 gives 75. Delivered rows get
            ' an empty string, which RowCellStyle skips.
            If CBool(r1("delivery_status")) = False Then '0 = ค้างส่ง
                pendingCount += 1
                timediff = DateDiff(DateInterval.Minute, CDate(r1("date_sys")), DateTime.Now)
            Else
                deliveredCount += 1
                timediff = ""
            End If
            tb1.Rows.Add(r1("id"), r1("delivery_status"), r1("sheetno"), r1("startcsn"), r1("model"), r1("bgcolor"), r1("partno"), r1("reqarrivetime"), r1("date_sys"), timediff, r1("barcode"), r1("csn_no"), r1("parttype"))
        Next
        ' With, say, 5 delivered and 3 pending rows, the delivery label shows 5 and the stock
        ' label shows 3.
        lbCountDelivery.Text = CStr(deliveredCount)
        lbCountStock.Text = CStr(pendingCount)
        deliveredCount = 0
        pendingCount = 0
        Return tb1
    End Function

    ''' <summary>
    ''' Paints every delivered row with white text on green. Group and filter rows, which have
    ''' negative handles, are skipped.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim view As GridView = DirectCast(sender, GridView)

        If e.RowHandle < 0 Then
            Return
        End If
        Dim status As Boolean = CBool(view.GetRowCellValue(e.RowHandle, view.Columns("delivery_status")))
        Select Case status
            Case True
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Green
                e.Appearance.BackColor2 = Color.Green
        End Select
    End Sub
    ''' <summary>
    ''' Handles cell-level colors for two columns, bgcolor and timediff.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim view As GridView = DirectCast(sender, GridView)
        Dim val As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("bgcolor")).ToString
        ' The stored text is used as a color name for both the foreground and the background, so
        ' the cell shows a plain swatch with its text blended in.
        If e.Column.FieldName = "bgcolor" Then
            If val <> "" Then
                Dim cname As String
                cname = val
                Dim clr As Color = Color.FromName(cname)
                Dim clr2 As Color = Color.FromName(cname)
                e.Appearance.ForeColor = clr
                e.Appearance.BackColor = clr2
            End If
        End If

        Dim val_change As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("timediff")).ToString
        ' Undelivered wait thresholds: 90 minutes or more is white on red, 60 to 89 is black on
        ' orange, and less is black on white. For example, 75 gives orange and 120 gives red.
        If e.Column.FieldName = "timediff" Then
            If val_change = "" Then
                Return
            End If
            If CInt(val_change) >= 90 Then
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Red
            Else
                If CInt(val_change) < 90 And CInt(val_change) >= 60 Then
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = Color.Orange
                Else
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = Color.White
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Removes both the columns and the data source inside BeginUpdate/EndUpdate so the grid
    ''' redraws once. The next search regenerates the columns from the new table.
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
    ''' <summary>
    ''' Gives captions to the columns generated from GetTable's table and formats date_sys with its
    ''' time. Adds a count summary on the first column (id) and hides csn_no. Each column's filter
    ''' popup becomes a checked list.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("delivery_status").Caption = "Delivery"
        GridView1.Columns("sheetno").Caption = "Sheet No."
        GridView1.Columns("startcsn").Caption = "Start CSN"
        GridView1.Columns("csn_no").Caption = "CSN No."
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("bgcolor").Caption = "Color"
        GridView1.Columns("reqarrivetime").Caption = "Req Arrive Time"
        GridView1.Columns("date_sys").Caption = "Created Date"
        GridView1.Columns("timediff").Caption = "Diff"
        GridView1.Columns("barcode").Caption = "Serial No."
        GridView1.Columns("parttype").Caption = "Type"
        GridView1.Columns("date_sys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_sys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.GroupSummary.Clear()
        GridView1.BestFitColumns()
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        ' Set after BestFitColumns so the swatch column keeps its fixed width instead of the
        ' fitted one.
        GridView1.Columns("bgcolor").Width = 50
        GridView1.Columns("csn_no").Visible = False
        For indexColumn As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(indexColumn).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub
    ''' <summary>
    ''' Reapplies the font size typed in txtFont to rows, header, footer and group footers, then
    ''' saves it as the default. A value that cannot convert to a number throws, which skips the
    ''' save.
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
            GridView1.Columns("bgcolor").Width = 50
            My.Settings.myFontSize_8 = txtFont.Text
            My.Settings.Save()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Going Offline forces the box off and stops here. Turning it on caps the range at the last
    ''' day when it exceeds 7 days, restarts the countdown, saves the choice and searches at once.
    ''' Turning it off stops the timer and saves 0.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        If (CheckEdit1.CheckState = CheckState.Checked) Then
            If (DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime) > 7) Then
                DateEdit1.EditValue = DateTime.Now.AddDays(-1)
                DateEdit2.EditValue = DateTime.Now
            End If
            lbCount.Text = CStr(0)
            Timer1.Enabled = True
            lbCount.BackColor = Color.Green
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_8 = CStr(1)
            My.Settings.Save()
            sbSearch.PerformClick()
        Else
            lbCount.Text = CStr(0)
            Timer1.Enabled = False
            lbCount.BackColor = Color.Red
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_8 = CStr(0)
            My.Settings.Save()
        End If
    End Sub


    ''' <summary>
    ''' lbCount serves as the countdown. Ticks that find it below 29 add one, and the tick that
    ''' finds 29 resets it to 0 and searches, so a refresh runs every 30th tick. Ticks while Offline
    ''' leave the count unchanged.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            If CInt(lbCount.Text) < 29 Then
                lbCount.Text = CStr(CInt(lbCount.Text) + 1)
            Else
                lbCount.Text = CStr(0)
                sbSearch.PerformClick()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Stops the refresh timer so it cannot trigger a search while the form closes.
    ''' </summary>
    Private Sub XtraForm7_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-queries with the new sort order, then saves the index as text, which the Load handler
    ''' reads back with CInt.
    ''' </summary>
    Private Sub RadioGroup1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroup1.SelectedIndexChanged
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub
        sbSearch.PerformClick()
        My.Settings.mySort_8 = CStr(RadioGroup1.SelectedIndex)
        My.Settings.Save()
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors the main form's connection state in lbConnect as a red Offline or green Online
    ''' badge.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If frmMain.btConnect.Caption = "Offline" Then
            lbConnect.Text = "Offline"
            lbConnect.ForeColor = Color.White
            lbConnect.BackColor = Color.Red
        Else
            lbConnect.Text = "Online"
            lbConnect.ForeColor = Color.White
            lbConnect.BackColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the font box applies the size as if sbFont were clicked.
    ''' </summary>
    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        Select Case e.KeyChar
            'Enter Key
            Case ChrW(Keys.Return)
                sbFont.PerformClick()
        End Select
    End Sub
End Class
