' Shows four grids for cockpit parts and records scanned serial numbers. The grids are the open
' production order plan, the JIS rows for a date range, the undelivered FG stock counts and a
' production guide line. A scan in txtSN is first checked against the order plan for an exact
' duplicate. Then getMaster is tried with the first 4 to 8 characters of the serial, and the scan
' is inserted using the model, partno and parttype fields that getMaster has just filled. After
' that, GetUSEComponent writes one usage row for each bill-of-material component. Timer1 reruns
' the search every 30 ticks while auto-refresh is on, Timer3 rebuilds the guide line grid, and
' Timer2 copies the main form's connection state. Every database action first checks whether the
' main form's connect button caption reads "Offline".
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraGrid
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing.Design
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Data.OleDb
Public Class XtraForm7
    ''' <summary>
    ''' GetTable3 adds to these counters once per JIS row and sets them back to zero after it writes
    ''' them to the count labels.
    ''' </summary>
    Dim deliveredCount As Integer = 0
    Dim pendingCount As Integer = 0
    ''' <summary>
    ''' Created in the constructor for GridView3; sbSearch_Click uses it to colour startcsn cells
    ''' where the CSN sequence breaks.
    ''' </summary>
    Dim _CellColorHelper As CellColorHelper
    Dim AdddsPubs As DataSet = New DataSet("AddPubs")
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")
    ''' <summary>
    ''' getMaster fills these fields when a part code matches and sets them to Nothing when none
    ''' does. txtSN_KeyPress and GetUSEComponent then read model, partno and parttype, so getMaster
    ''' must succeed just before either of them runs.
    ''' </summary>
    Dim model, partno, Codepart, detail, parttype, tid As String
    Dim tTrim_on, tT_on As String
    Dim tFlag, tPrint As Boolean
    Dim tDate As Date
    Dim tempMax As Integer
    Dim id As Integer = 0
    ''' <summary>
    ''' Each list holds the one-pixel separator strips for one grid: lines1 for GridControl1, lines4
    ''' for GridControl4, lines for GridControl3 and lines2 for GridControl2. Every paint rebuilds
    ''' the list.
    ''' </summary>
    Dim lines1 As New List(Of Rectangle)()
    Dim lines4 As New List(Of Rectangle)()
    Dim lines As New List(Of Rectangle)()
    Dim lines2 As New List(Of Rectangle)()
    ''' <summary>
    ''' The helper is built after InitializeComponent because GridView3 exists only once the
    ''' designer code has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(GridView3)

    End Sub

    ''' <summary>
    ''' Reloads the plan, JIS and FG stock grids, then marks startcsn cells whose CSN number does
    ''' not follow on from the row above.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' The offline check compares the main form's button caption, so no query runs while it
        ' reads "Offline".
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Try
            ' DateDiff counts calendar-day boundaries, so 1st to 10th gives 9 and is rejected when
            ' auto-refresh is on. The range is then reset to yesterday and today, and the search
            ' continues with those dates instead of stopping.
            If (DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime)) > 7 And CheckEdit1.CheckState = CheckState.Checked Then
                XtraMessageBox.Show("ไม่สามารถเรียกดูข้อมูล เกิน 7 วัน")
                DateEdit1.EditValue = Date.Now.AddDays(-1)
                DateEdit2.EditValue = Date.Now
            End If

            ' Each grid is bound before its SettingGridview call because those calls look up
            ' columns by field name. GetTable3 also updates the delivered and pending count
            ' labels.
            GridControl1.DataSource = GetTable1()
            SettingGridview1()
            GridControl3.DataSource = GetTable3()
            SettingGridview3()
            GridControl2.DataSource = GetTable2()
            SettingGridview2()
            GridView3.Columns("bgcolor").Width = 50
            'Start CSN
            If RadioGroup1.SelectedIndex = 0 Then
                For index1 As Integer = 0 To GridView3.RowCount - 1
                    ' csn_no is a string column; CInt of an empty or non-numeric value throws and
                    ' is reported by the Catch below.
                    Dim currentvalue1 As Integer = CInt(GridView3.GetRowCellValue(index1, "csn_no"))
                    If index1 = 0 Then
                        If currentvalue1 = currentvalue1 Then
                        End If
                    Else
                        ' GetRowCellValue returns an Object holding text, so the late-bound "+ 1"
                        ' converts it to a number first: "102" + 1 gives 103.
                        Dim previousvalue1 As Integer = GridView3.GetRowCellValue(index1 - 1, "csn_no") + 1
                        If currentvalue1 <> previousvalue1 Then
                            _CellColorHelper.SetCellColor(index1, GridView3.Columns("startcsn"), Color.Red)
                        Else
                            _CellColorHelper.SetCellColor(index1, GridView3.Columns("startcsn"), Color.Transparent)
                        End If
                    End If

                Next
            Else
                ' Descending order, so each row should be one less than the row above. For
                ' example, 105, 104, 102 turns the third cell red because 103 was expected.
                For index2 As Integer = 0 To GridView3.RowCount - 1
                    Dim currentvalue2 As Integer = CInt(GridView3.GetRowCellValue(index2, "csn_no"))
                    If index2 = 0 Then
                        If currentvalue2 = currentvalue2 Then
                        End If
                    Else
                        Dim previousvalue2 As Integer = GridView3.GetRowCellValue(index2 - 1, "csn_no") - 1
                        If currentvalue2 <> previousvalue2 Then
                            _CellColorHelper.SetCellColor(index2, GridView3.Columns("startcsn"), Color.Red)
                        Else
                            _CellColorHelper.SetCellColor(index2, GridView3.Columns("startcsn"), Color.Transparent)
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            ' Any query, conversion or column-lookup error ends up here. Grids that were already
            ' rebound before the error keep their new data.
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Sets up date editors, view options, fonts and saved preferences. Only the production order
    ''' plan grid is loaded here; the other grids fill on the first search.
    ''' </summary>
    Private Sub XtraForm7_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = Date.Now.AddDays(-1)
        DateEdit2.EditValue = Date.Now
        ' en-US makes the MMM part of dd-MMM-yyyy show English month abbreviations whatever the
        ' machine culture is.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True

        GridView2.OptionsView.ShowIndicator = False
        GridView2.FocusRectStyle = DrawFocusRectStyle.None
        GridView2.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView2.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView2.OptionsSelection.EnableAppearanceHideSelection = False

        ' These three view options copy the toggles on the main form as they are at load time;
        ' later changes there are not picked up by this form.
        If frmMain.sColumnAutoWidth.Checked = True Then
            GridView3.OptionsView.ColumnAutoWidth = True
        Else
            GridView3.OptionsView.ColumnAutoWidth = False
        End If
        If frmMain.sShowColumnHeaders.Checked = True Then
            GridView3.OptionsView.ShowColumnHeaders = True
        Else
            GridView3.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            GridView3.OptionsView.ShowFooter = True
        Else
            GridView3.OptionsView.ShowFooter = False
        End If

        GridView3.OptionsView.ShowIndicator = False

        'Setting Font Size
        txtFont.Text = My.Settings.myFontSize_7
        GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.BestFitColumns()

        GridView3.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.BestFitColumns()

        GridView2.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.BestFitColumns()

        GridView4.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.BestFitColumns()
        ' Timer1 is stopped first. If the RadioGroup1 or CheckEdit1 assignments below change a
        ' value, their changed handlers run. Those handlers can start a search, and when the saved
        ' auto-refresh flag is 1 they enable Timer1.
        Timer1.Enabled = False
        ' My.Settings.mySort_7 holds the RadioGroup1 index; 0 sorts startcsn ascending and any
        ' other index sorts descending.
        RadioGroup1.SelectedIndex = My.Settings.mySort_7
        If My.Settings.myRefresh_7 = 1 Then
            CheckEdit1.CheckState = CheckState.Checked
        Else
            CheckEdit1.CheckState = CheckState.Unchecked
        End If

        GridView1.OptionsView.ShowViewCaption = True
        GridView1.ViewCaption = "PRODUCTION ORDER PLAN"
        GridView1.Appearance.ViewCaption.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView3.OptionsView.ShowViewCaption = True
        GridView3.ViewCaption = "JIS DATA"
        GridView3.Appearance.ViewCaption.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView2.OptionsView.ShowViewCaption = True
        GridView2.ViewCaption = "FG STOCK"
        GridView2.Appearance.ViewCaption.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView4.OptionsView.ShowViewCaption = True
        GridView4.ViewCaption = "PRODUCTION GUIDE LINE"
        GridView4.Appearance.ViewCaption.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView4.OptionsView.ShowIndicator = False
        GridView4.FocusRectStyle = DrawFocusRectStyle.None
        GridView4.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView4.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView4.OptionsSelection.EnableAppearanceHideSelection = False

        ' txtSN gets the focus so that scanner input goes straight to the serial box; txtSN_Leave
        ' keeps it there.
        txtSN.Focus()

        GridControl1.DataSource = GetTable1()
        SettingGridview1()

    End Sub
    ''' <summary>
    ''' After the grid paints itself, this handler draws a gray one-pixel line along the top edge of
    ''' every visible data row.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)

        UpdateLines1(view)
        For Each r As Rectangle In lines1
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub
    ''' <summary>
    ''' RowsInfo covers only rows currently on screen, and OfType keeps data rows and drops group
    ''' rows. Each strip sits one pixel above the row's top edge and spans the row's width.
    ''' </summary>
    Private Sub UpdateLines1(ByVal view As GridView)
        lines1.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim previousDate As DateTime = DateTime.MinValue
        For i As Integer = 0 To rows.Count - 1

            Dim ri As GridDataRowInfo = rows(i)
            lines1.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub
    ''' <summary>
    ''' Same separator drawing as GridControl1, using lines4 for the guide line grid.
    ''' </summary>
    Private Sub gridControl4_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl4.Paint
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)

        Updatelines4(view)
        For Each r As Rectangle In lines4
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds lines4 from the visible data rows of the guide line view, one strip above each row.
    ''' </summary>
    Private Sub Updatelines4(ByVal view As GridView)
        lines4.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim previousDate As DateTime = DateTime.MinValue
        For i As Integer = 0 To rows.Count - 1

            Dim ri As GridDataRowInfo = rows(i)
            lines4.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    ''' <summary>
    ''' Same separator drawing for the JIS grid, using the lines list.
    ''' </summary>
    Private Sub gridControl3_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl3.Paint
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)

        UpdateLines(view)
        For Each r As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds lines from the visible JIS data rows, one strip above each row.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim previousDate As DateTime = DateTime.MinValue
        For i As Integer = 0 To rows.Count - 1

            Dim ri As GridDataRowInfo = rows(i)
            lines.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    ''' <summary>
    ''' Same separator drawing for GridControl2, using lines2.
    ''' </summary>
    Private Sub gridControl2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)

        UpdateLines2(view)
        For Each r As Rectangle In lines2
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds lines2 from the visible data rows of the given view.
    ''' </summary>
    Private Sub UpdateLines2(ByVal view As GridView)
        lines2.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim previousDate As DateTime = DateTime.MinValue
        For i As Integer = 0 To rows.Count - 1

            Dim ri As GridDataRowInfo = rows(i)
            lines2.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub
    ''' <summary>
    ''' Reads cockpit JIS rows in the chosen date range, copies them into a new table with an added
    ''' timediff column, and updates the delivered and pending labels as a side effect.
    ''' </summary>
    Private Function GetTable3() As DataTable
        Dim dsPubs As DataSet = New DataSet("AddPubs")
        Dim table As DataTable = dsPubs.Tables("TB_SEQ")

        ' A new table is built on every call, so each search rebinds GridView3 to fresh rows.
        table = New DataTable()

        table.Columns.Add("id", GetType(String))
        table.Columns.Add("delivery_status", GetType(Boolean))
        table.Columns.Add("sheetno", GetType(String))
        table.Columns.Add("startcsn", GetType(String))
        table.Columns.Add("model", GetType(String))
        table.Columns.Add("bgcolor", GetType(String))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("reqarrivetime", GetType(String))
        table.Columns.Add("date_sys", GetType(Date))
        table.Columns.Add("timediff", GetType(String))
        table.Columns.Add("barcode", GetType(String))
        table.Columns.Add("csn_no", GetType(String))
        table.Columns.Add("parttype", GetType(String))

        Dim sortDirection As String

        If RadioGroup1.SelectedIndex = 0 Then
            sortDirection = "ASC"
        Else
            sortDirection = "DESC"
        End If

        Dim cn As New SqlConnection(ConnectionString)
        cn.Open()
        ' date_sys is turned into yyyy-MM-dd text (style 120, first 10 characters), so both end
        ' days count in full. For example, the 1st to the 2nd includes every time on the 2nd.
        Dim da As SqlDataAdapter = New SqlDataAdapter("SELECT id,delivery_status,sheetno,startcsn,model,bgcolor,partno,reqarrivetime,date_sys,barcode,csn_no,parttype FROM TB_eDIS_JIS where parttype='COCKPIT' and  CONVERT (VARCHAR(10),date_sys, 120) between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "'order by startcsn " & sortDirection, cn)
        Dim ds As DataSet = New DataSet("Pubs")

        ' FillSchema runs before Fill so that the source column types and keys are set up when the
        ' rows load.
        da.FillSchema(ds, SchemaType.Source, "TB_SEQ")
        da.Fill(ds, "TB_SEQ")
        cn.Close()

        Dim table2 As DataTable
        table2 = ds.Tables("TB_SEQ")

        Dim row As DataRow
        For Each row In table2.Rows

            Dim timediff As Object

            ' Pending rows get the minutes since date_sys; a row created at 08:00 and read at
            ' 09:35 gives 95. Delivered rows get an empty timediff, which GridView3_RowCellStyle
            ' leaves unstyled.
            If Not CBool(row.Item("delivery_status")) Then
                pendingCount = pendingCount + 1
                timediff = DateDiff(DateInterval.Minute, row.Item("date_sys"), Date.Now)
            Else
                deliveredCount = deliveredCount + 1
                timediff = ""
            End If


            ' delivery_status is passed as text such as "True", and the Boolean column converts it
            ' back. Values are copied in the same order as the columns added above.
            table.Rows.Add(New Object() {row.Item("id").ToString, row.Item("delivery_status").ToString, row.Item("sheetno").ToString, row.Item("startcsn").ToString, row.Item("model").ToString, row.Item("bgcolor").ToString, row.Item("partno").ToString, row.Item("reqarrivetime").ToString, row.Item("date_sys"), timediff, row.Item("barcode").ToString, row.Item("csn_no").ToString, row.Item("parttype").ToString})

        Next
        ' deliveredCount counts delivered rows and pendingCount counts pending rows. They are form fields, so they must
        ' be zeroed after use or the next refresh would add to them.
        lbCountDelivery.Text = deliveredCount
        lbCountStock.Text = pendingCount
        deliveredCount = 0
        pendingCount = 0
        Return table
    End Function
    ''' <summary>
    ''' Counts undelivered cockpit units in FG stock for each model and part number. The LEFT JOIN
    ''' keeps stock whose part has no master row, and such rows show an empty model.
    ''' </summary>
    Private Function GetTable2() As DataTable
        Dim dsPubs As DataSet = New DataSet("AddPubs2")
        Dim table As DataTable = dsPubs.Tables("TB_SEQ2")

        table = New DataTable()

        table.Columns.Add("id", GetType(String))
        table.Columns.Add("model", GetType(String))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("qty", GetType(String))
        table.Columns.Add("parttype", GetType(String))

        Dim cn As New SqlConnection(ConnectionString)
        cn.Open()
        Dim da As SqlDataAdapter = New SqlDataAdapter("SELECT b.model,a.partno,count(a.partno) as qty,a.parttype FROM TB_eDIS_FGSTOCK a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno where a.parttype='COCKPIT' and a.status_delivery=0 group by b.model,a.partno,a.parttype order by b.model,a.partno asc", cn)
        Dim ds As DataSet = New DataSet("Pubs2")

        da.FillSchema(ds, SchemaType.Source, "TB_SEQ2")
        da.Fill(ds, "TB_SEQ2")
        cn.Close()

        Dim table2 As DataTable
        table2 = ds.Tables("TB_SEQ2")

        Dim row As DataRow
        ' Running row number stored in the id column, 1 for the first row. Int16 holds at most
        ' 32767, so more rows than that would overflow.
        Dim I As Int16 = 0

        For Each row In table2.Rows
            I = I + 1
            table.Rows.Add(New Object() {I, row.Item("model").ToString, row.Item("partno").ToString, row.Item("qty").ToString, row.Item("parttype").ToString})
        Next
        Return table
    End Function
    ''' <summary>
    ''' Lists cockpit production order plan rows that have not yet reached FG stock (status_fgstock
    ''' = 0), oldest id first.
    ''' </summary>
    Private Function GetTable1() As DataTable
        Dim dsPubs As DataSet = New DataSet("AddPubs3")
        Dim table As DataTable = dsPubs.Tables("TB_SEQ3")

        table = New DataTable()

        table.Columns.Add("id", GetType(Integer))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("serialno", GetType(String))
        table.Columns.Add("date_created", GetType(Date))
        table.Columns.Add("parttype", GetType(String))


        Dim cn As New SqlConnection(ConnectionString)
        cn.Open()
        Dim da As SqlDataAdapter = New SqlDataAdapter("SELECT partno,serialno,date_created,parttype FROM TB_eDIS_PRODUCTION_ORDER_PLAN where parttype='COCKPIT' and status_fgstock=0  order by id asc", cn)
        Dim ds As DataSet = New DataSet("Pubs3")

        da.FillSchema(ds, SchemaType.Source, "TB_SEQ3")
        da.Fill(ds, "TB_SEQ3")
        cn.Close()

        Dim table2 As DataTable
        table2 = ds.Tables("TB_SEQ3")

        Dim row As DataRow
        ' The query does not select id, so the id column is a running number 1..n that follows the
        ' order by id, and the newest row gets the highest number.
        Dim I As Int16 = 0

        For Each row In table2.Rows
            I = I + 1
            table.Rows.Add(New Object() {I, row.Item("partno").ToString, row.Item("serialno").ToString, row.Item("date_created"), row.Item("parttype")})

        Next
        Return table
    End Function
    ''' <summary>
    ''' Rows with a delivery status of True are drawn white on green. The check on RowHandle &gt;= 0
    ''' skips group rows and other special rows, which have negative handles.
    ''' </summary>
    Private Sub GridView3_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView3.RowStyle
        Dim View As GridView = CType(sender, GridView)
        If (e.RowHandle >= 0) Then
            Dim sta As Boolean = View.GetRowCellValue(e.RowHandle, View.Columns("delivery_status"))
            If sta = True Then
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Green
                e.Appearance.BackColor2 = Color.Green
            End If
        End If
    End Sub
    ''' <summary>
    ''' Paints the bgcolor cell in the colour named by its own text, and shades the timediff cell by
    ''' how many minutes the row has been pending.
    ''' </summary>
    Private Sub GridView3_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView3.RowCellStyle
        Dim View As GridView = CType(sender, GridView)
        Dim bgcolor As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("bgcolor")).ToString()

        If e.Column.FieldName = "bgcolor" Then
            If bgcolor <> "" Then
                Dim colorValue As String = bgcolor
                ' Color.FromName takes a known colour name such as "Red"; the text and the
                ' background use the same colour, so the cell appears as a solid swatch.
                Dim c_forecolor As Color = Color.FromName(colorValue)
                Dim c_backcolor As Color = Color.FromName(colorValue)
                e.Appearance.ForeColor = c_forecolor
                e.Appearance.BackColor = c_backcolor
            End If

        End If
        Dim timediff As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("timediff")).ToString()
        If e.Column.FieldName = "timediff" Then
            ' For example, 95 minutes gives white on red, 75 gives black on orange, and 30 gives
            ' black on white. An empty value belongs to a delivered row and keeps the green row
            ' style.
            If timediff <> "" Then
                If CInt(timediff) >= 90 Then
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.Red
                ElseIf CInt(timediff) < 90 And CInt(timediff) >= 60 Then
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
    ''' Unbinds all four grids and removes their columns. BeginUpdate and EndUpdate in Finally make
    ''' sure each grid repaints once and is unlocked even if clearing fails. Later SettingGridview
    ''' calls look up columns by name, so they rely on the grid creating columns again when a new
    ''' DataSource is bound.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        GridControl2.BeginUpdate()
        Try
            GridView2.Columns.Clear()
            GridControl2.DataSource = Nothing
        Finally
            GridControl2.EndUpdate()
        End Try
        GridControl3.BeginUpdate()
        Try
            GridView3.Columns.Clear()
            GridControl3.DataSource = Nothing
        Finally
            GridControl3.EndUpdate()
        End Try
        GridControl4.BeginUpdate()
        Try
            GridView4.Columns.Clear()
            GridControl4.DataSource = Nothing
        Finally
            GridControl4.EndUpdate()
        End Try
        lbStatus.Text = Nothing
        txtSN.Text = Nothing
        txtSN.Focus()
    End Sub
    ''' <summary>
    ''' Applies captions, date format, a count summary, newest-first sorting and checked-list filter
    ''' popups to the plan grid. It must run after GridControl1 is bound.
    ''' </summary>
    Private Sub SettingGridview1()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()

        GridView1.Columns("id").Caption = "No."
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("serialno").Caption = "Serial No."
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("parttype").Caption = "Type"


        GridView1.Columns("date_created").DisplayFormat.FormatType = FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        ' Column 0 is id, so the footer count equals the number of plan rows.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Clear()
        GridView1.BestFitColumns()
        ' id is the running number from GetTable1, so sorting it descending puts the most recently
        ' inserted plan row at the top.
        GridView1.Columns("id").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub
    ''' <summary>
    ''' Sets captions and formats for the JIS grid and hides helper columns. The hidden columns can
    ''' still be read through GetRowCellValue: delivery_status by RowStyle and csn_no by the CSN
    ''' check.
    ''' </summary>
    Private Sub SettingGridview3()
        Dim view As GridView = CType(GridControl3.FocusedView, GridView)
        GridView3.OptionsFind.AlwaysVisible = False
        GridView3.ExpandAllGroups()

        GridView3.Columns("id").Caption = "ID"
        GridView3.Columns("delivery_status").Caption = "Status"
        GridView3.Columns("sheetno").Caption = "Sheet No."
        GridView3.Columns("startcsn").Caption = "Start CSN"
        GridView3.Columns("model").Caption = "Model"
        GridView3.Columns("partno").Caption = "Part No."
        GridView3.Columns("bgcolor").Caption = "Color"
        GridView3.Columns("reqarrivetime").Caption = "Req Arrive Time"
        GridView3.Columns("date_sys").Caption = "Created Date"
        GridView3.Columns("timediff").Caption = "Diff"
        GridView3.Columns("barcode").Caption = "Serial No."
        GridView3.Columns("csn_no").Caption = "CSN No."
        GridView3.Columns("parttype").Caption = "Type"

        GridView3.Columns("date_sys").DisplayFormat.FormatType = FormatType.DateTime
        GridView3.Columns("date_sys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        ' Index 3 is startcsn in the column order built by GetTable3 (id, delivery_status,
        ' sheetno, startcsn), so the footer counts JIS rows under Start CSN.
        GridView3.Columns(3).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView3.Columns("sheetno").Visible = False
        GridView3.GroupSummary.Clear()
        GridView3.BestFitColumns()
        GridView3.Columns("barcode").Visible = False
        GridView3.Columns("id").Visible = False
        GridView3.Columns("delivery_status").Visible = False
        GridView3.Columns("reqarrivetime").Visible = False
        GridView3.Columns("bgcolor").Width = 50
        GridView3.Columns("delivery_status").Width = 50
        GridView3.Columns("csn_no").Visible = False
        For i As Integer = 0 To GridView3.Columns.Count - 1
            GridView3.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub
    ''' <summary>
    ''' Sets captions, a count summary on column 0 (id) and checked-list filter popups for the FG
    ''' stock grid after it is bound.
    ''' </summary>
    Private Sub SettingGridview2()
        Dim view As GridView = CType(GridControl2.FocusedView, GridView)
        GridView2.OptionsFind.AlwaysVisible = False
        GridView2.ExpandAllGroups()

        GridView2.Columns("id").Caption = "No."
        GridView2.Columns("model").Caption = "Model"
        GridView2.Columns("partno").Caption = "Part No."
        GridView2.Columns("qty").Caption = "Qty."
        GridView2.Columns("parttype").Caption = "Type"

        GridView2.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView2.GroupSummary.Clear()
        GridView2.BestFitColumns()

        For i As Integer = 0 To GridView2.Columns.Count - 1
            GridView2.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub

    ''' <summary>
    ''' Applies the size typed in txtFont to all four views and saves it. A non-numeric size throws
    ''' before My.Settings is written, so the old size stays saved and a message box shows the
    ''' error.
    ''' </summary>
    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        Try
            GridView1.OptionsView.ShowIndicator = False
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()

            GridView3.OptionsView.ShowIndicator = False
            GridView3.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.BestFitColumns()
            GridView3.Columns("bgcolor").Width = 50

            GridView2.OptionsView.ShowIndicator = False
            GridView2.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.BestFitColumns()

            GridView4.OptionsView.ShowIndicator = False
            GridView4.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.BestFitColumns()


            ' The text is saved as typed; XtraForm7_Load reads it back through txtFont on the next
            ' open.
            My.Settings.myFontSize_7 = txtFont.Text
            My.Settings.Save()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' While offline the box is forced back to unchecked. That re-enters this handler, which again
    ''' stops at the same offline check.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        If CheckEdit1.CheckState = CheckState.Checked Then
            ' Auto-refresh reloads at most a 7-day range; a longer range is reset to yesterday and
            ' today before the first search.
            If (DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime)) > 7 Then
                DateEdit1.EditValue = Date.Now.AddDays(-1)
                DateEdit2.EditValue = Date.Now
            End If
            ' lbCount is the tick counter that Timer1_Tick uses to pace refreshes. Its colour
            ' shows whether auto-refresh is on.
            lbCount.Text = 0
            Timer1.Enabled = True
            lbCount.BackColor = Color.Green
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_7 = 1
            My.Settings.Save()
            ' The first refresh runs at once instead of waiting 30 ticks.
            sbSearch.PerformClick()

        Else
            lbCount.Text = 0
            Timer1.Enabled = False
            lbCount.BackColor = Color.Red
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_7 = 0
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Adds one to lbCount on each tick. When it reaches 29, the next tick resets it to 0 and runs
    ''' a search, so a search runs every 30 ticks. Offline ticks leave the counter as it is, and
    ''' errors are ignored.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            ' Example: 28 becomes 29; on the following tick 29 becomes 0 and sbSearch runs.
            If CInt(lbCount.Text) < 29 Then
                lbCount.Text = CInt(lbCount.Text) + 1
            Else
                lbCount.Text = 0
                sbSearch.PerformClick()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stopping Timer1 keeps a refresh from starting while the form closes.
    ''' </summary>
    Private Sub XtraForm7_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' The search runs before the index is saved. The index decides both the SQL sort order and
    ''' which direction the CSN check expects.
    ''' </summary>
    Private Sub RadioGroup1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroup1.SelectedIndexChanged
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        sbSearch.PerformClick()
        My.Settings.mySort_7 = RadioGroup1.SelectedIndex
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Copies the main form's connection state into lbConnect as a green "Online" or red "Offline"
    ''' label.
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
    ''' Pressing Enter in the font box applies and saves the size, the same as clicking sbFont.
    ''' </summary>
    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            sbFont.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Handles a scanned serial when Enter is pressed: a duplicate check, then a part-code lookup
    ''' by prefix, then the inserts and a refresh of the plan grid.
    ''' </summary>
    Private Sub txtSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSN.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Try
                If frmMain.btConnect.Caption = "Offline" Then
                    Exit Sub
                End If
                ' The exact-serial duplicate check runs before any master lookup, so a repeated
                ' scan is never inserted twice. If the query fails, the error is shown and the scan
                ' is not inserted.
                If getProOrderPlan(txtSN.Text) Then
                    lbStatus.Text = "ข้อมูลซ้ำ"
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red
                    txtSN.Text = Nothing
                    txtSN.Focus()
                    Exit Sub
                End If
                Dim check1 As String
                Dim prefix As String
                ' Part codes are tried from 4 up to 8 characters long, and the first length that
                ' getMaster finds wins. For example, serial "ABCDEFGH12" tries "ABCD", then
                ' "ABCDE", and so on up to "ABCDEFGH".
                Dim prefixLength As Integer = 4

R1:
                ' Mid$ returns the whole text when the text is shorter than the length asked for,
                ' so a 5-character serial repeats the same lookup for lengths 5 to 8.
                prefix = Mid$(txtSN.Text, 1, prefixLength)

                ' getMaster fills model, partno and parttype on a match. It also returns False
                ' when its query fails, so a database error looks the same as an unknown part
                ' code.
                If getMaster(prefix) = True Then
                    Dim cn As New SqlConnection()
                    Dim cmd As New SqlCommand
                    Dim da As New SqlDataAdapter
                    Dim ds As New DataSet

                    cn.ConnectionString = ConnectionString
                    cn.Open()
                    cmd.Connection = cn
                    cmd.CommandText = ""
                    ' date_created comes from getdate(), the database server's clock, not the
                    ' PC's.
                    cmd.CommandText = "insert into TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,model,partno,date_created,parttype) values (@serialno,@model,@partno,getdate(),@parttype)"
                    cmd.Parameters.AddWithValue("@serialno", txtSN.Text)
                    cmd.Parameters.AddWithValue("@model", model)
                    cmd.Parameters.AddWithValue("@partno", partno)
                    cmd.Parameters.AddWithValue("@parttype", parttype)
                    cmd.ExecuteNonQuery()

                    cn.Close()

                    check1 = prefix
                    ' The plan grid is reloaded and sorted newest first, so the new scan appears
                    ' at the top.
                    GridControl1.DataSource = GetTable1()
                    SettingGridview1()
                    GridView1.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                    GridView1.BestFitColumns()
                    ' Component usage rows are written after the plan row is committed, and their
                    ' errors are ignored. A failure there still ends with the saved status.
                    Try
                        GetUSEComponent(partno, txtSN.Text, model)
                    Catch ex As Exception

                    End Try

                    lbStatus.Text = "บันทึกเรียบร้อย"
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.DarkGreen
                    txtSN.Text = Nothing
                    txtSN.Focus()
                    Exit Sub

                Else
                    check1 = ""

                End If

                ' Once the length goes past 8 without a match, the loop ends and the
                ' unknown-part-code status below is shown.
                prefixLength = prefixLength + 1
                If prefixLength <= 8 Then
                    GoTo R1

                End If
                ' The success path always exits above, so check1 is empty whenever the code
                ' reaches this point.
                If check1 = "" Then
                    lbStatus.Text = "ไม่มี partcode นี้ในระบบ!"
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red
                    txtSN.Text = Nothing
                    txtSN.Focus()
                End If

            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the weekno from TB_eQC_WEEK_MASTER for a week that overlaps a..b, taking the first
    ''' row ExecuteScalar gets. When no week matches, the result is Nothing and Convert.ToString
    ''' turns it into an empty string.
    ''' </summary>
    Public Function getWeekofMonth(ByVal a As Date, ByVal b As Date) As String
        Dim sc As New SqlConnection
        sc.ConnectionString = ConnectionString
        ' A week matches if it starts on a, ends between a and b, or its start-to-end range
        ' contains a or b. With a = b = today, as GetUSEComponent calls it, this is the week
        ' containing today.
        Dim strQuery = "SELECT weekno FROM TB_eQC_WEEK_MASTER WHERE   ((startdate BETWEEN '" & Format(a, "yyyy-MM-dd") & "'  AND '" & Format(a, "yyyy-MM-dd") & "')
   OR 
   (enddate BETWEEN '" & Format(a, "yyyy-MM-dd") & "' AND '" & Format(b, "yyyy-MM-dd") & "')
   OR 
    ('" & Format(a, "yyyy-MM-dd") & "' BETWEEN startdate  AND enddate)
   OR 
    ('" & Format(b, "yyyy-MM-dd") & "' BETWEEN  startdate  AND enddate ))"
        Dim cmd As New SqlCommand(strQuery, sc)
        sc.Open()
        Dim result = Convert.ToString(cmd.ExecuteScalar())

        sc.Close()
        Return result
    End Function

    ''' <summary>
    ''' Reads the bill-of-material rows for partFG, then inserts one TB_eDIS_USE_COMPONENT row per
    ''' component. Each row carries the serial, the model, the component and its qty, the current
    ''' week, month and year, and the parttype field set by getMaster. A part with no BOM rows
    ''' writes nothing.
    ''' </summary>
    Private Function GetUSEComponent(ByVal partFG As String, ByVal serial As String, ByVal model As String)

        Dim cn As New SqlConnection(ConnectionString)
        cn.Open()
        Dim da As SqlDataAdapter = New SqlDataAdapter("SELECT  part_fg,part_component,qty FROM TB_eDIS_BOMLIST where part_fg=@part_fg   order by id asc", cn)
        da.SelectCommand.Parameters.AddWithValue("@part_fg", partFG)
        Dim ds As DataSet = New DataSet("Pubs3")

        da.FillSchema(ds, SchemaType.Source, "TB_SEQ3")
        da.Fill(ds, "TB_SEQ3")

        Dim table2 As DataTable
        table2 = ds.Tables("TB_SEQ3")

        Dim row As DataRow
        ' The week is looked up once for the whole BOM, so every component row shares it. An empty
        ' week text fails the Int16 conversion here, before any insert.
        Dim weekno As Int16 = getWeekofMonth(Date.Now(), Date.Now())
        ' "MM" and "yyyy" give zero-padded text, such as "07" for July.
        Dim month As String = Format(Date.Now(), "MM")
        Dim year As String = Format(Date.Now(), "yyyy")
        For Each row In table2.Rows
            ' Each insert opens and closes its own connection, while cn stays open for the outer
            ' query until the loop ends.
            Dim cn1 As New SqlConnection()
            Dim cmd1 As New SqlCommand
            Dim da1 As New SqlDataAdapter
            Dim ds1 As New DataSet
            cn1.ConnectionString = ConnectionString
            cn1.Open()
            cmd1.Connection = cn1
            cmd1.CommandText = "insert into TB_eDIS_USE_COMPONENT (serial,model,partfg,partcomponent,qtycomponent,weekno,month,year,date_created,parttype) values (@serial,@model,@partfg,@partcomponent,@qtycomponent,@weekno,@month,@year,getdate(),@parttype)"
            cmd1.Parameters.AddWithValue("@serial", serial)
            cmd1.Parameters.AddWithValue("@model", model)
            cmd1.Parameters.AddWithValue("@partfg", row.Item("part_fg").ToString)
            cmd1.Parameters.AddWithValue("@partcomponent", row.Item("part_component").ToString)
            cmd1.Parameters.AddWithValue("@qtycomponent", row.Item("qty").ToString)
            cmd1.Parameters.AddWithValue("@weekno", CStr(weekno))
            cmd1.Parameters.AddWithValue("@month", month)
            cmd1.Parameters.AddWithValue("@year", year)
            cmd1.Parameters.AddWithValue("@parttype", parttype)
            cmd1.ExecuteNonQuery()
            cn1.Close()

        Next

        cn.Close()
    End Function

    Private Sub GridControl2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebinds the guide line grid on every tick. Errors are ignored, so a failed rebuild keeps the
    ''' last good data on screen.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            GridControl4.DataSource = GetDataTable()
            ' Captions are set after binding because the columns come from the table that
            ' GetDataTable builds.
            GridView4.Columns("type").Caption = "Case"
            GridView4.Columns("no").Caption = "No."
            GridView4.Columns("partno").Caption = "Part No."
            GridView4.Columns("Qty").Caption = "Qty"
            GridView4.BestFitColumns()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the guide line from VIEW_PRODUCTION_GUILD in two passes. Case 1 covers parts with
    ''' outstanding demand (J) that stock plus WIP cannot cover and a negative Status. Case 2 adds
    ''' other parts that the second query selects. Qty is |Status| capped at 8, and rowNo continues
    ''' across both passes.
    ''' </summary>
    Private Function GetDataTable() As DataTable
        Dim table As DataTable = New DataTable()
        ' New DataColumn(3) declares a four-element array, matching the four columns type, no,
        ' partno and Qty.
        table.Columns.AddRange(New DataColumn(3) {New DataColumn("type", GetType(Int16)), New DataColumn("no", GetType(Int16)), New DataColumn("partno", GetType(String)), New DataColumn("Qty", GetType(Int16))})
        Dim cn As New SqlConnection(ConnectionString)
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        cn.Open()
        Try


        ' Rows come ordered by F, so the No. column follows ascending F within each case.
        da = New SqlDataAdapter("SELECT * FROM  VIEW_PRODUCTION_GUILD WHERE nocal<>1 ORDER BY F ASC", cn)
        ds = New DataSet("Pubs")
        da.FillSchema(ds, SchemaType.Source, "TB_SEQ")
        da.Fill(ds, "TB_SEQ")
        dt = ds.Tables("TB_SEQ")
        Dim rowNo As Integer = 0
        For Each dr In dt.Rows
            Dim nocal As String = dr.Item("nocal").ToString
            Dim partno As String = dr.Item("partno").ToString
            ' Each value passes through ToString, so a NULL becomes "" and its Int16 conversion
            ' throws. The error passes through the Finally to Timer3_Tick, which ignores it.
            Dim d101 As Int16 = CType(dr.Item("101").ToString, Int16)
            Dim d102 As Int16 = CType(dr.Item("102").ToString, Int16)
            Dim d108 As Int16 = CType(dr.Item("108").ToString, Int16)
            Dim d201 As Int16 = CType(dr.Item("201").ToString, Int16)
            Dim d204 As Int16 = CType(dr.Item("204").ToString, Int16)
            Dim d206 As Int16 = CType(dr.Item("206").ToString, Int16)
            Dim d207 As Int16 = CType(dr.Item("207").ToString, Int16)
            Dim d208 As Int16 = CType(dr.Item("208").ToString, Int16)
            Dim d210 As Int16 = CType(dr.Item("210").ToString, Int16)
            Dim d211 As Int16 = CType(dr.Item("211").ToString, Int16)
            Dim d212 As Int16 = CType(dr.Item("212").ToString, Int16)
            Dim d213 As Int16 = CType(dr.Item("213").ToString, Int16)
            Dim d410 As Int16 = CType(dr.Item("410").ToString, Int16)

            Dim I As Int16 = d201 + d204 + d206 + d207
            Dim H As Int16 = d208 + d210 + d211 + d212 + d213 + d410
            Dim A As Int16 = CType(dr.Item("Total WIP").ToString, Int16)
            Dim J As Int16 = CType(dr.Item("ค้างส่ง").ToString, Int16)
            Dim SK As Int16 = CType(dr.Item("Stock").ToString, Int16)
            Dim WIP As Int16 = CType(dr.Item("WIP").ToString, Int16)
            Dim P As Int16 = CType(dr.Item("Status").ToString, Int16)
            Dim Q As Int16 = P
            Dim F As Int16 = CType(dr.Item("F").ToString, Int16)

            Dim Z As Int16 = J + H + I
            Dim V As Integer = (J + H + I) - (SK + WIP)

            ' Example: J = 5, Stock = 1, WIP = 2 (3 < 5) and Status = -12 give Qty 8 because of
            ' the cap; Status = -3 would give Qty 3.
            If J > 0 And (SK + WIP) < J And Q < 0 Then
                rowNo = rowNo + 1
                Dim x As Integer = Math.Abs(Q)


                If x > 8 Then

                    table.Rows.Add(1, rowNo, partno, 8)
                Else
                    table.Rows.Add(1, rowNo, partno, x)
                End If


            End If
        Next


        ' This query already keeps only rows where Status < 0, nocal <> 1 and the sum of [ค้างส่ง]
        ' with the 208 to 410 columns is above zero, so the loop below does not test those again.
        Dim da2 As SqlDataAdapter = New SqlDataAdapter("SELECT  partno,
  [model],
  nocal,
  [101],
  [102],
  [108],
  [201] as x201,
  [204] as x204,
  [206] as x206,
  [207] as x207,
  [208] as x208,
  [210] as x210,
  [211] as x211,
  [212] as x212,
  [213] as x213,
  [410] as x410,
  [Total WIP] as A,
  [ค้างส่ง] as xOVD,
  Stock as xC,
  WIP as xD,
  [Status] as xE,
  F,([ค้างส่ง]+[208]+[210]+[211]+[212]+[213]+[410]) AS BN FROM  VIEW_PRODUCTION_GUILD WHERE Status<0 AND nocal<>1 AND ([ค้างส่ง]+[208]+[210]+[211]+[212]+[213]+[410]>0)    ORDER BY F ASC", cn)
        Dim ds2 As DataSet = New DataSet("Pubs2")
        da2.FillSchema(ds2, SchemaType.Source, "TB_SEQ2")
        da2.Fill(ds2, "TB_SEQ2")
        Dim dt2 As DataTable = ds2.Tables("TB_SEQ2")
        For Each dr2 As DataRow In dt2.Rows
            Dim partno As String = dr2.Item("partno").ToString
            Dim A As Integer = CInt(dr2.Item("A").ToString)
            Dim xC As Integer = CInt(dr2.Item("xC").ToString)
            Dim xD As Integer = CInt(dr2.Item("xD").ToString)
            Dim xE As Integer = CInt(dr2.Item("xE").ToString)
            Dim F As Integer = CInt(dr2.Item("F").ToString)
            Dim I As Integer = dr2.Item("x201") + dr2.Item("x204") + dr2.Item("x206") + dr2.Item("x207")
            Dim H As Integer = dr2.Item("x208") + dr2.Item("x210") + dr2.Item("x211") + dr2.Item("x212") + dr2.Item("x213") + dr2.Item("x410")
            Dim xOVD As Integer = dr2.Item("xOVD").ToString
            Dim xBN As Integer = xOVD + I + H - (xC + xD)
            ' Parts already listed as case 1 are skipped. Doubling apostrophes keeps the filter
            ' valid; part O'B becomes 'O''B'.
            Dim existingRows As DataRow() = table.Select("partno = '" & partno.Replace("'", "''") & "'")
            If existingRows.Length = 0 Then
                rowNo = rowNo + 1
                ' Same cap as case 1: xE = -5 gives Qty 5, and xE = -20 gives 8.
                Dim ck As Integer = Math.Abs(xE)
                If ck > 8 Then
                    table.Rows.Add(2, rowNo, partno, 8)
                Else
                    table.Rows.Add(2, rowNo, partno, ck)
                End If

            End If
        Next

        Finally
            ' Closes the connection shared by both queries on every path, including conversion
            ' errors.
            cn.Close()
        End Try

        Return table
    End Function
    ''' <summary>
    ''' Looks up an exact partcode in TB_eDIS_MASTER. On a hit it copies the first row into the
    ''' shared fields and returns True; on a miss it clears them and returns False. If an error is
    ''' caught, the fields keep their old values and the Nothing returned converts to False.
    ''' </summary>
    Private Function getMaster(ByVal partcode As String) As Boolean
        Try
            Dim sdr As SqlDataReader
            Dim sc As New SqlConnection
            sc.ConnectionString = ConnectionString
            sc.Open()

            Dim strQuery = "SELECT * FROM TB_eDIS_MASTER  WHERE partcode= @partcode"
            Dim cmd As New SqlCommand(strQuery, sc)
            cmd.Parameters.AddWithValue("@partcode", partcode)
            sdr = cmd.ExecuteReader

            ' The reader and connection are closed inside the first Read, so only the first
            ' matching row is ever used.
            If sdr.HasRows Then
                While sdr.Read()
                    model = sdr("model").ToString
                    partno = sdr("partno").ToString
                    detail = sdr("detail").ToString
                    Codepart = sdr("partcode").ToString
                    parttype = sdr("parttype").ToString
                    sdr.Close()
                    sc.Close()
                    Return True
                End While
            Else
                model = Nothing
                partno = Nothing
                detail = Nothing
                Codepart = Nothing
                parttype = Nothing
                sdr.Close()
                sc.Close()
                Return False
            End If

            sdr.Close()
            sc.Close()

        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    Private Sub txtSN_EditValueChanged(sender As Object, e As EventArgs) Handles txtSN.EditValueChanged

    End Sub
    ''' <summary>
    ''' Returns True when TB_eDIS_PRODUCTION_ORDER_PLAN already holds this exact serial. The caller
    ''' uses it to reject repeat scans before any master lookup.
    ''' </summary>
    Private Function getProOrderPlan(ByVal serialno As String) As Boolean
        Try
            Dim sdr As SqlDataReader
            Dim sc As New SqlConnection
            sc.ConnectionString = ConnectionString
            sc.Open()

            Dim strQuery = "SELECT * FROM TB_eDIS_PRODUCTION_ORDER_PLAN  WHERE serialno= @serialno"
            Dim cmd As New SqlCommand(strQuery, sc)
            cmd.Parameters.AddWithValue("@serialno", serialno)
            sdr = cmd.ExecuteReader

            If sdr.HasRows Then
                While sdr.Read()
                    sdr.Close()
                    sc.Close()
                    Return True
                End While
            Else
                sdr.Close()
                sc.Close()
                Return False
            End If

            sdr.Close()
            sc.Close()

        Catch ex As Exception
            ' Throw passes the original exception, with its stack, on to txtSN_KeyPress.
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Focus is pulled back to txtSN whenever it is lost, so scanner input always lands in the
    ''' serial box.
    ''' </summary>
    Private Sub txtSN_Leave(sender As Object, e As EventArgs) Handles txtSN.Leave
        txtSN.Focus()
    End Sub

    ''' <summary>
    ''' RowCount is the number of rows the view shows, so every row turns white on red whenever
    ''' fewer than 14 plan rows are shown. At 14 or more, none do; for example, 13 rows are all red
    ''' and 14 use the default style.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim count As Integer = GridView1.RowCount

        If count < 14 Then
            e.Appearance.ForeColor = Color.White
            e.Appearance.BackColor = Color.Red
        End If

    End Sub

    Private Sub GridView4_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView4.RowStyle
        ' Convert.ToInt32 turns a missing value into 0, so only case 1 rows (type = 1) are drawn
        ' white on red.
        Dim x As Integer = Convert.ToInt32(GridView4.GetRowCellValue(e.RowHandle, "type"))
        If x = 1 Then
            e.Appearance.ForeColor = Color.White
            e.Appearance.BackColor = Color.Red
        End If
    End Sub

End Class
