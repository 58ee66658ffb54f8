' Loads COCKPIT rows from TB_eDIS_JIS for a chosen date range into a DevExpress grid, counts
' delivered and undelivered rows, and marks breaks in the csn_no sequence on the startcsn column.
' sbSearch_Click drives each load: GetTable queries the database and builds a DataTable with a
' computed timediff column, SettingGridview sets captions and formats, and the sequence check then
' colors cells through CellColorHelper. The RowStyle and RowCellStyle handlers color rows and
' cells whenever the grid draws, and the Paint handler draws a thin gray line above each visible
' data row. CheckEdit1 turns on Timer1, which counts ticks in lbCount and reruns the search every
' 30th tick. Font size, sort order and the refresh flag persist in My.Settings, and most actions
' do nothing while frmMain's connect button caption reads "Offline".
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid
Public Class XtraForm8
    ''' <summary>
    ''' Running totals filled by GetTable during one load; GetTable writes them to the labels and
    ''' resets them to zero, so each load counts from zero.
    ''' </summary>
    Dim deliveredCount As Integer = 0
    Dim stockCount As Integer = 0
    ''' <summary>
    ''' Built in the constructor after InitializeComponent, because it is bound to GridView1, which
    ''' must already exist.
    ''' </summary>
    Dim _CellColorHelper As CellColorHelper
    ''' <summary>
    ''' Rebuilt by UpdateLines on every Paint and then drawn by the Paint handler, so the list
    ''' always matches the rows currently on screen.
    ''' </summary>
    Private lines As List(Of Rectangle) = New List(Of Rectangle)()
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(GridView1)


    End Sub
    Private Sub sbSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbSearch.Click
        ' The caption of frmMain's connect button is the only connection signal used here; while
        ' it reads "Offline" no query runs.
        If frmMain.btConnect.Caption = "Offline" Then
            Return
        End If
        Try
            ' With auto refresh on, the range is limited to 7 days; DateDiff counts day
            ' boundaries, so a span of exactly 7 is allowed and 8 is not. After the warning the
            ' dates are reset to yesterday through today, and the load below uses the reset range.
            If DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime) > 7 And CheckEdit1.CheckState = CheckState.Checked Then
                XtraMessageBox.Show("ไม่สามารถเรียกดูข้อมูล เกิน 7 วัน")
                DateEdit1.EditValue = Date.Now.AddDays(-1)
                DateEdit2.EditValue = Date.Now
            Else
            End If
            ' Errors from loading or column setup are shown here. The sequence check below then
            ' runs on whatever the grid currently holds.
            GridControl1.DataSource = GetTable()

            ' Must run after DataSource is set, because it addresses columns by the field names
            ' that GetTable created.
            SettingGridview()
            GridView1.Columns.Item("bgcolor").Width = 50
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
        Try
            ' Index 0 is ascending order, so each row's csn_no should be the previous row's plus
            ' one; otherwise it should be the previous minus one. Example in ascending order: 101,
            ' 102, 104 gives row 2 an expected 103, so its startcsn cell turns red. Row 0 has no
            ' predecessor and is never colored. The check follows the grid's current row order,
            ' and a csn_no that cannot convert to Integer throws, which ends the check and shows
            ' the message.
            If RadioGroup1.SelectedIndex = 0 Then
                For rs As Integer = 0 To GridView1.RowCount - 1
                    Dim csn_no As Integer = GridView1.GetRowCellValue(rs, "csn_no")
                    If rs = 0 Then
                        If csn_no = csn_no Then
                        End If
                    Else
                        Dim csn_no2 As Integer = GridView1.GetRowCellValue(rs - 1, "csn_no") + 1
                        If csn_no = csn_no2 Then
                            _CellColorHelper.SetCellColor(rs, GridView1.Columns("startcsn"), Color.Transparent)
                        Else
                            _CellColorHelper.SetCellColor(rs, GridView1.Columns("startcsn"), Color.Red)
                        End If

                    End If

                Next
            Else
                For rs As Integer = 0 To GridView1.RowCount - 1
                    Dim csn_no As Integer = GridView1.GetRowCellValue(rs, "csn_no")
                    If rs = 0 Then
                        If csn_no = csn_no Then
                        End If
                    Else
                        Dim csn_no2 As Integer = GridView1.GetRowCellValue(rs - 1, "csn_no") - 1
                        If csn_no = csn_no2 Then
                            _CellColorHelper.SetCellColor(rs, GridView1.Columns("startcsn"), Color.Transparent)
                        Else
                            _CellColorHelper.SetCellColor(rs, GridView1.Columns("startcsn"), Color.Red)
                        End If

                    End If

                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Opens with the range yesterday through today.
    ''' </summary>
    Private Sub XtraForm8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = Date.Now.AddDays(-1)
        DateEdit2.EditValue = Date.Now

        ' The en-US culture keeps the month abbreviations in dd-MMM-yyyy in English, whatever the
        ' system culture is.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        ''Show Group Footer
        GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
        ' These view options copy the state of frmMain's toggles when the form opens; later
        ' changes to those toggles are not picked up here.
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

        ' The stored size must parse as a number for Convert.ToSingle below, and this handler has
        ' no Try block around it.
        txtFont.Text = My.Settings.myFontSize_8
        '====== Set Font Size ========
        Dim mFont As String = txtFont.Text
        GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(mFont))
        GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(mFont))
        GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(mFont))
        GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(mFont))
        GridView1.BestFitColumns()
        ' The timer stays off here; it is only started through the CheckEdit1 handler below.
        Timer1.Enabled = False
        Me.WindowState = FormWindowState.Maximized
        ' Assigning these can raise the change handlers below, so a saved refresh flag of 1 starts
        ' Timer1 and runs a search as the form opens.
        RadioGroup1.SelectedIndex = CInt(My.Settings.mySort_8)
        If CDbl(My.Settings.myRefresh_8) = 1 Then
            CheckEdit1.CheckState = CheckState.Checked
        Else
            CheckEdit1.CheckState = CheckState.Unchecked
        End If

    End Sub
    ''' <summary>
    ''' Runs after the grid has drawn itself, so the gray lines are painted over the rows;
    ''' recomputing them here keeps them aligned after scrolling or resizing.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, _
        ByVal e As PaintEventArgs) Handles GridControl1.Paint

        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)
        UpdateLines(view)
        For Each r As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next r
    End Sub

    Private Sub UpdateLines(ByVal view As GridView)


        lines.Clear()
        ' The view info holds the screen bounds of the rows currently laid out; filtering on
        ' GridDataRowInfo skips group rows, so only data rows get a line.
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()

        Dim prevDate As DateTime = DateTime.MinValue
        For i As Integer = 0 To rows.Count - 1
            Dim row As GridDataRowInfo = rows(i)

            ' A one-pixel-high rectangle placed one pixel above the row's top edge, spanning the
            ' row's width.
            lines.Add(New Rectangle(row.Bounds.Left, row.Bounds.Top - 1, row.Bounds.Width, 1))


        Next i
    End Sub

    ''' <summary>
    ''' The column order added here must match the order of the object array in the Rows.Add call
    ''' below, since values are placed by position. The timediff column is not read from the
    ''' database; it is filled from date_sys.
    ''' </summary>
    Private Function GetTable() As DataTable


        Dim objDS As DataSet = New DataSet("AddPubs")
        Dim objDT As DataTable = objDS.Tables("TB_SEQ")

        objDT = New DataTable

        objDT.Columns.Add("id", GetType(System.String))
        objDT.Columns.Add("delivery_status", GetType(System.Boolean))
        objDT.Columns.Add("sheetno", GetType(System.String))
        objDT.Columns.Add("startcsn", GetType(System.String))
        objDT.Columns.Add("model", GetType(System.String))
        objDT.Columns.Add("bgcolor", GetType(System.String))
        objDT.Columns.Add("partno", GetType(System.String))
        objDT.Columns.Add("reqarrivetime", GetType(System.String))
        objDT.Columns.Add("date_sys", GetType(System.DateTime))
        objDT.Columns.Add("timediff", GetType(System.String))
        objDT.Columns.Add("barcode", GetType(System.String))
        objDT.Columns.Add("csn_no", GetType(System.String))
        objDT.Columns.Add("parttype", GetType(System.String))

        Dim sortOrder As String
        ' Only the literals ASC or DESC are ever appended to the SQL text; the dates travel as
        ' parameters.
        If RadioGroup1.SelectedIndex = 0 Then
            sortOrder = "ASC"

        Else
            sortOrder = "DESC"
        End If

        Dim objConn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connect.ConnectionString)
        objConn.Open()
        Dim objAdapter As SqlClient.SqlDataAdapter = _
            New SqlClient.SqlDataAdapter("SELECT id,delivery_status,sheetno,startcsn,model,bgcolor,partno,reqarrivetime,date_sys,barcode,csn_no,parttype FROM TB_eDIS_JIS where parttype='COCKPIT' and CONVERT (VARCHAR(10),date_sys, 120) between @date1 And @date2 " & "order by startcsn " & sortOrder, objConn)
        objAdapter.SelectCommand.Parameters.AddWithValue("@date1", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
        objAdapter.SelectCommand.Parameters.AddWithValue("@date2", Format(DateEdit2.DateTime, "yyyy-MM-dd"))

        ''อ่านข้อมูลเข้า DataSet
        Dim objDataSet As DataSet = New DataSet("Pubs")

        ' FillSchema loads column types and keys from the source before Fill adds the rows.
        objAdapter.FillSchema(objDataSet, SchemaType.Source, "TB_SEQ")
        objAdapter.Fill(objDataSet, "TB_SEQ")
        objConn.Close()

        '--- Process the DataSet. 
        Dim table As DataTable = objDataSet.Tables("TB_SEQ")
        For Each row As DataRow In table.Rows

            Dim diff As Object
            ' Undelivered rows get timediff as the number of minute boundaries between date_sys
            ' and now; delivered rows get an empty string, which RowCellStyle leaves unstyled.
            ' Example: date_sys at 10:00 and now 11:35 gives 95, shown in red.
            If CBool(row("delivery_status")) = False Then
                stockCount = stockCount + 1
                diff = DateDiff(DateInterval.Minute, CDate(row("date_sys")), Date.Now)
            Else
                deliveredCount = deliveredCount + 1
                diff = ""
            End If

            objDT.Rows.Add(New Object() {row("id"), row("delivery_status"), row("sheetno"), row("startcsn"), row("model"), row("bgcolor"), row("partno"), row("reqarrivetime"), row("date_sys"), diff, row("barcode"), row("csn_no"), row("parttype")})

        Next

        ' Labels receive this load's totals, then the counters go back to zero for the next load.
        lbCountDelivery.Text = deliveredCount
        lbCountStock.Text = stockCount
        deliveredCount = 0
        stockCount = 0
        Return objDT
    End Function

    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim view As GridView = TryCast(sender, GridView)

        ' Negative handles belong to non-data rows such as group rows or the auto-filter row,
        ' which carry no delivery_status value.
        If e.RowHandle >= 0 Then

            ' Delivered rows are shown green with white text; undelivered rows keep the default
            ' look.
            Dim value As Boolean = CBool(view.GetRowCellValue(e.RowHandle, view.Columns("delivery_status")))
            If value = True Then
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Green
                e.Appearance.BackColor2 = Color.Green
            End If
        End If
    End Sub


    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView1.RowCellStyle

        Dim view As GridView = TryCast(sender, GridView)
        ' Read for every cell but used only when the bgcolor cell itself is being styled.
        Dim ss As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("bgcolor")).ToString()

        If e.Column.FieldName = "bgcolor" Then
            If Not ss = "" Then

                Dim tmp As String = ss
                ' The cell text is taken as a color name; fore and back colors are set to the same
                ' color, so the cell shows a solid swatch and its text cannot be seen.
                Dim color__1 As Color = Color.FromName(tmp)
                Dim color__2 As Color = Color.FromName(tmp)
                e.Appearance.ForeColor = color__1
                e.Appearance.BackColor = color__2
            End If

        End If
        Dim sdiff As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("timediff")).ToString()

        If e.Column.FieldName = "timediff" Then
            If Not sdiff = "" Then


                ' Thresholds in minutes: 90 or more is red, 60 to 89 is orange, and below 60 is
                ' white. Example: 75 falls in the orange band.
                If CInt(sdiff) >= 90 Then
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.Red
                ElseIf CInt(sdiff) < 90 And CInt(sdiff) >= 60 Then
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = Color.Orange
                Else
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = Color.White
                End If
            End If
        End If

    End Sub
    Private Sub sbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbClear.Click
        ' Finally makes sure EndUpdate runs even if clearing throws, so the grid is never left
        ' locked against redraws.
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Every column name here must match one that GetTable created; Columns with an unknown name
    ''' yields Nothing, and the assignment that follows throws.
    ''' </summary>
    Private Sub SettingGridview()
        Dim gr As GridView = CType(GridControl1.FocusedView, GridView)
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
        'Clear Group Default
        GridView1.GroupSummary.Clear()

        GridView1.BestFitColumns()
        ' Column 0 is id, so when the footer is shown it displays the row count under that column.
        GridView1.Columns.Item(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.Columns.Item("bgcolor").Width = 50
        ' Hidden from view but still read by the sequence check in sbSearch_Click.
        GridView1.Columns("csn_no").Visible = False

        For cc As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns.Item(cc).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList

        Next
    End Sub

    Private Sub sbFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbFont.Click

        ' Any failure, such as non-numeric text in txtFont, is swallowed. Because the setting is
        ' saved only after the fonts are applied, an invalid size is never stored.
        Try

            ' ========================= Zoom ขนาดของตัวหนังสือ =========================
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False
            '====== Set Font Size ========
            Dim mFont As String = txtFont.Text
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(mFont))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(mFont))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(mFont))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(mFont))
            GridView1.BestFitColumns()
            GridView1.Columns.Item("bgcolor").Width = 50
            My.Settings.myFontSize_8 = txtFont.Text
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged

        ' While offline, auto refresh cannot be switched on; forcing Unchecked raises this handler
        ' again, and that call also returns here.
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Return
        End If
        If CheckEdit1.CheckState = CheckState.Checked Then
            ' Unlike sbSearch_Click, a range over 7 days is reset here without a warning before
            ' the first refresh.
            If DateDiff(DateInterval.Day, DateEdit1.DateTime, DateEdit2.DateTime) > 7 Then
                DateEdit1.EditValue = Date.Now.AddDays(-1)
                DateEdit2.EditValue = Date.Now

            End If

            ' lbCount serves as the tick counter that Timer1_Tick reads, so it restarts from 0
            ' each time refresh is switched on.
            lbCount.Text = 0
            Timer1.Enabled = True


            lbCount.BackColor = Color.Green
            lbCount.ForeColor = Color.White

            My.Settings.myRefresh_8 = 1
            My.Settings.Save()
            ' Runs a search at once instead of waiting for the first full cycle.
            sbSearch.PerformClick()

        Else
            lbCount.Text = 0
            Timer1.Enabled = False

            lbCount.BackColor = Color.Red
            lbCount.ForeColor = Color.White

            My.Settings.myRefresh_8 = 0
            My.Settings.Save()

        End If

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Return
            End If
            ' The label text is the counter: ticks 1 through 29 raise it from 0 to 29, and the
            ' 30th tick resets it to 0 and searches. While offline the count stays where it is,
            ' and errors are ignored so the timer keeps running.
            If CInt(lbCount.Text) < 29 Then
                lbCount.Text = CInt(lbCount.Text) + 1
            Else
                lbCount.Text = 0
                sbSearch.PerformClick()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub XtraForm7_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stops auto refresh so no tick runs a search against a form that is closing.
        Timer1.Enabled = False
    End Sub

    Private Sub RadioGroup1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroup1.SelectedIndexChanged
        If frmMain.btConnect.Caption = "Offline" Then
            Return
        End If
        ' The search runs before the new index is saved; while offline, neither the search nor the
        ' save happens.
        sbSearch.PerformClick()
        My.Settings.mySort_8 = RadioGroup1.SelectedIndex
        My.Settings.Save()
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs)
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Copies frmMain's connection caption into lbConnect on each tick, as white text on red for
    ''' Offline and on green for Online.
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


    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress

        With e
            ' Enter in the font box applies and saves the size through the same path as the font
            ' button.
            If .KeyChar = ChrW(Keys.Enter) Then
                sbFont.PerformClick()
            End If

        End With

    End Sub

End Class
