' Runs a scanning station and monitor for CONSOLE parts. Scanning a serial into txtSN matches a 4
' to 8 character prefix against TB_eDIS_MASTER, records component use from the BOM list and
' inserts a production order plan row. sbSearch reloads three grids: the pending production order
' plan in GridControl1, JIS rows in the chosen date range in GridControl3, and undelivered
' finished-goods stock in GridControl2. Timer1 repeats that search while auto refresh is on, and
' Timer3 rebuilds the guide table in GridControl4. getMaster fills the form fields model, partno
' and parttype, which the scan insert and GetUSEComponent then read. The search, auto-refresh,
' sort and scan handlers do nothing while frmMain.btConnect shows "Offline".
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Globalization
Imports DevExpress
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraSplashScreen

Public Class XtraForm39
    ''' <summary>
    ''' Running totals that GetTable3 fills while it walks the JIS rows and resets to zero after
    ''' writing them to the labels.
    ''' </summary>
    Dim deliveredCount As Integer = 0
    Dim pendingCount As Integer = 0
    ''' <summary>
    ''' Colours individual startcsn cells of GridView3, which sbSearch uses to mark breaks in the
    ''' CSN sequence.
    ''' </summary>
    Private _CellColorHelper As CellColorHelper
    ''' <summary>
    ''' model, partno, detail, Codepart and parttype hold the last master row found by getMaster,
    ''' and getMaster sets them to Nothing when no row matches; the scan insert and GetUSEComponent
    ''' read model, partno and parttype straight after a successful lookup.
    ''' </summary>
    Dim model As String
    Dim partno As String
    Dim Codepart As String
    Dim detail As String
    Dim parttype As String
    Dim tid As String
    Dim tTrim_on As String
    Dim tT_on As String
    Dim tFlag As Boolean
    Dim tPrint As Boolean
    Dim tDate As Date
    Dim tempMax As Integer
    Dim id As Integer = 0
    ''' <summary>
    ''' GridView3 exists only after InitializeComponent has run, so the colour helper has to be
    ''' created after it.
    ''' </summary>
    Sub New()
        InitializeComponent()
        _CellColorHelper = New CellColorHelper(GridView3)
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' Offline means the grids keep whatever they last showed; no query is attempted.
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Try
            ' With auto refresh on, a range wider than 7 days is refused and reset to yesterday
            ' through now, and the search below then runs with the reset range. For example, a
            ' start 9 days before the end gives DateDiff 9 > 7.
            If DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime) > 7 And CheckEdit1.CheckState = CheckState.Checked Then
                XtraMessageBox.Show("ไม่สามารถเรียกดูข้อมูล เกิน 7 วัน")
                DateEdit1.EditValue = DateTime.Now.AddDays(-1)
                DateEdit2.EditValue = DateTime.Now

            End If

            ' Each grid is bound before its SettingGridview call, because those calls look up
            ' columns by field name and the columns exist only once the data source is set.
            ' GetTable3 also refreshes the delivered and pending labels.
            GridControl1.DataSource = GetTable1()
            SettingGridview1()

            GridControl3.DataSource = GetTable3()
            SettingGridview3()

            GridControl2.DataSource = GetTable2()
            SettingGridview2()
            GridView3.Columns("bgcolor").Width = 50
            ' Index 0 is ascending startcsn order, where each csn_no should be one more than the
            ' row above. Any other index is descending, where it should be one less. A row that
            ' breaks the sequence gets a red startcsn cell. The first row has no predecessor and
            ' is never recoloured by either loop.
            If RadioGroup1.SelectedIndex = 0 Then

                For i = 0 To GridView3.RowCount - 1

                    ' csn_no is stored as text in GetTable3's table and converted to Integer here;
                    ' a non-numeric value throws, which is reported by the Catch at the end.
                    Dim csnNo As Integer = GridView3.GetRowCellValue(i, "csn_no")


                    If i = 0 Then
                        If csnNo = csnNo Then

                        Else

                        End If
                    Else
                        ' Ascending example: csn_no values 100, 101, 103 give an expected 102 for
                        ' the third row, so that row turns red while the second stays transparent.
                        Dim nextCsn As Integer = GridView3.GetRowCellValue(i - 1, "csn_no") + 1

                        If csnNo = nextCsn Then

                            _CellColorHelper.SetCellColor(i, GridView3.Columns("startcsn"), System.Drawing.Color.Transparent)
                        Else
                            _CellColorHelper.SetCellColor(i, GridView3.Columns("startcsn"), System.Drawing.Color.Red)


                        End If
                    End If

                Next
            Else


                For i = 0 To GridView3.RowCount - 1

                    Dim csnNo As Integer = GridView3.GetRowCellValue(i, "csn_no")


                    If i = 0 Then
                        If csnNo = csnNo Then

                        Else

                        End If
                    Else
                        ' Descending example: 205, 204, 201 give an expected 203 for the third
                        ' row, so that row is marked red.
                        Dim nextCsn As Integer = GridView3.GetRowCellValue(i - 1, "csn_no") - 1

                        If csnNo = nextCsn Then

                            _CellColorHelper.SetCellColor(i, GridView3.Columns("startcsn"), System.Drawing.Color.Transparent)
                        Else
                            _CellColorHelper.SetCellColor(i, GridView3.Columns("startcsn"), System.Drawing.Color.Red)


                        End If
                    End If

                Next
            End If

        Catch ex As Exception
            ' Any failure in the three loads or the colouring is shown to the user; grids that
            ' were already rebound before the failure keep their new data.
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the date editors, grid display options, fonts and captions, and restores the saved
    ''' sort and auto-refresh choices. It then loads only the production order plan.
    ''' </summary>
    Private Sub XtraForm39_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = DateTime.Now.AddDays(-1)
        DateEdit2.EditValue = DateTime.Now
        ' Both date editors use an en-US dd-MMM-yyyy mask, so month names show in English whatever
        ' the machine culture is.
        CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.Culture = New CultureInfo("en-US")
        CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
        CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.Culture = New CultureInfo("en-US")
        CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
        GridView2.OptionsView.ShowIndicator = False
        GridView2.FocusRectStyle = DrawFocusRectStyle.None
        GridView2.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView2.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView2.OptionsSelection.EnableAppearanceHideSelection = False
        ' GridView3's auto width, header and footer options mirror the toggles on frmMain at the
        ' time the form loads; later changes there are not picked up.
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

        ' The font size saved by sbFont_Click is reloaded into txtFont, and every grid font below
        ' is built from that text.
        txtFont.Text = My.Settings.myFontSize_7

        GridView1.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.BestFitColumns()

        GridView3.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView3.BestFitColumns()

        GridView2.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView2.BestFitColumns()

        GridView4.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.BestFitColumns()
        ' Timer1 is switched off first. Setting CheckEdit1 to Checked raises CheckedChanged, which
        ' starts the timer and runs a search, so auto refresh resumes only through that handler.
        Timer1.Enabled = False
        ' Assigning a different index raises SelectedIndexChanged, which itself runs a search and
        ' saves the sort setting again.
        RadioGroup1.SelectedIndex = My.Settings.mySort_7
        If My.Settings.myRefresh_7 = 1 Then
            CheckEdit1.CheckState = CheckState.Checked
        Else
            CheckEdit1.CheckState = CheckState.Unchecked
        End If

        GridView1.OptionsView.ShowViewCaption = True
        GridView1.ViewCaption = "PRODUCTION ORDER PLAN"
        GridView1.Appearance.ViewCaption.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView3.OptionsView.ShowViewCaption = True
        GridView3.ViewCaption = "JIS DATA"
        GridView3.Appearance.ViewCaption.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView2.OptionsView.ShowViewCaption = True
        GridView2.ViewCaption = "FG STOCK"
        GridView2.Appearance.ViewCaption.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))

        GridView4.OptionsView.ShowViewCaption = True
        GridView4.ViewCaption = "PRODUCTION GUIDE LINE"
        GridView4.Appearance.ViewCaption.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView4.OptionsView.ShowIndicator = False
        GridView4.FocusRectStyle = DrawFocusRectStyle.None
        GridView4.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView4.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView4.OptionsSelection.EnableAppearanceHideSelection = False
        txtSN.Focus()


        ' The production order plan grid is filled here even when auto refresh is off; the other
        ' grids stay empty until a search runs.
        GridControl1.DataSource = GetTable1()
        SettingGridview1()
    End Sub
    ''' <summary>
    ''' After the grid paints, a 1-pixel gray bar is drawn along the top edge of each visible data
    ''' row, giving row separators.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint
        Dim child As GridControl = CType(sender, GridControl)
        Dim viewGrid As GridView = CType(child.MainView, GridView)
        UpdateLines1(viewGrid)
        For Each rect In lines1
            e.Graphics.FillRectangle(Brushes.Gray, rect)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilt on every paint from the current view layout, so the bars follow scrolling and
    ''' row-height changes.
    ''' </summary>
    Protected lines1 As New List(Of Rectangle)

    ''' <summary>
    ''' Builds one rectangle per visible data row. Group rows are skipped because only
    ''' GridDataRowInfo entries are kept. For example, a row with bounds left 0, top 40 and width
    ''' 600 gives the rectangle (0, 39, 600, 1).
    ''' </summary>
    Private Sub UpdateLines1(ByVal view As GridView)
        lines1.Clear()

        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As Date = Date.MinValue
        For i As Integer = 0 To rows.Count - 1
            Dim ri As GridDataRowInfo = rows(i)

            lines1.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    ''' <summary>
    ''' Same separator drawing for GridControl4, using its own rectangle list so the grids never
    ''' share geometry.
    ''' </summary>
    Private Sub gridControl4_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl4.Paint
        Dim child As GridControl = CType(sender, GridControl)
        Dim viewGrid As GridView = CType(child.MainView, GridView)
        Updatelines4(viewGrid)
        For Each rect In lines4
            e.Graphics.FillRectangle(Brushes.Gray, rect)
        Next
    End Sub

    Protected lines4 As New List(Of Rectangle)

    Private Sub Updatelines4(ByVal view As GridView)
        lines4.Clear()

        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As Date = Date.MinValue
        For i As Integer = 0 To rows.Count - 1
            Dim ri As GridDataRowInfo = rows(i)

            lines4.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub
    ''' <summary>
    ''' Same separator drawing for GridControl3 (the JIS grid), using the lines list.
    ''' </summary>
    Private Sub gridControl3_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl3.Paint
        Dim child As GridControl = CType(sender, GridControl)
        Dim viewGrid As GridView = CType(child.MainView, GridView)
        UpdateLines(viewGrid)
        For Each rect In lines
            e.Graphics.FillRectangle(Brushes.Gray, rect)
        Next
    End Sub

    Protected lines As New List(Of Rectangle)

    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()

        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As Date = Date.MinValue
        For i As Integer = 0 To rows.Count - 1
            Dim ri As GridDataRowInfo = rows(i)

            lines.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    ''' <summary>
    ''' Same separator drawing for GridControl2's view, using lines2.
    ''' </summary>
    Private Sub gridControl2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim child As GridControl = CType(sender, GridControl)
        Dim viewGrid As GridView = CType(child.MainView, GridView)
        UpdateLines2(viewGrid)
        For Each rect In lines2
            e.Graphics.FillRectangle(Brushes.Gray, rect)
        Next
    End Sub

    Protected lines2 As New List(Of Rectangle)

    Private Sub UpdateLines2(ByVal view As GridView)
        lines2.Clear()

        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As Date = Date.MinValue
        For i As Integer = 0 To rows.Count - 1
            Dim ri As GridDataRowInfo = rows(i)

            lines2.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub
    Dim AdddsPubs As New DataSet("AddPubs")
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")
    ''' <summary>
    ''' Builds the JIS display table from CONSOLE rows of TB_eDIS_JIS whose date_sys falls in the
    ''' DateEdit1 to DateEdit2 range, sorted by startcsn in the direction RadioGroup1 selects. It
    ''' adds a computed minutes-waiting column and updates the delivered and pending labels.
    ''' </summary>
    Private Function GetTable3() As DataTable
        Dim AdddsPubs As New DataSet("AddPubs")
        Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")

        Dim myDataTable As DataTable
        myDataTable = New DataTable
        ' Column order here must match the argument order of the Rows.Add call in the loop,
        ' because values are added positionally.
        myDataTable.Columns.Add("id", GetType(System.String))
        myDataTable.Columns.Add("delivery_status", GetType(System.Boolean))

        myDataTable.Columns.Add("sheetno", GetType(System.String))
        myDataTable.Columns.Add("startcsn", GetType(System.String))
        myDataTable.Columns.Add("model", GetType(System.String))
        myDataTable.Columns.Add("bgcolor", GetType(System.String))
        myDataTable.Columns.Add("partno", GetType(System.String))
        myDataTable.Columns.Add("reqarrivetime", GetType(System.String))
        myDataTable.Columns.Add("date_sys", GetType(System.DateTime))
        myDataTable.Columns.Add("timediff", GetType(System.String))
        myDataTable.Columns.Add("barcode", GetType(System.String))
        ' Kept as text so it can be added with ToString like the other columns; sbSearch converts
        ' it back to Integer when checking the sequence.
        myDataTable.Columns.Add("csn_no", GetType(System.String))
        myDataTable.Columns.Add("parttype", GetType(System.String))


        Dim setOrder As String
        If (RadioGroup1.SelectedIndex = 0) Then
            setOrder = "ASC"
        Else
            setOrder = "DESC"
        End If
        Dim conn As New SqlConnection(ConnectionString)

        conn.Open()

        ' date_sys is cut to a yyyy-MM-dd string before comparing. Strings in that form sort in
        ' date order, so BETWEEN includes every time on both the start and end days.
        Dim adapter As New SqlDataAdapter("SELECT id,delivery_status,sheetno,startcsn,model,bgcolor,partno,reqarrivetime,date_sys,barcode,csn_no,parttype FROM TB_eDIS_JIS where parttype='CONSOLE' and  CONVERT (VARCHAR(10),date_sys, 120) between '" + Format(DateEdit1.DateTime, "yyyy-MM-dd") + "' And '" + Format(DateEdit2.DateTime, "yyyy-MM-dd") + "'order by startcsn " + setOrder, conn)

        Dim data As New DataSet("Pubs")

        ' FillSchema first gives the table the source column types and keys, and Fill then loads
        ' the rows into the same table.
        adapter.FillSchema(data, SchemaType.Source, "TB_SEQ")
        adapter.Fill(data, "TB_SEQ")
        conn.Close()

        Dim dtProducts As DataTable = data.Tables("TB_SEQ")


        ' An undelivered row gets the minutes elapsed since date_sys and is counted into pendingCount. For
        ' example, date_sys 10:00 with now at 11:35 gives 95. A delivered row gets a blank diff
        ' and is counted into deliveredCount. CBool throws if delivery_status is NULL.
        For Each row As DataRow In dtProducts.Rows

            Dim timediff As Object
            If CBool(row("delivery_status")) = False Then
                pendingCount = pendingCount + 1
                timediff = DateDiff(DateInterval.Minute, CDate(row("date_sys")), DateTime.Now)

            Else
                deliveredCount = deliveredCount + 1
                timediff = ""
            End If
            myDataTable.Rows.Add(row("id").ToString(), row("delivery_status"), row("sheetno").ToString(), row("startcsn").ToString(), row("model").ToString(), row("bgcolor").ToString(), row("partno").ToString(), row("reqarrivetime").ToString(), row("date_sys"), timediff, row("barcode").ToString(), row("csn_no").ToString(), row("parttype").ToString())

        Next
        ' deliveredCount and pendingCount accumulate across the loop and are reset here, so each call must start with
        ' both at zero.
        lbCountDelivery.Text = deliveredCount
        lbCountStock.Text = pendingCount
        deliveredCount = 0
        pendingCount = 0
        Return myDataTable
    End Function
    ''' <summary>
    ''' Returns undelivered (status_delivery=0) CONSOLE finished-goods stock, counted per model and
    ''' part number, with a running row number.
    ''' </summary>
    Private Function GetTable2() As DataTable
        Dim AdddsPubs As New DataSet("AddPubs2")
        Dim table As DataTable = AdddsPubs.Tables("TB_SEQ2")

        Dim myDataTable As DataTable
        myDataTable = New DataTable
        myDataTable.Columns.Add("id", GetType(System.String))
        myDataTable.Columns.Add("model", GetType(System.String))
        myDataTable.Columns.Add("partno", GetType(System.String))

        myDataTable.Columns.Add("qty", GetType(System.String))
        myDataTable.Columns.Add("parttype", GetType(System.String))

        Dim conn As New SqlConnection(ConnectionString)

        conn.Open()

        ' Because the filter on b.model sits in the WHERE clause, stock rows with no matching
        ' master row have a NULL model, fail b.model<>'ETEST', and are dropped despite the LEFT
        ' JOIN.
        Dim adapter As New SqlDataAdapter("SELECT b.model,a.partno,count(a.partno) as qty,a.parttype FROM TB_eDIS_FGSTOCK a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno where b.model<>'ETEST' and a.parttype='CONSOLE' and a.status_delivery=0 group by b.model,a.partno,a.parttype order by b.model,a.partno asc", conn)

        Dim data As New DataSet("Pubs2")

        adapter.FillSchema(data, SchemaType.Source, "TB_SEQ2")
        adapter.Fill(data, "TB_SEQ2")
        conn.Close()

        Dim dtProducts As DataTable = data.Tables("TB_SEQ2")
        ' The row number restarts at 1 on every call and, being a Short, cannot pass 32767 without
        ' an overflow exception.
        Dim i As Short = 0
        For Each row As DataRow In dtProducts.Rows
            i += 1
            myDataTable.Rows.Add(i, row("model").ToString(), row("partno").ToString(), row("qty").ToString(), row("parttype").ToString())

        Next

        Return myDataTable
    End Function
    ''' <summary>
    ''' Returns the CONSOLE production order plan rows not yet taken into finished-goods stock
    ''' (status_fgstock=0), in id order. The id column is a 1-based running number, not the table's
    ''' id.
    ''' </summary>
    Private Function GetTable1() As DataTable
        Dim AdddsPubs As New DataSet("AddPubs3")
        Dim table As DataTable = AdddsPubs.Tables("TB_SEQ3")

        Dim myDataTable As DataTable
        myDataTable = New DataTable
        myDataTable.Columns.Add("id", GetType(System.Int32))
        myDataTable.Columns.Add("partno", GetType(System.String))
        myDataTable.Columns.Add("serialno", GetType(System.String))
        myDataTable.Columns.Add("date_created", GetType(System.DateTime))
        myDataTable.Columns.Add("parttype", GetType(System.String))

        Dim conn As New SqlConnection(ConnectionString)

        conn.Open()

        Dim adapter As New SqlDataAdapter("SELECT partno,serialno,date_created,parttype FROM TB_eDIS_PRODUCTION_ORDER_PLAN where parttype='CONSOLE' and status_fgstock=0  order by id asc", conn)

        Dim data As New DataSet("Pubs3")

        adapter.FillSchema(data, SchemaType.Source, "TB_SEQ3")
        adapter.Fill(data, "TB_SEQ3")
        conn.Close()

        Dim dtProducts As DataTable = data.Tables("TB_SEQ3")
        Dim i As Short = 0
        For Each row As DataRow In dtProducts.Rows
            i += 1
            ' The running number i goes into the id column, so the descending id sort set in
            ' SettingGridview1 shows the most recently inserted plan row first.
            myDataTable.Rows.Add(i, row("partno").ToString(), row("serialno").ToString(), row("date_created"), row("parttype"))

        Next

        Return myDataTable
    End Function
    ''' <summary>
    ''' Delivered JIS rows are drawn white on green. Negative row handles, such as group rows, are
    ''' skipped because they have no delivery_status value.
    ''' </summary>
    Private Sub GridView3_RowStyle(ByVal sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView3.RowStyle
        Dim View As GridView = CType(sender, GridView)
        If e.RowHandle >= 0 Then
            Dim Status As Boolean = CBool(View.GetRowCellValue(e.RowHandle, View.Columns("delivery_status")))
            Select Case Status
                Case True
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.Green
                    e.Appearance.BackColor2 = Color.Green
            End Select
        End If


    End Sub
    ''' <summary>
    ''' Paints the bgcolor cell in the colour it names, using the same fore and back colour so the
    ''' cell shows as a solid swatch. It also shades the timediff cell by how long the row has
    ''' waited.
    ''' </summary>
    Private Sub GridView3_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView3.RowCellStyle

        Dim View As GridView = CType(sender, GridView)
        Dim colorName As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("bgcolor")).ToString()

        If e.Column.FieldName = "bgcolor" Then
            If colorName <> "" Then
                ' Color.FromName returns a colour with all ARGB components zero for names it does
                ' not know, so such a cell does not show a visible swatch.
                e.Appearance.ForeColor = System.Drawing.Color.FromName(colorName)
                e.Appearance.BackColor = System.Drawing.Color.FromName(colorName)
            End If

        End If


        ' Delivered rows carry an empty timediff and stay unstyled. Otherwise 90 minutes or more
        ' is red, 60 to 89 is orange and anything lower is white, so for example 95 is red, 75
        ' orange and 30 white.
        Dim timediff As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("timediff")).ToString()

        If e.Column.FieldName = "timediff" Then

            If timediff <> "" Then
                If CInt(timediff) >= 90 Then
                    e.Appearance.ForeColor = System.Drawing.Color.White
                    e.Appearance.BackColor = System.Drawing.Color.Red
                ElseIf CInt(timediff) < 90 And CInt(timediff) >= 60 Then
                    e.Appearance.ForeColor = System.Drawing.Color.Black
                    e.Appearance.BackColor = System.Drawing.Color.Orange
                Else
                    e.Appearance.ForeColor = System.Drawing.Color.Black
                    e.Appearance.BackColor = System.Drawing.Color.White

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Empties all four grids and the status text, and puts focus back on the scan box. Each
    ''' BeginUpdate is paired with EndUpdate in a Finally block so a grid is never left locked if
    ''' clearing throws.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView3.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try

        GridControl2.BeginUpdate()
        Try
            GridView3.Columns.Clear()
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
    ''' Applies captions, date format, count summary, sort and filter style to GridView1. It must
    ''' run after GridControl1 is bound, since every column is looked up by a field name from
    ''' GetTable1.
    ''' </summary>
    Private Sub SettingGridview1()
        Dim View As GridView = Nothing
        View = CType(GridControl1.FocusedView, GridView)


        Me.GridView1.OptionsFind.AlwaysVisible = False

        GridView1.ExpandAllGroups()

        GridView1.Columns.Item("id").Caption = "No."
        GridView1.Columns.Item("partno").Caption = "Part No."
        GridView1.Columns.Item("serialno").Caption = "Serial No."
        GridView1.Columns.Item("date_created").Caption = "Date Created"
        GridView1.Columns.Item("parttype").Caption = "Type"
        GridView1.Columns.Item("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns.Item("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        ' A count summary on the first column, shown in the footer when the footer is visible.
        GridView1.Columns(0).SummaryItem.SummaryType = SummaryItemType.Count

        GridView1.GroupSummary.Clear()
        GridView1.BestFitColumns()
        ' Descending on the running number puts the newest plan row at the top.
        GridView1.Columns.Item("id").SortOrder = DevExpress.Data.ColumnSortOrder.Descending

        ' Every column gets a checked-list filter popup, so users can tick several values at once.
        For i = 0 To GridView1.Columns.Count - 1
            GridView1.Columns.Item(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next
    End Sub
    ''' <summary>
    ''' Applies captions and visibility to GridView3 after GridControl3 is bound with GetTable3's
    ''' columns.
    ''' </summary>
    Private Sub SettingGridview3()
        Dim View As GridView = Nothing
        View = CType(GridControl3.FocusedView, GridView)


        Me.GridView3.OptionsFind.AlwaysVisible = False

        GridView3.ExpandAllGroups()

        GridView3.Columns.Item("id").Caption = "ID"
        GridView3.Columns.Item("delivery_status").Caption = "Status"
        GridView3.Columns.Item("sheetno").Caption = "Sheet No."
        GridView3.Columns.Item("startcsn").Caption = "Start CSN"
        GridView3.Columns.Item("model").Caption = "Model"
        GridView3.Columns.Item("partno").Caption = "Part No."
        GridView3.Columns.Item("bgcolor").Caption = "Color"
        GridView3.Columns.Item("reqarrivetime").Caption = "Req Arrive Time"
        GridView3.Columns.Item("date_sys").Caption = "Created Date"
        GridView3.Columns.Item("timediff").Caption = "Diff"
        GridView3.Columns.Item("barcode").Caption = "Serial No."
        GridView3.Columns.Item("csn_no").Caption = "CSN No."
        GridView3.Columns.Item("parttype").Caption = "Type"


        GridView3.Columns.Item("date_sys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView3.Columns.Item("date_sys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        ' Index 3 is startcsn in GetTable3's column order, so the row count appears under Start
        ' CSN.
        GridView3.Columns(3).SummaryItem.SummaryType = SummaryItemType.Count
        ' Hidden columns stay in the data. RowStyle still reads delivery_status and sbSearch still
        ' reads csn_no through GetRowCellValue.
        GridView3.Columns.Item("sheetno").Visible = False
        GridView3.GroupSummary.Clear()
        GridView3.BestFitColumns()

        GridView3.Columns.Item("barcode").Visible = False
        GridView3.Columns.Item("id").Visible = False
        GridView3.Columns.Item("delivery_status").Visible = False
        GridView3.Columns.Item("reqarrivetime").Visible = False
        GridView3.Columns.Item("bgcolor").Width = 50
        GridView3.Columns.Item("delivery_status").Width = 50
        GridView3.Columns.Item("csn_no").Visible = False
        For i = 0 To GridView3.Columns.Count - 1
            GridView3.Columns.Item(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next
    End Sub
    ''' <summary>
    ''' Applies captions, a count summary and checked-list filters to the FG stock grid after
    ''' GridControl2 is bound with GetTable2's columns.
    ''' </summary>
    Private Sub SettingGridview2()
        Dim View As GridView = Nothing
        View = CType(GridControl2.FocusedView, GridView)


        Me.GridView2.OptionsFind.AlwaysVisible = False

        GridView2.ExpandAllGroups()

        GridView2.Columns.Item("id").Caption = "No."

        GridView2.Columns.Item("model").Caption = "Model"
        GridView2.Columns.Item("partno").Caption = "Part No."

        GridView2.Columns.Item("qty").Caption = "Qty."
        GridView2.Columns.Item("parttype").Caption = "Type"
        GridView2.Columns(0).SummaryItem.SummaryType = SummaryItemType.Count


        GridView2.GroupSummary.Clear()
        GridView2.BestFitColumns()
        For i = 0 To GridView2.Columns.Count - 1
            GridView2.Columns.Item(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next
    End Sub

    ''' <summary>
    ''' Applies the size typed in txtFont to all four grids. It saves the size only after every grid
    ''' has been updated, so non-numeric text fails at the first conversion, the message is shown
    ''' and the stored size is left unchanged.
    ''' </summary>
    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        Try
            GridView1.OptionsView.ShowIndicator = False
            GridView1.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()
            GridView3.OptionsView.ShowIndicator = False
            GridView3.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView3.BestFitColumns()
            ' BestFitColumns would resize the colour swatch column, so its width is forced back to
            ' 50 afterwards.
            GridView3.Columns.Item("bgcolor").Width = 50
            GridView2.OptionsView.ShowIndicator = False
            GridView2.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView2.BestFitColumns()

            GridView4.OptionsView.ShowIndicator = False
            GridView4.Appearance.Row.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.Appearance.HeaderPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.Appearance.FooterPanel.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.Appearance.GroupFooter.Font = New Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView4.BestFitColumns()
            My.Settings.myFontSize_7 = Me.txtFont.Text
            My.Settings.Save()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Turns auto refresh on or off and saves the choice. While offline the box is forced unchecked
    ''' and the handler returns before saving, so the stored preference keeps its previous value.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        If CheckEdit1.CheckState = CheckState.Checked Then
            ' Same 7-day limit as sbSearch, but the range is reset without a message.
            If DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime) > 7 Then

                DateEdit1.EditValue = DateTime.Now.AddDays(-1)
                DateEdit2.EditValue = DateTime.Now
            End If
            ' lbCount is the tick counter Timer1 advances: green while auto refresh runs, red when
            ' stopped.
            lbCount.Text = 0
            Timer1.Enabled = True
            lbCount.BackColor = System.Drawing.Color.Green
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_7 = CStr(1)
            My.Settings.Save()
            ' Runs a search at once instead of waiting for the first full timer cycle.
            sbSearch.PerformClick()
        Else
            lbCount.Text = 0
            Timer1.Enabled = False
            lbCount.BackColor = System.Drawing.Color.Red
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_7 = CStr(0)
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Advances lbCount on each tick while it is below 29. On the tick where it reads 29 it resets
    ''' to 0 and runs a search, so starting from 0 a search happens on every 30th tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Try
            ' While offline the counter holds its value, and counting resumes from there once the
            ' connection returns.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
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
    ''' Stops auto refresh so no tick fires a search while the form is closing.
    ''' </summary>
    Private Sub XtraForm7_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' The search runs before the new sort is saved; when offline, the change is neither searched
    ''' nor saved.
    ''' </summary>
    Private Sub RadioGroup1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroup1.SelectedIndexChanged
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        sbSearch.PerformClick()
        My.Settings.mySort_7 = CStr(RadioGroup1.SelectedIndex)
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Mirrors frmMain's connection caption onto lbConnect on every tick, red for Offline and green
    ''' otherwise.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If frmMain.btConnect.Caption = "Offline" Then
            lbConnect.Text = "Offline"
            lbConnect.ForeColor = Color.White
            lbConnect.BackColor = System.Drawing.Color.Red
        Else
            lbConnect.Text = "Online"
            lbConnect.ForeColor = Color.White
            lbConnect.BackColor = System.Drawing.Color.Green
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter in the font box applies the size, the same as clicking sbFont.
    ''' </summary>
    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Enter) Then
                sbFont.PerformClick()
            End If
        End With
    End Sub
    ''' <summary>
    ''' On Enter, processes one scanned serial: it rejects serials already in the production order
    ''' plan, finds the part by prefix, records component use, inserts the plan row and refreshes
    ''' GridView1.
    ''' </summary>
    Private Sub txtSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSN.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Enter) Then
                Try
                    If frmMain.btConnect.Caption = "Offline" Then
                        Exit Sub
                    End If

                    ' If the query of getProOrderPlan fails, the error is shown and the scan is not
                    ' inserted.
                    If getProOrderPlan(txtSN.Text) = True Then
                        ' A serial already in TB_eDIS_PRODUCTION_ORDER_PLAN is rejected with a red
                        ' status and the box is cleared for the next scan.
                        lbStatus.Text = "ข้อมูลซ้ำ"
                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = System.Drawing.Color.Red
                        txtSN.Text = Nothing
                        txtSN.Focus()
                        Exit Sub
                    End If

                    Dim check As String
                    Dim Part As String
                    Dim i As Integer = 4
                    ' Tries prefixes of length 4 through 8 and stops at the first one getMaster
                    ' finds, so shorter codes win. For example, with serial ABCD1234X, if ABCD and
                    ' ABCD1 are unknown but ABCD12 exists, the match happens at length 6.
                    Do
                        ' Mid returns whatever characters exist, so a serial shorter than i is
                        ' tried as the whole string for the remaining lengths.
                        Part = Mid(txtSN.Text, 1, i)
                        ' getMaster also returns False when its query throws, so a database error
                        ' here looks the same as an unknown prefix.
                        If getMaster(Part) = True Then
                            ' The components are charged before the order row is inserted, so a
                            ' failure here leaves no order row and the serial can be scanned again.
                            GetUSEComponent(partno, txtSN.Text, model)

                            ' The insert uses model, partno and parttype just set by the
                            ' successful getMaster call; date_created comes from the server clock
                            ' through getdate().
                            Dim adoConn As New SqlConnection()
                            Dim adoCmd As New SqlCommand()

                            adoConn.ConnectionString = ConnectionString
                            adoConn.Open()

                            adoCmd.Connection = adoConn
                            adoCmd.CommandText = "insert into TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,model,partno,date_created,parttype) values (@serialno,@model,@partno,getdate(),@parttype)"
                            adoCmd.Parameters.AddWithValue("@serialno", txtSN.Text)
                            adoCmd.Parameters.AddWithValue("@model", model)
                            adoCmd.Parameters.AddWithValue("@partno", partno)
                            adoCmd.Parameters.AddWithValue("@parttype", parttype)
                            adoCmd.ExecuteNonQuery()
                            adoConn.Close()


                            ' A non-empty check marks success, so the not-found message below is
                            ' skipped.
                            check = Part
                            ' Rebinds and re-sorts the plan grid so the new serial appears at the
                            ' top.
                            GridControl1.DataSource = GetTable1()

                            SettingGridview1()
                            GridView1.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                            GridView1.BestFitColumns()
                            lbStatus.Text = "บันทึกเรียบร้อย"
                            lbStatus.ForeColor = Color.White
                            lbStatus.BackColor = System.Drawing.Color.DarkGreen
                            txtSN.Text = Nothing
                            txtSN.Focus()
                            Exit Do
                        Else
                            ' Reset on every miss, so check is empty after the loop only when all
                            ' five prefix lengths failed.
                            check = ""
                        End If
                        i = i + 1
                    Loop Until i > 8

                    ' Every prefix failed: a red status is shown and the box is cleared; nothing
                    ' was written.
                    If check = "" Then
                        lbStatus.Text = "ไม่มี partcode นี้ในระบบ!"
                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = System.Drawing.Color.Red
                        txtSN.Text = Nothing
                        txtSN.Focus()
                        Exit Sub
                    End If

                Catch ex As Exception
                    ' Failures in the duplicate check, the component inserts or the plan insert
                    ' are shown here, and txtSN keeps the scanned text.
                    XtraMessageBox.Show(ex.Message.ToString())
                End Try

            End If
        End With
    End Sub
    ''' <summary>
    ''' Returns the weekno of the first TB_eQC_WEEK_MASTER row whose start or end date falls in the
    ''' a to b range, or whose range contains a or b. When both arguments are the same day, as
    ''' GetUSEComponent passes them, that means a week starting, ending or spanning that day.
    ''' </summary>
    Public Function getWeekofMonth(ByVal a As DateTime, ByVal b As DateTime) As String

        Dim adoConn As New SqlConnection
        adoConn.ConnectionString = ConnectionString

        Dim sSQL As String = "SELECT weekno FROM TB_eQC_WEEK_MASTER WHERE   ((startdate BETWEEN '" & Format(a, "yyyy-MM-dd") & "'  AND '" & Format(a, "yyyy-MM-dd") & "')
   OR 
   (enddate BETWEEN '" & Format(a, "yyyy-MM-dd") & "' AND '" & Format(b, "yyyy-MM-dd") & "')
   OR 
    ('" & Format(a, "yyyy-MM-dd") & "' BETWEEN startdate  AND enddate)
   OR 
    ('" & Format(b, "yyyy-MM-dd") & "' BETWEEN  startdate  AND enddate ))"
        Dim myCmd As SqlCommand = New SqlCommand(sSQL, adoConn)
        adoConn.Open()
        Dim weekNo As String
        ' ExecuteScalar yields Nothing when no row matches, and Convert.ToString turns that into
        ' an empty string.
        weekNo = Convert.ToString(myCmd.ExecuteScalar())

        adoConn.Close()
        Return weekNo


    End Function
    ''' <summary>
    ''' Reads the BOM lines for finished part partFG and inserts one TB_eDIS_USE_COMPONENT row per
    ''' line for this serial, stamped with the current week number, month and year. A part with no
    ''' BOM lines writes nothing and the scan continues.
    ''' </summary>
    Private Function GetUSEComponent(partFG As String, serial As String, model As String)
        Dim conn As New SqlConnection(ConnectionString)

        conn.Open()

        Dim adapter As New SqlDataAdapter("SELECT  part_fg,part_component,qty FROM TB_eDIS_BOMLIST where part_fg=@partFG   order by id asc", conn)
        adapter.SelectCommand.Parameters.AddWithValue("@partFG", partFG)

        Dim data As New DataSet("Pubs3")

        adapter.FillSchema(data, SchemaType.Source, "TB_SEQ3")
        adapter.Fill(data, "TB_SEQ3")

        Dim dtProducts As DataTable = data.Tables("TB_SEQ3")
        ' The week number text is converted to Short; an empty result, meaning no matching week,
        ' throws here before any component row is written.
        Dim _weekno As Short = getWeekofMonth(DateTime.Now, DateTime.Now)
        ' Month is always two digits and year four, for example 03 and a four-digit year.
        Dim _month As String = Format$(DateTime.Now, "MM")
        Dim _year As String = Format$(DateTime.Now, "yyyy")
        For Each row As DataRow In dtProducts.Rows
            ' Each insert opens and commits on its own connection, so if one fails, the rows
            ' already inserted for this serial remain.
            Dim adoConn As New SqlConnection
            Dim adoCmd As New SqlCommand
            Dim adaUs As New SqlDataAdapter
            Dim data2 As New DataSet
            adoConn.ConnectionString = ConnectionString
            adoConn.Open()

            adoCmd.Connection = adoConn
            adoCmd.CommandText = "insert into TB_eDIS_USE_COMPONENT (serial,model,partfg,partcomponent,qtycomponent,weekno,month,year,date_created,parttype) values (@serial,@model,@partfg,@partcomponent,@qtycomponent,@weekno,@month,@year,getdate(),@parttype)"
            adoCmd.Parameters.AddWithValue("@serial", serial)
            adoCmd.Parameters.AddWithValue("@model", model)
            adoCmd.Parameters.AddWithValue("@partfg", row.Item("part_fg").ToString())
            adoCmd.Parameters.AddWithValue("@partcomponent", row.Item("part_component").ToString())
            adoCmd.Parameters.AddWithValue("@qtycomponent", row.Item("qty").ToString())
            adoCmd.Parameters.AddWithValue("@weekno", CStr(_weekno))
            adoCmd.Parameters.AddWithValue("@month", _month)
            adoCmd.Parameters.AddWithValue("@year", _year)
            ' parttype comes from the form field set by getMaster, not from the arguments, so a
            ' successful getMaster call must come before this call.
            adoCmd.Parameters.AddWithValue("@parttype", parttype)
            adoCmd.ExecuteNonQuery()
            adoConn.Close()
        Next
        ' The BOM connection stays open for the whole loop and is closed only after every insert
        ' has finished.
        conn.Close()
    End Function

    Private Sub GridControl2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebinds the guide grid and sets its captions. Any failure is swallowed, so the grid keeps
    ''' its previous contents until a later tick succeeds.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            GridControl4.DataSource = GetDataTable()
            GridView4.Columns.Item("type").Caption = "Case"
            GridView4.Columns.Item("no").Caption = "No."
            GridView4.Columns.Item("partno").Caption = "Part No."
            GridView4.Columns.Item("Qty").Caption = "Qty"
            GridView4.BestFitColumns()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the guide list from VIEW_PRODUCTION_GUILD in two passes that share one running number
    ''' no. Pass-one rows have type 1 and pass-two rows type 2, and each quantity is the absolute
    ''' Status value capped at 8.
    ''' </summary>
    Private Function GetDataTable() As DataTable
        Dim myDataTable As New DataTable
        myDataTable.Columns.AddRange(New DataColumn() {
                  New DataColumn("type", GetType(Short)),
                  New DataColumn("no", GetType(Short)),
                  New DataColumn("partno", GetType(String)),
                 New DataColumn("Qty", GetType(Short))
               })

        Dim conn As New SqlConnection(ConnectionString)

        conn.Open()
        ' The Finally block closes the connection even when a query or conversion throws; the
        ' exception still propagates to Timer3_Tick.
        Try

        Dim adapter As New SqlDataAdapter("SELECT * FROM  VIEW_PRODUCTION_GUILD WHERE nocal<>1 ORDER BY F ASC", conn)

        Dim data As New DataSet("Pubs")

        adapter.FillSchema(data, SchemaType.Source, "TB_SEQ")
        adapter.Fill(data, "TB_SEQ")
        Dim no As Integer = 0
        Dim dtProducts As DataTable = data.Tables("TB_SEQ")

        For Each row As DataRow In dtProducts.Rows
            Dim nocal As String = row("nocal").ToString()
            Dim partno As String = row("partno").ToString()
            ' Values are read as text and converted implicitly to Short, so a NULL cell (empty
            ' text) or a value beyond the Short range throws and aborts the whole table.
            Dim x101 As Short = row("101").ToString()
            Dim x102 As Short = row("102").ToString()
            Dim x108 As Short = row("108").ToString()


            Dim x201 As Short = row("201").ToString()
            Dim x204 As Short = row("204").ToString()
            Dim x206 As Short = row("206").ToString()
            Dim x207 As Short = row("207").ToString()
            Dim x208 As Short = row("208").ToString()
            Dim x210 As Short = row("210").ToString()
            Dim x211 As Short = row("211").ToString()
            Dim x212 As Short = row("212").ToString()
            Dim x213 As Short = row("213").ToString()
            Dim x410 As Short = row("410").ToString()
            Dim nh9 As Short = x201 + x204 + x206 + x207
            Dim nh10 As Short = x208 + x210 + x211 + x212 + x213 + x410
            Dim A As Short = row("Total WIP").ToString()
            Dim xOVD As Short = row("ค้างส่ง").ToString()
            Dim xC As Short = row("Stock").ToString()
            Dim xD As Short = row("WIP").ToString()
            Dim xE As Short = row("Status").ToString()
            Dim CSTATUS As Short = xE

            Dim xF As Short = row("F").ToString()
            Dim BN As Short = xOVD + nh10 + nh9
            Dim BM As Integer = xOVD + nh10 + nh9 - (xC + xD)

            ' Type 1 needs all three conditions: a positive xOVD, Stock plus WIP below xOVD, and a
            ' negative Status. For example, xOVD 5, Stock 1, WIP 2 and Status -12 qualify with
            ' quantity 8, while Status -3 would give 3.
            If xOVD > 0 And (xC + xD) < xOVD And CSTATUS < 0 Then
                no = no + 1

                Dim xNUMBER As Integer = System.Math.Abs(CSTATUS)
                If xNUMBER > 8 Then
                    myDataTable.Rows.Add(1, no, partno, 8)
                Else
                    myDataTable.Rows.Add(1, no, partno, xNUMBER)
                End If
            End If
        Next


        ' Second pass: negative Status, nocal not 1, and xOVD plus the 208 through 410 columns
        ' greater than zero, in F order.
        Dim adapter2 As New SqlDataAdapter("SELECT  partno,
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
  F,([ค้างส่ง]+[208]+[210]+[211]+[212]+[213]+[410]) AS BN FROM  VIEW_PRODUCTION_GUILD WHERE Status<0 AND nocal<>1 AND ([ค้างส่ง]+[208]+[210]+[211]+[212]+[213]+[410]>0)    ORDER BY F ASC", conn)

        Dim data2 As DataSet
        data2 = New DataSet("Pubs2")

        adapter2.FillSchema(data2, SchemaType.Source, "TB_SEQ2")
        adapter2.Fill(data2, "TB_SEQ2")

        Dim dtProducts2 As DataTable = data2.Tables("TB_SEQ2")

        For Each row As DataRow In dtProducts2.Rows
            Dim partno As String = row("partno").ToString()
            Dim A As Integer = row("A").ToString()
            Dim C As Integer = row("xC").ToString()
            Dim D As Integer = row("xD").ToString()
            Dim xE As Integer = row("xE").ToString()

            Dim xF As Integer = row("F").ToString()
            ' Adds the raw cell objects, so a DBNull in any of these columns throws.
            Dim nh9 As Integer = row("x201") + row("x204") + row("x206") + row("x207")
            Dim nh10 As Integer = row("x208") + row("x210") + row("x211") + row("x212") + row("x213") + row("x410")
            Dim xOVD As Integer = row("xOVD").ToString()
            Dim BN As Integer = xOVD + nh10 + nh9 - (C + D)
            ' Part numbers already added in pass one are skipped, so each part appears at most
            ' once. A quote inside a part number is doubled so the filter string stays valid, for
            ' example O'RING becomes 'O''RING'.
            Dim drr() As DataRow = myDataTable.Select("partno = '" + partno.Replace("'", "''") + "'")
            If drr.Length = 0 Then

                no = no + 1

                Dim xNUMBER As Integer = System.Math.Abs(xE)
                If xNUMBER > 8 Then
                    myDataTable.Rows.Add(2, no, partno, 8)
                Else
                    myDataTable.Rows.Add(2, no, partno, xNUMBER)
                End If
            Else

            End If
        Next


        Finally
            conn.Close()
        End Try
        Return myDataTable
    End Function
    ''' <summary>
    ''' Looks up a part code in TB_eDIS_MASTER. On a match it copies the first row into the form
    ''' fields and returns True; with no rows it clears those fields and returns False.
    ''' </summary>
    Private Function getMaster(ByVal partcode As String) As Boolean
        ' A thrown error is swallowed and the function falls through to its default result of
        ' False, leaving the form fields with their earlier values.
        Try
            Dim reader As SqlDataReader
            Dim adoConn As New SqlConnection
            adoConn.ConnectionString = ConnectionString
            adoConn.Open()

            Dim sSQL As String = "SELECT * FROM TB_eDIS_MASTER  WHERE partcode= @partcode"
            Dim myCmd As SqlCommand = New SqlCommand(sSQL, adoConn)
            myCmd.Parameters.AddWithValue("@partcode", partcode)
            reader = myCmd.ExecuteReader()
            If reader.HasRows Then
                While reader.Read
                    model = reader("model").ToString()
                    partno = reader("partno").ToString()
                    detail = reader("detail").ToString()
                    Codepart = reader("partcode").ToString()
                    parttype = reader("parttype").ToString()

                    reader.Close()
                    adoConn.Close()
                    Return True
                End While
            Else
                model = Nothing
                partno = Nothing
                detail = Nothing
                Codepart = Nothing
                parttype = Nothing
                reader.Close()
                adoConn.Close()
                Return False
            End If

            reader.Close()
            adoConn.Close()
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Returns True when the serial already has a production order plan row. Unlike getMaster,
    ''' errors are rethrown, so txtSN_KeyPress reports them instead of treating the serial as new.
    ''' </summary>
    Private Function getProOrderPlan(ByVal serialno As String) As Boolean
        Try
            Dim reader As SqlDataReader
            Dim adoConn As New SqlConnection
            adoConn.ConnectionString = ConnectionString
            adoConn.Open()

            Dim sSQL As String = "SELECT * FROM TB_eDIS_PRODUCTION_ORDER_PLAN  WHERE serialno= @serialno"
            Dim myCmd As SqlCommand = New SqlCommand(sSQL, adoConn)
            myCmd.Parameters.AddWithValue("@serialno", serialno)
            reader = myCmd.ExecuteReader()
            If reader.HasRows Then
                While reader.Read


                    reader.Close()
                    adoConn.Close()
                    Return True
                End While
            Else

                reader.Close()
                adoConn.Close()
                Return False
            End If

            reader.Close()
            adoConn.Close()
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Pulls focus back to the scan box whenever it is left, so scanner input always lands in
    ''' txtSN.
    ''' </summary>
    Private Sub txtSN_Leave(sender As Object, e As EventArgs) Handles txtSN.Leave
        txtSN.Focus()
    End Sub

    ''' <summary>
    ''' While GridView1 holds fewer than 14 rows, every row is drawn white on red. For example, 13
    ''' rows are all red and 14 rows use the normal style.
    ''' </summary>
    Private Sub GridView1_RowStyle(ByVal sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim rowcount As Integer

        rowcount = GridView1.RowCount
        If rowcount < 14 Then
            e.Appearance.ForeColor = Color.White
            e.Appearance.BackColor = Color.Red

        End If
    End Sub

    ''' <summary>
    ''' Rows from GetDataTable's first pass (type 1) are drawn white on red, and type 2 rows keep
    ''' the default look. Convert.ToInt32 turns a missing value into 0, so rows without a type are
    ''' never highlighted.
    ''' </summary>
    Private Sub GridView4_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView4.RowStyle
        Dim val As Integer = Convert.ToInt32(GridView4.GetRowCellValue(e.RowHandle, "type"))
        If val = 1 Then
            e.Appearance.ForeColor = Color.White
            e.Appearance.BackColor = Color.Red
        End If

    End Sub
End Class
