' Builds two pivot reports from rows of TB_eDIS_JIS. Each report has its own pair of date editors,
' and both share a part-type combo box. Load maximizes the form, sets all four date editors to
' today with a day-month-year mask, and selects the first combo entry. The first search clears
' PivotGridControl1 and runs Grid1, which counts delivered rows per part and delivery day. The
' second search runs Grid2, which counts rows per part and system day where the delivery day is
' missing or differs from the system day. Both searches stop when the main form's connect button
' reads "Offline", and each grid has its own clear and Excel export buttons.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Public Class XtraForm20

    Private Sub XtraForm20_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' DateEdit1 and DateEdit2 bound the Grid1 query; DateEdit3 and DateEdit4 bound the Grid2
        ' query.
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now
        DateEdit3.EditValue = Date.Now
        DateEdit4.EditValue = Date.Now
        With Me.DateEdit1.Properties
            ' An en-US culture fixes the MMM part of the mask to English three-letter month
            ' abbreviations, whatever the machine's culture is.
            .Mask.Culture = New System.Globalization.CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With

        With Me.DateEdit2.Properties
            .Mask.Culture = New System.Globalization.CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With

        With Me.DateEdit3.Properties
            .Mask.Culture = New System.Globalization.CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With

        With Me.DateEdit4.Properties
            .Mask.Culture = New System.Globalization.CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With
        ' Index 0 selects the query text without a parttype condition in both Grid1 and Grid2. Any
        ' other entry filters by the combo's Text.
        ComboBoxEdit2.SelectedIndex = 0
        ClearPivotGrid()
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            ' Only the exact caption "Offline" on the main form's button blocks the search.
            ' Connection or query errors from Grid1 are caught below and shown as a message box.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            ' Grid1 adds fields without removing old ones, so this clear keeps repeated searches
            ' from stacking duplicate field sets.
            ClearPivotGrid()
            Grid1()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ClearPivotGrid()
    End Sub
    Private Sub ClearPivotGrid()
        ' BeginUpdate/EndUpdate batches the clear into one refresh, and Finally still runs
        ' EndUpdate if clearing throws.
        PivotGridControl1.BeginUpdate()
        Try
            PivotGridControl1.Fields.Clear()
            PivotGridControl1.DataSource = Nothing
        Finally
            PivotGridControl1.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the query text from the combo, fills a DataSet through the adapter, binds the table
    ''' to PivotGridControl1 and adds the pivot fields. SqlDataAdapter.Fill opens the connection and
    ''' closes it again when it finds it closed.
    ''' </summary>
    Private Sub Grid1()
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim SqlCmd As String
        If ComboBoxEdit2.SelectedIndex = 0 Then
            ' CONVERT to VARCHAR(10) with style 120 keeps only the yyyy-mm-dd part of
            ' delivery_date. Converting that back to DATETIME gives midnight of the same day, so
            ' rows at different times on one day fall into the same group. The WHERE clause
            ' compares this string to the parameters as text. That works because the ISO form
            ' sorts in date order, and it includes both end days in full.
            SqlCmd = "SELECT " & vbNewLine &
      "  a.partno," & vbNewLine &
      "  a.model," & vbNewLine &
      "  a.partname,a.parttype," & vbNewLine &
      "  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.delivery_date, 120), 120) AS date_sys," & vbNewLine &
      "  Count(a.partno) AS Qty" & vbNewLine &
      "FROM" & vbNewLine &
      "  TB_eDIS_JIS a" & vbNewLine &
      "WHERE" & vbNewLine &
      "  a.delivery_status = 1 and CONVERT (VARCHAR(10),delivery_date, 120) between @date1 And @date2 " & vbNewLine &
      "GROUP BY" & vbNewLine &
      "  a.partno," & vbNewLine &
      "  a.model," & vbNewLine &
      "  a.partname,a.parttype," & vbNewLine &
      "  CONVERT(VARCHAR(10), a.delivery_date, 120)"
        Else
            ' Same query as above, with an extra match on parttype.
            SqlCmd = "SELECT " & vbNewLine &
      "  a.partno," & vbNewLine &
      "  a.model," & vbNewLine &
      "  a.partname,a.parttype," & vbNewLine &
      "  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.delivery_date, 120), 120) AS date_sys," & vbNewLine &
      "  Count(a.partno) AS Qty" & vbNewLine &
      "FROM" & vbNewLine &
      "  TB_eDIS_JIS a" & vbNewLine &
      "WHERE a.parttype=@parttype and  " & vbNewLine &
      "  a.delivery_status = 1 and CONVERT (VARCHAR(10),delivery_date, 120) between @date1 And @date2 " & vbNewLine &
      "GROUP BY" & vbNewLine &
      "  a.partno," & vbNewLine &
      "  a.model," & vbNewLine &
      "  a.partname,a.parttype," & vbNewLine &
      "  CONVERT(VARCHAR(10), a.delivery_date, 120)"
        End If
        Dim myAdapter As New SqlDataAdapter(SqlCmd, myConnection)
        ' @parttype is added in both branches even though only the second query text refers to it.
        myAdapter.SelectCommand.Parameters.AddWithValue("@parttype", ComboBoxEdit2.Text)
        ' Format with "yyyy-MM-dd" produces the same 10-character shape as CONVERT style 120, so
        ' the string BETWEEN above compares whole days.
        myAdapter.SelectCommand.Parameters.AddWithValue("@date1", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
        myAdapter.SelectCommand.Parameters.AddWithValue("@date2", Format(DateEdit2.DateTime, "yyyy-MM-dd"))
        Dim myDataSet As New DataSet()

        ' The table name given here is the key used to read the table back when binding.
        myAdapter.Fill(myDataSet, "TB_eDIS_JIS")


        PivotGridControl1.DataSource = myDataSet.Tables("TB_eDIS_JIS")


        ' These four row fields split each count by model, type, part name and part number.
        Dim model As PivotGridField = New PivotGridField("model", PivotArea.RowArea)
        model.Caption = "Model"
        Dim parttype As PivotGridField = New PivotGridField("parttype", PivotArea.RowArea)
        parttype.Caption = "Type"
        Dim partname As PivotGridField = New PivotGridField("partname", PivotArea.RowArea)
        partname.Caption = "Part Name"
        Dim partno As PivotGridField = New PivotGridField("partno", PivotArea.RowArea)
        partno.Caption = "Part No."

        ' date_sys holds the midnight value built in the query, so the grid gets one column per
        ' day, shown as dd-MMM-yyyy.
        Dim delivery_date As PivotGridField = New PivotGridField("date_sys", PivotArea.ColumnArea)
        delivery_date.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        delivery_date.ValueFormat.FormatString = "dd-MMM-yyyy"
        delivery_date.Caption = "วันที่"
        delivery_date.Width = 100

        Dim partno_data As PivotGridField = New PivotGridField("partno", PivotArea.FilterArea)
        partno_data.Caption = "Part No."
        Dim delivery_date_data As PivotGridField = New PivotGridField("date_sys", PivotArea.FilterArea)
        delivery_date_data.Caption = "วันที่"
        delivery_date_data.ValueFormat.FormatString = "dd-MMM-yyyy"

        ' Qty already holds COUNT per group. A data field's default Sum summary then totals those
        ' counts for every row and column cell.
        Dim Qty_header As PivotGridField = New PivotGridField("Qty", PivotArea.DataArea)
        Qty_header.Caption = "จำนวนที่ส่ง"
        Qty_header.Width = 100


        ' Only the fields in this array reach the grid.
        PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {delivery_date, model, parttype, partname, partno, Qty_header})
        PivotGridControl1.BestFit()
    End Sub
    ''' <summary>
    ''' Clears PivotGridControl2 itself before querying, unlike Grid1, which relies on its caller to
    ''' clear first.
    ''' </summary>
    Private Sub Grid2()
        PivotGridControl2.BeginUpdate()
        Try
            PivotGridControl2.Fields.Clear()
            PivotGridControl2.DataSource = Nothing
        Finally
            PivotGridControl2.EndUpdate()
        End Try
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim SqlCmd As String
        If ComboBoxEdit2.SelectedIndex = 0 Then
            ' Groups by system day and delivery day. Rows are kept only when their date_sys day
            ' lies in range and their delivery day is NULL or differs from the system day. For
            ' example, a row delivered the day after its date_sys is counted, a row delivered the
            ' same day is dropped, and a row with no delivery_date is counted. This query has no
            ' delivery_status condition.
            SqlCmd = "SELECT " & vbNewLine &
            "  a.partno," & vbNewLine &
            "  a.model," & vbNewLine &
            "  a.partname,a.parttype,  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.date_sys, 120), 120) AS date_sys," & vbNewLine &
            "  CONVERT(VARCHAR(10), a.delivery_date, 120) AS delivery_date," & vbNewLine &
            "  Count(a.partno) AS Qty" & vbNewLine &
            "FROM" & vbNewLine &
            "  TB_eDIS_JIS a" & vbNewLine &
            "WHERE   CONVERT(VARCHAR(10),a.date_sys, 120) between  @date1 and  @date2 AND " & vbNewLine &
            "  CONVERT(VARCHAR(10),a.date_sys, 120) =  CONVERT(VARCHAR(10),a.date_sys, 120)  AND " & vbNewLine &
            "  (CONVERT(VARCHAR(10), a.delivery_date, 120) IS NULL OR " & vbNewLine &
            "  CONVERT(VARCHAR(10), a.delivery_date, 120) <>  CONVERT(VARCHAR(10),a.date_sys, 120) )" & vbNewLine &
            "GROUP BY" & vbNewLine &
            "  a.partno," & vbNewLine &
            "  a.model," & vbNewLine &
            "  a.partname,a.parttype," & vbNewLine &
            "  CONVERT(VARCHAR(10), a.date_sys, 120),  CONVERT(VARCHAR(10), a.delivery_date, 120) order by date_sys asc"
        Else
            ' Same as the query above, plus the parttype match.
            SqlCmd = "SELECT " & vbNewLine &
        "  a.partno," & vbNewLine &
        "  a.model," & vbNewLine &
        "  a.partname, a.parttype, CONVERT(DATETIME, CONVERT(VARCHAR(10), a.date_sys, 120), 120) AS date_sys," & vbNewLine &
        "  CONVERT(VARCHAR(10), a.delivery_date, 120) AS delivery_date," & vbNewLine &
        "  Count(a.partno) AS Qty" & vbNewLine &
        "FROM" & vbNewLine &
        "  TB_eDIS_JIS a" & vbNewLine &
        "WHERE a.parttype=@parttype and  CONVERT(VARCHAR(10),a.date_sys, 120) between  @date1 and  @date2 AND " & vbNewLine &
        "  CONVERT(VARCHAR(10),a.date_sys, 120) =  CONVERT(VARCHAR(10),a.date_sys, 120)  AND " & vbNewLine &
        "  (CONVERT(VARCHAR(10), a.delivery_date, 120) IS NULL OR " & vbNewLine &
        "  CONVERT(VARCHAR(10), a.delivery_date, 120) <>  CONVERT(VARCHAR(10),a.date_sys, 120) )" & vbNewLine &
        "GROUP BY" & vbNewLine &
        "  a.partno," & vbNewLine &
        "  a.model," & vbNewLine &
        "  a.partname,a.parttype," & vbNewLine &
        "  CONVERT(VARCHAR(10), a.date_sys, 120),  CONVERT(VARCHAR(10), a.delivery_date, 120) order by date_sys asc"
        End If
        Dim myAdapter As New SqlDataAdapter(SqlCmd, myConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@parttype", ComboBoxEdit2.Text)
        ' Here the date range applies to date_sys, taken from DateEdit3 and DateEdit4.
        myAdapter.SelectCommand.Parameters.AddWithValue("@date1", Format(DateEdit3.DateTime, "yyyy-MM-dd"))
        myAdapter.SelectCommand.Parameters.AddWithValue("@date2", Format(DateEdit4.DateTime, "yyyy-MM-dd"))
        Dim myDataSet As New DataSet()

        myAdapter.Fill(myDataSet, "TB_eDIS_JIS2")


        PivotGridControl2.DataSource = myDataSet.Tables("TB_eDIS_JIS2")


        Dim model As PivotGridField = New PivotGridField("model", PivotArea.RowArea)
        model.Caption = "Model"
        Dim parttype As PivotGridField = New PivotGridField("parttype", PivotArea.RowArea)
        parttype.Caption = "Type"
        Dim partname As PivotGridField = New PivotGridField("partname", PivotArea.RowArea)
        partname.Caption = "Part Name"
        Dim partno As PivotGridField = New PivotGridField("partno", PivotArea.RowArea)
        partno.Caption = "Part No."

        ' One column per system day, built the same way as the day column in Grid1.
        Dim date_sys As PivotGridField = New PivotGridField("date_sys", PivotArea.ColumnArea)
        date_sys.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        date_sys.ValueFormat.FormatString = "dd-MMM-yyyy"
        date_sys.Caption = "วันที่รับ JIS"
        date_sys.Width = 100

        Dim partno_data As PivotGridField = New PivotGridField("partno", PivotArea.FilterArea)
        partno_data.Caption = "Part No."
        Dim date_sys_data As PivotGridField = New PivotGridField("date_sys", PivotArea.FilterArea)
        date_sys_data.ValueFormat.FormatString = "dd-MMM-yyyy"
        date_sys_data.Caption = "วันที่รับ JIS"

        Dim Qty_header As PivotGridField = New PivotGridField("Qty", PivotArea.DataArea)
        Qty_header.Caption = "จำนวนที่ส่ง"
        Qty_header.Width = 100

        ' delivery_date arrives as a yyyy-mm-dd string or NULL, placed in the data area beside
        ' Qty.
        Dim delivery_date As PivotGridField = New PivotGridField("delivery_date", PivotArea.DataArea)
        delivery_date.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        delivery_date.Caption = "วันที่ส่ง"
        ' Max over ISO date strings picks the latest delivery day in each group, because text
        ' order matches date order.
        delivery_date.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Max
        delivery_date.Width = 100

        PivotGridControl2.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {date_sys, model, parttype, partname, partno, Qty_header, delivery_date})
        PivotGridControl2.BestFit()
        date_sys_data.Width = 70
        ' Setting the width after BestFit overrides the fitted width for the day columns.
        date_sys.Width = 70

    End Sub


    ''' <summary>
    ''' Grid2 clears its own grid, so this handler only checks the offline caption and catches
    ''' errors.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            Grid2()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        ' Empties PivotGridControl2 the same way ClearPivotGrid empties the first grid.
        PivotGridControl2.BeginUpdate()
        Try
            PivotGridControl2.Fields.Clear()
            PivotGridControl2.DataSource = Nothing
        Finally
            PivotGridControl2.EndUpdate()
        End Try

    End Sub

    Private Sub SimpleButton4_Click(sender As Object, e As EventArgs) Handles SimpleButton4.Click
        Try
            Dim fileDialog As SaveFileDialog = New SaveFileDialog
            fileDialog.Filter = "Excel File | *.xlsx"
            ' Cancelling the dialog skips the export, and file errors are reported through the
            ' Catch below.
            If (fileDialog.ShowDialog(Me) = DialogResult.OK) Then
                Dim xlsOptions As DevExpress.XtraPrinting.XlsxExportOptionsEx = New DevExpress.XtraPrinting.XlsxExportOptionsEx
                ' WYSIWYG writes the grid as it is laid out on screen, keeping its captions and
                ' value formats.
                xlsOptions.ExportType = DevExpress.Export.ExportType.WYSIWYG
                Me.PivotGridControl1.ExportToXlsx(fileDialog.FileName, xlsOptions)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub SimpleButton3_Click(sender As Object, e As EventArgs) Handles SimpleButton3.Click

        Try
            Dim fileDialog As SaveFileDialog = New SaveFileDialog
            fileDialog.Filter = "Excel File | *.xlsx"
            If (fileDialog.ShowDialog(Me) = DialogResult.OK) Then
                Dim xlsOptions As DevExpress.XtraPrinting.XlsxExportOptionsEx = New DevExpress.XtraPrinting.XlsxExportOptionsEx
                xlsOptions.ExportType = DevExpress.Export.ExportType.WYSIWYG
                ' Exports the second grid with the same settings as the first grid's export.
                Me.PivotGridControl2.ExportToXlsx(fileDialog.FileName, xlsOptions)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub


End Class
