' Shows a daily part-by-part comparison of planned orders, JIS orders, deliveries, finished-goods
' stock and work in progress in a DevExpress grid. It uses the date picked in DateEdit1 and,
' optionally, one part type from ComboBoxEdit2. sbSearch_Click rebuilds the bound DataTable,
' queries the part numbers seen on that date, then calls the five get functions for each part and
' adds the derived AB and CDA columns. SettingGridview re-applies captions, formats, filter popups
' and footer summaries, RowCellStyle colours AB and CDA, and the Paint handler draws row
' separators from the shared lines list. Timer1 and CheckEdit1 drive automatic re-searches, and
' My.Settings keeps the font size and the auto-refresh choice between runs.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base

Public Class XtraForm21

    'กำหนดตัวแปร
    Dim AdddsPubs As New DataSet("AddPubs")
    ''' <summary>
    ''' The DataSet above is new and empty, so Tables("TB_SEQ") gives Nothing here and table is only
    ''' usable once Load builds it. sbSearch_Click declares its own local DataSet with the same
    ''' name, so this field never receives query results.
    ''' </summary>
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")
    ''' <summary>
    ''' Holds the dateorder text of the last row read in sbSearch_Click and becomes the grid
    ''' caption; a search with no rows leaves the previous value.
    ''' </summary>
    Dim dateHeader As String

    ''' <summary>
    ''' Separator rectangles shared by UpdateLines, which refills them, and the Paint handler, which
    ''' draws them.
    ''' </summary>
    Private lines As New List(Of Rectangle)()
    Private Sub XtraForm21_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        '**********************************************************************
        'กำหนดปฏิทิน ไม่ให้เลือก เวลาได้
        DateEdit1.EditValue = DateTime.Now
        ' The en-US culture keeps the month abbreviation in dd-MMM-yyyy in English whatever the
        ' machine's regional settings are, and the mask also serves as the display format.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

        '**********************************************************************
        ' สร้าง DataTable
        table = New DataTable()
        table.Columns.Add("parttype", GetType(System.String))
        table.Columns.Add("model", GetType(System.String))
        table.Columns.Add("part", GetType(System.String))
        table.Columns.Add("dateorder", GetType(System.DateTime))
        table.Columns.Add("plan", GetType(System.Int16))
        table.Columns.Add("jis", GetType(System.Int16))
        table.Columns.Add("delivery", GetType(System.Int16))
        table.Columns.Add("stock", GetType(System.Int16))
        table.Columns.Add("wip", GetType(System.Int16))
        table.Columns.Add("AB", GetType(System.Int16))
        table.Columns.Add("CDA", GetType(System.Int16))
        ' Binding the empty table with the same schema sbSearch_Click builds lets SettingGridview
        ' find its columns by field name before any query runs.
        GridControl1.DataSource = table

        '**********************************************************************

        'Gridview format
        Call SettingGridview()

        'ตั้งค่าตารางกริต
        GridView1.OptionsView.ShowIndicator = False 'ไม่ให้แสดงลำดับ Row จาก0..x
        'เลือกได้เฉพาะแถวความกว้าง 1 แถวตลอดดดด
        GridView1.FocusRectStyle = DrawFocusRectStyle.RowFocus
        GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView1.OptionsSelection.EnableAppearanceHideSelection = False

        'กำหนดขนาดตัวอักษร
        txtFont.Text = My.Settings.myFontSize_21 'เก็บค่าไฟล์ ที่เคยเลือกไว้
        ' A saved size that Convert.ToSingle cannot parse raises an exception during Load; the
        ' same font goes to rows, header, footer and group footer.
        GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
        'เปลี่ยนขนาดความกว้างของขนาดตัวหนังชือ
        GridView1.BestFitColumns()
        '************************************************************************
        'AUTO REFRESH ทุกๆ 5 วินาที
        ComboBoxEdit2.SelectedIndex = 0
        ' The timer starts off, and only CheckEdit1_CheckedChanged turns it on.
        Timer1.Enabled = False

        ' Setting Checked to True raises CheckedChanged, which starts the timer and runs a first
        ' search. Setting False on an already unchecked box raises nothing, so the timer stays
        ' off.
        If My.Settings.myRefresh_21 = 1 Then
            CheckEdit1.Checked = True
        Else
            CheckEdit1.Checked = False
        End If

    End Sub

    '*******************************************************************
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click


        ' A fresh table replaces the old one on every search, so rows never accumulate. Its field
        ' names must match those used in SettingGridview and RowCellStyle.
        table = Nothing
        'สร้าง DataTable
        table = New DataTable()
        table.Columns.Add("parttype", GetType(System.String))
        table.Columns.Add("model", GetType(System.String))
        table.Columns.Add("part", GetType(System.String))
        table.Columns.Add("dateorder", GetType(System.DateTime))
        table.Columns.Add("plan", GetType(System.Int16))
        table.Columns.Add("jis", GetType(System.Int16))
        table.Columns.Add("delivery", GetType(System.Int16))
        table.Columns.Add("stock", GetType(System.Int16))
        table.Columns.Add("wip", GetType(System.Int16))
        table.Columns.Add("AB", GetType(System.Int16))
        table.Columns.Add("CDA", GetType(System.Int16))
        ' Rebinding the empty table first means the grid shows no rows if the query below throws.
        GridControl1.DataSource = table


        Using conn As New SqlConnection(Connect.ConnectionString)

        conn.Open()

        Dim selectSQL As String
        If ComboBoxEdit2.SelectedIndex = 0 Then

            ' Lists each part number found in the order plan or the JIS table on the chosen date,
            ' with its model from the master table. UNION drops duplicates when a part is in both.
            ' The part type comes from the master table in the first half and from the JIS row in
            ' the second.
            selectSQL = "
(SELECT C.model,A.[partno] as 'partno',C.parttype,CONVERT(VARCHAR(10), A.orderdate1, 120) as dateorder FROM TB_eDIS_ORDER_PLAN   A 
 LEFT JOIN tb_EDIS_MASTER C ON A.partno=C.partno

 where CONVERT(VARCHAR(10),A.orderdate1 , 120) ='" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "'
  group by C.model,A.partno,C.parttype,CONVERT(VARCHAR(10),A.orderdate1 , 120)
UNION 
SELECT D.[model],B.[partno],B.parttype,CONVERT(VARCHAR(10), B.date_sys, 120) FROM TB_eDIS_JIS  B  
LEFT JOIN tb_EDIS_MASTER D ON B.partno=D.partno
where CONVERT(VARCHAR(10), B.date_sys, 120) ='" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "'
group by D.model,B.partno,B.parttype,CONVERT(VARCHAR(10), B.date_sys, 120)) order by c.model,a.partno asc"

        Else
            ' Both halves are filtered by @parttype.
            selectSQL = "
(SELECT C.model,A.[partno] as 'partno',C.parttype,CONVERT(VARCHAR(10), A.orderdate1, 120) as dateorder FROM TB_eDIS_ORDER_PLAN   A 
 LEFT JOIN tb_EDIS_MASTER C ON A.partno=C.partno

 where C.parttype=@parttype and CONVERT(VARCHAR(10),A.orderdate1 , 120) ='" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "'
  group by C.model,A.partno,C.parttype,CONVERT(VARCHAR(10),A.orderdate1 , 120)
UNION 
SELECT D.[model],B.[partno],B.parttype,CONVERT(VARCHAR(10), B.date_sys, 120) FROM TB_eDIS_JIS B  
LEFT JOIN tb_EDIS_MASTER D ON B.partno=D.partno
where B.parttype=@parttype and CONVERT(VARCHAR(10), B.date_sys, 120) ='" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "'
group by D.model,B.partno,B.parttype,CONVERT(VARCHAR(10), B.date_sys, 120)) order by c.model,a.partno asc"

        End If
        '*************************************************************************************************
        Dim adapter As New SqlDataAdapter(selectSQL, conn)
        ' The parameter is added only with the filtered query text, since the unfiltered text has
        ' no @parttype.
        If ComboBoxEdit2.SelectedIndex <> 0 Then
            adapter.SelectCommand.Parameters.AddWithValue("@parttype", If(ComboBoxEdit2.Text, String.Empty))
        End If


        ' This local DataSet hides the field of the same name.
        Dim AdddsPubs As New DataSet("Pubs")

        ' FillSchema applies the source column types before Fill loads the rows into TB_SEQ.
        adapter.FillSchema(AdddsPubs, SchemaType.Source, "TB_SEQ")
        adapter.Fill(AdddsPubs, "TB_SEQ")

        Dim resultTable As DataTable = AdddsPubs.Tables("TB_SEQ")

        Dim row As DataRow

        For Each row In resultTable.Rows
            Dim plan, JIS, delivery, stock, wip, ab, cda As Short
            ' dateorder arrives as yyyy-MM-dd text from CONVERT style 120 and is turned back into
            ' a Date when passed to the get functions.
            dateHeader = row("dateorder").ToString

            ' Each result row costs five more queries, each get function opening its own
            ' connection.
            plan = getPlanOrder(row("partno").ToString, row("dateorder").ToString)
            JIS = getJIS(row("partno").ToString, row("dateorder").ToString)
            delivery = getDelivery(row("partno").ToString, row("dateorder").ToString)
            stock = getStock(row("partno").ToString)
            wip = getWIP(row("partno").ToString)
            ' AB is plan minus JIS, and CDA is delivery plus stock minus plan. For example, plan
            ' 10, JIS 7, delivery 5 and stock 3 give AB 3 and CDA -2. WIP takes no part in either.
            ab = plan - JIS
            cda = (delivery + stock) - plan
            ' Values go in by position, so their order must follow the column order built above;
            ' the dateorder text is converted into the DateTime column.
            table.Rows.Add(row("parttype").ToString, row("model").ToString, row("partno").ToString, row("dateorder").ToString, plan, JIS, delivery, stock, wip, ab, cda)

        Next row

        'ตั้งชื่อตัวเอง
        GridView1.ViewCaption = dateHeader
        ' Runs again after the rows are in, so captions, the date format and footer summaries are
        ' set against the newly bound table.
        SettingGridview()
        'เปลี่ยนขนาดความกว้างของขนาดตัวหนังชือ
        GridView1.BestFitColumns()
        End Using
    End Sub

    'Function getPlanOrder
    Private Function getPlanOrder(ByVal partno As String, ByVal sysdate As Date) As Short
        Dim myConnection As New SqlConnection(Connect.ConnectionString)

        ' Sums qty over the part's order-plan rows on that date. Without GROUP BY the aggregate
        ' always yields one row, so ISNULL turns an empty match into 0.
        Dim SQLStr As String = "select isnull(sum(qty),0) from tb_edis_order_plan where partno=@partno and CONVERT(VARCHAR(10),orderdate1 , 120)  ='" & Format(sysdate, "yyyy-MM-dd") & "'"
        Dim myCMD As New SqlCommand(SQLStr, myConnection)
        myCMD.Parameters.AddWithValue("@partno", partno)

        myConnection.Open()
        ' The Integer is narrowed to Short on return, so a total beyond the Short range raises an
        ' overflow.
        Dim intResult As Integer = myCMD.ExecuteScalar()
        myConnection.Close()
        Return intResult
    End Function

    'Function getJIS
    Private Function getJIS(ByVal partno As String, ByVal sysdate As Date) As Short
        Dim myConnection As New SqlConnection(Connect.ConnectionString)

        ' Counts the part's JIS rows on that date. With GROUP BY, an empty match returns no row,
        ' ExecuteScalar gives Nothing, and the assignment to Integer turns that into 0.
        Dim SQLStr As String = "select isnull(count(partno),0) from TB_eDIS_JIS where partno=@partno and CONVERT(VARCHAR(10),date_sys , 120)  ='" & Format(sysdate, "yyyy-MM-dd") & "' group by partno "
        Dim myCMD As New SqlCommand(SQLStr, myConnection)
        myCMD.Parameters.AddWithValue("@partno", partno)

        myConnection.Open()
        Dim intResult As Integer = myCMD.ExecuteScalar()
        myConnection.Close()
        Return intResult
    End Function

    'Function getDelivery
    Private Function getDelivery(ByVal partno As String, ByVal sysdate As Date) As Short
        Dim myConnection As New SqlConnection(Connect.ConnectionString)

        ' Same count as getJIS, limited to rows with delivery_status 1, so for the same part and
        ' date it is never above getJIS.
        Dim SQLStr As String = "select isnull(count(partno),0) from TB_eDIS_JIS where delivery_status=1 and  partno=@partno and CONVERT(VARCHAR(10),date_sys , 120)  ='" & Format(sysdate, "yyyy-MM-dd") & "' group by partno "
        Dim myCMD As New SqlCommand(SQLStr, myConnection)
        myCMD.Parameters.AddWithValue("@partno", partno)

        myConnection.Open()
        Dim intResult As Integer = myCMD.ExecuteScalar()
        myConnection.Close()
        Return intResult
    End Function

    'Function getStock
    Private Function getStock(ByVal partno As String) As Short
        Dim myConnection As New SqlConnection(Connect.ConnectionString)

        ' Counts the part's finished-goods rows with status_delivery 0 over all dates. An empty
        ' match also ends as 0 through ExecuteScalar returning Nothing.
        Dim SQLStr As String = "select isnull(COUNT(partno),0) FROM TB_eDIS_FGSTOCK  where status_delivery = 0   and  partno=@partno  group by partno "
        Dim myCMD As New SqlCommand(SQLStr, myConnection)
        myCMD.Parameters.AddWithValue("@partno", partno)

        myConnection.Open()
        Dim intResult As Integer = myCMD.ExecuteScalar()
        myConnection.Close()
        Return intResult
    End Function

    'Function getWIP
    Private Function getWIP(ByVal partno As String) As Short
        Dim myConnection As New SqlConnection(Connect.ConnectionString)

        ' Counts the part's production-plan rows with status_fgstock 0 over all dates, handling an
        ' empty match the same way as getStock.
        Dim SQLStr As String = "select isnull(COUNT(partno),0) FROM TB_eDIS_PRODUCTION_ORDER_PLAN   where status_fgstock = 0   and  partno=@partno group by partno "
        Dim myCMD As New SqlCommand(SQLStr, myConnection)
        myCMD.Parameters.AddWithValue("@partno", partno)

        myConnection.Open()
        Dim intResult As Integer = myCMD.ExecuteScalar()
        myConnection.Close()
        Return intResult
    End Function
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GridControl1.Paint
        ' Recomputes the separators on every paint so they follow scrolling and resizing, then
        ' fills each one in gray over the grid.
        Dim grid As GridControl = DirectCast(sender, GridControl)
        Dim view As GridView = DirectCast(grid.MainView, GridView)

        ' Draw the lines based on the intervals 
        UpdateLines(view)
        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line
    End Sub

    Private Sub UpdateLines(ByVal view As GridView)
        ' Cleared first so lines from an earlier paint do not linger at old positions.
        lines.Clear()
        'รอบสุดท้าย
        Dim viewInfo As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        ' OfType keeps only data rows from the view's current row info, so group rows get no line.
        Dim dataRowInfos As New List(Of GridDataRowInfo)(viewInfo.RowsInfo.OfType(Of GridDataRowInfo)())
        'เข้าไปดูทีละ Row รอบสุดท้าย
        Dim rowInfo As GridDataRowInfo
        Dim datelastrow As DateTime = DateTime.MinValue
        'loop ก่อนกรอก
        For i As Integer = 0 To dataRowInfos.Count - 1
            rowInfo = dataRowInfos(i)
            ' Each line is one pixel high, sits one pixel above the row's top edge and spans the
            ' row's width.
            lines.Add(New Rectangle(rowInfo.Bounds.Left, rowInfo.Bounds.Top - 1, rowInfo.Bounds.Width, 1)) '1 หมายถึงความหนาของเส้น
        Next
    End Sub
    '******************************************
    Private Sub SettingGridview()
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(GridControl1.FocusedView, GridView)


        ' Looks columns up by field name, so it depends on the schema built in Load and
        ' sbSearch_Click.
        GridView1.OptionsFind.AlwaysVisible = False

        'Expand All Group By
        Me.GridView1.ExpandAllGroups()


        'เปลี่ยนชื่อคอลัม
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("part").Caption = "Part No."
        GridView1.Columns("dateorder").Caption = "Date"
        GridView1.Columns("plan").Caption = "Plan Order(A)"
        GridView1.Columns("jis").Caption = "JIS Order(B)"
        GridView1.Columns("delivery").Caption = "Delivery(C)"
        GridView1.Columns("stock").Caption = "Stock(D)"
        GridView1.Columns("wip").Caption = "WIP(E)"
        GridView1.Columns("AB").Caption = "ผลต่าง Plan & JIS(A-B)"
        GridView1.Columns("CDA").Caption = "เป้าหมายการผลิต(C+D)-A"

        GridView1.Columns("parttype").Caption = "Type"
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        '*******************************************************************************
        ' Clear up "weird" nondefault values 
        GridView1.GroupSummary.Clear()

        ' Format date column
        GridView1.Columns("dateorder").DisplayFormat.FormatType = FormatType.DateTime
        ' Shows the DateTime values as day, abbreviated month and year.
        GridView1.Columns("dateorder").DisplayFormat.FormatString = "dd-MMM-yyyy"

        GridView1.BestFitColumns()
        '*******************************************************************************
        ' แถวแรก Header
        ' ทำตัวเลือก Checkbox Field ต่างตามที่ต้องการ
        For j As Integer = 0 To GridView1.Columns.Count - 1
            ' Every column gets a checked-list filter popup, so several values can be ticked at
            ' once.
            GridView1.Columns(j).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next

        '**************************************************************
        ' แถว Footer
        Try
            ' Part No. counts rows and the five quantity columns are summed, while AB and CDA get
            ' no footer total. Any failure here is swallowed.
            GridView1.Columns("part").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            GridView1.Columns("plan").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridView1.Columns("jis").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridView1.Columns("delivery").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridView1.Columns("stock").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridView1.Columns("wip").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Styles only the CDA and AB cells. CDA above 0 gets bold white text on green, and 0 or below
    ''' gets red, so CDA -2 shows red. AB above 0 gets bold red text, and 0 or below gets green.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim View As GridView = sender
        ' Both values are read for every cell the grid styles, before the field name is checked.
        Dim CDA As Short = CType(View.GetRowCellValue(e.RowHandle, View.Columns("CDA")), Short)
        If e.Column.FieldName = "CDA" Then
            If CDA > 0 Then
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Green
            Else
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Red
            End If
        End If

        Dim AB As Short = CType(View.GetRowCellValue(e.RowHandle, View.Columns("AB")), Short)
        If e.Column.FieldName = "AB" Then
            If AB > 0 Then
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.Red
            Else
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.Green
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' While the main form's connect button reads Offline, ticks do nothing and the counter
            ' stays put.
            If frmMain.btConnect.Caption = "Offline" Then
                Return
            End If
            ' lbCount runs from 0 to 4, and the tick that finds 4 resets it and clicks sbSearch,
            ' so a search runs every fifth tick. Errors such as non-numeric label text are
            ' swallowed.
            If CInt(lbCount.Text) < 4 Then
                lbCount.Text = CInt(lbCount.Text) + 1
            Else
                lbCount.Text = 0
                sbSearch.PerformClick()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        ' Forcing the box back to unchecked raises this handler again, which returns at the same
        ' check, so nothing is saved or started while offline.
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Return
        End If

        ' Checking resets the counter, starts the timer, stores 1 and searches at once. Unchecking
        ' stops the timer and stores 0. The label turns green or red to match.
        If CheckEdit1.CheckState = CheckState.Checked Then
            lbCount.Text = 0
            Timer1.Enabled = True
            lbCount.BackColor = Color.Green
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_21 = 1
            My.Settings.Save()

            sbSearch.PerformClick()
        Else
            lbCount.Text = 0
            Timer1.Enabled = False

            lbCount.BackColor = Color.Red
            lbCount.ForeColor = Color.White
            My.Settings.myRefresh_21 = 0
            My.Settings.Save()
        End If

    End Sub

    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        ' Re-applies the grid options and the size typed in txtFont, then saves it. Text that
        ' Convert.ToSingle cannot parse throws before the save, so the stored size keeps its old
        ' value.
        Try
            'ตั้งค่าตารางกริต
            GridView1.OptionsView.ShowIndicator = False 'ไม่ให้แสดงลำดับ Row จาก0..x
            'เลือกได้เฉพาะแถวความกว้าง 1 แถวตลอดดดด
            GridView1.FocusRectStyle = DrawFocusRectStyle.RowFocus
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False
            'กำหนดตัวอักษร
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            'เปลี่ยนขนาดความกว้างของขนาดตัวหนังชือ
            GridView1.BestFitColumns()
            My.Settings.myFontSize_21 = txtFont.Text
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub XtraForm21_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stopping the timer first keeps a tick from starting a search while the form closes.
        Timer1.Enabled = False


        ' CheckState is stored as its number, Unchecked 0 and Checked 1, matching the value 1 that
        ' Load compares with.
        My.Settings.myRefresh_21 = CheckEdit1.CheckState
        My.Settings.myFontSize_21 = txtFont.Text
        My.Settings.Save()
    End Sub


End Class
