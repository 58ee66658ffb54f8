' Builds a pivot report of component quantities needed by planned finished-goods orders within a
' date range. Load sets both date editors to today and empties the grid. Search first checks the
' main form's connection caption, then clears the grid. It runs one of two queries chosen by
' RadioGroup1, binds the result and adds pivot fields. Search and Clear both go through
' ClearPivotGrid so fields from an earlier run never stay behind. A header draw handler restyles
' the data-field header.
Imports System.Data.SqlClient
Imports System.Globalization
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Public Class XtraForm25

    Private Sub XtraForm25_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now

        ' The en-US culture keeps the month abbreviation in the dd-MMM-yyyy mask in English
        ' whatever culture the machine uses.
        DateEdit1.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        ' The grid starts with no fields or data; fields are only created by a search.
        ClearPivotGrid()
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            ' When the main form's connect button reads Offline, the search returns silently
            ' without touching the grid.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            ' Clearing first is required because Fields.AddRange appends; without it, each search
            ' would stack a second set of fields on the first.
            ClearPivotGrid()
            ' The data adapter opens and closes this connection itself during Fill.
            Dim sqlConn As New SqlConnection(Connect.ConnectionString)
            ' Index 0 gives a summary by location and component, and index 1 gives a detail by
            ' model and finished-goods part; any other index leaves the grid empty.
            If RadioGroup1.SelectedIndex = 0 Then
                ' qty is the BOM quantity per finished good times the planned quantity, e.g. 3 per
                ' unit on a plan of 50 gives 150. The left join keeps plan rows that have no BOM
                ' entry, with a null component and quantity.
                Dim SQLQuery = "SELECT (select d.location from TB_eDIS_MASTER_COMPONENT d where d.partno=b.part_component) as location," & vbCrLf &
              "  a.orderdate1," & vbCrLf &
              "  b.part_component,(b.qty*a.qty) as qty" & vbCrLf &
                "FROM" & vbCrLf &
                "  TB_eDIS_ORDER_PLAN a" & vbCrLf &
                "  LEFT OUTER JOIN TB_eDIS_BOMLIST b ON (a.partno = b.part_fg) where  " & vbCrLf &
                "  CONVERT(VARCHAR(10),a.orderdate1, 120) between @DateFrom and @DateTo order BY a.orderdate1, b.part_component asc"
                Dim da As SqlDataAdapter = New SqlDataAdapter(SQLQuery, sqlConn)
                ' Style 120 cuts orderdate1 to yyyy-mm-dd text, which compares in date order.
                ' BETWEEN includes both ends and ignores time of day, so equal From and To dates
                ' return every order on that day.
                da.SelectCommand.Parameters.Add("@DateFrom", SqlDbType.VarChar, 10).Value = Format(DateEdit1.DateTime, "yyyy-MM-dd")
                da.SelectCommand.Parameters.Add("@DateTo", SqlDbType.VarChar, 10).Value = Format(DateEdit2.DateTime, "yyyy-MM-dd")
                Dim ds As New DataSet
                Dim pivotField1 As PivotGridField
                Dim pivotField2 As PivotGridField
                Dim pivotField3 As PivotGridField
                Dim pivotField4 As PivotGridField
                da.Fill(ds, "BOMLIST")
                ' The grid reads the table that Fill just created under the name BOMLIST.
                PivotGridControl1.DataSource = ds.Tables("BOMLIST")
                ' Row fields nest in the order they are added, giving Location above Component.
                pivotField1 = New PivotGridField("location", PivotArea.RowArea)
                pivotField1.Caption = "Location"
                pivotField2 = New PivotGridField("part_component", PivotArea.RowArea)
                pivotField2.Caption = "Component"
                pivotField3 = New PivotGridField("orderdate1", PivotArea.ColumnArea)
                pivotField3.ValueFormat.FormatType = FormatType.DateTime
                pivotField3.ValueFormat.FormatString = "dd-MMM-yyyy"
                pivotField3.Caption = "วันที่"
                pivotField3.Width = 100
                pivotField4 = New PivotGridField("orderdate1", PivotArea.FilterArea)
                pivotField4.Caption = "วันที่"
                pivotField4.ValueFormat.FormatString = "dd-MMM-yyyy"
                ' Sums qty over all rows that share a location, component and order date.
                Dim pivotField5 As New PivotGridField("qty", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                pivotField5.Caption = "Total Qty"
                pivotField5.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                PivotGridControl1.Fields.AddRange(New PivotGridField() {pivotField1, pivotField2, pivotField3, pivotField5})
                PivotGridControl1.Appearance.HeaderArea.TextOptions.HAlignment = HorzAlignment.Center
                PivotGridControl1.BestFit()

            ElseIf RadioGroup1.SelectedIndex = 1 Then
                ' ISNULL turns total qty into 0 for plan rows with no BOM match, while qty
                ' component stays null for them.
                Dim SQLQuery = " select (select d.location from TB_eDIS_MASTER_COMPONENT d where d.partno=b.part_component) as location," & vbCrLf &
               " (select c.model from TB_eDIS_MASTER c where c.partno=a.partno) as model  ," & vbCrLf &
              "  a.partno,a.orderdate1," & vbCrLf &
              "  b.part_component,a.qty as 'qty plan',b.qty as 'qty component',ISNULL(b.qty*a.qty,0) as 'total qty'" & vbCrLf &
                "FROM" & vbCrLf &
                "  TB_eDIS_ORDER_PLAN a" & vbCrLf &
                "  LEFT OUTER JOIN TB_eDIS_BOMLIST b ON (a.partno = b.part_fg) where  CONVERT(VARCHAR(10),a.orderdate1, 120) between @DateFrom and @DateTo order BY [model],a.partno asc"
                Dim da As SqlDataAdapter = New SqlDataAdapter(SQLQuery, sqlConn)
                da.SelectCommand.Parameters.Add("@DateFrom", SqlDbType.VarChar, 10).Value = Format(DateEdit1.DateTime, "yyyy-MM-dd")
                da.SelectCommand.Parameters.Add("@DateTo", SqlDbType.VarChar, 10).Value = Format(DateEdit2.DateTime, "yyyy-MM-dd")
                Dim ds As New DataSet
                Dim pivotField1 As PivotGridField
                Dim pivotField2 As PivotGridField
                Dim pivotField3 As PivotGridField
                Dim pivotField4 As PivotGridField
                Dim pivotField5 As PivotGridField
                Dim pivotField6 As PivotGridField
                Dim pivotField7 As PivotGridField
                da.Fill(ds, "BOMLIST")
                PivotGridControl1.DataSource = ds.Tables("BOMLIST")
                pivotField1 = New PivotGridField("model", PivotArea.RowArea)
                pivotField1.Caption = "Model"
                pivotField2 = New PivotGridField("partno", PivotArea.RowArea)
                pivotField2.Caption = "FG Part No."
                pivotField3 = New PivotGridField("location", PivotArea.RowArea)
                pivotField3.Caption = "Location"
                pivotField4 = New PivotGridField("part_component", PivotArea.RowArea)
                pivotField4.Caption = "Component"
                pivotField5 = New PivotGridField("orderdate1", PivotArea.ColumnArea)
                pivotField5.ValueFormat.FormatType = FormatType.DateTime
                pivotField5.ValueFormat.FormatString = "dd-MMM-yyyy"
                pivotField5.Caption = "วันที่"
                pivotField5.Width = 100
                pivotField6 = New PivotGridField("partno", PivotArea.FilterArea)
                pivotField6.Caption = "Part No."
                pivotField7 = New PivotGridField("orderdate1", PivotArea.FilterArea)
                pivotField7.Caption = "วันที่"
                pivotField7.ValueFormat.FormatString = "dd-MMM-yyyy"

                ' qty plan repeats on every component row of an order, so its sum counts the plan
                ' once per component. For example, a plan of 50 with 4 components sums to 200 at
                ' the part level.
                Dim pivotField9 As New PivotGridField("qty plan", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                pivotField9.Caption = "FG Plan Qty "
                pivotField9.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                Dim pivotField10 As New PivotGridField("qty component", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                pivotField10.Caption = "Component Qty "
                pivotField10.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                Dim pivotField11 As New PivotGridField("total qty", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                pivotField11.Caption = "Total Qty"
                pivotField11.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                ' The array order sets the row nesting Model, FG Part No., Location, Component.
                ' partno is added a second time through pivotField6 as a filter-area field.
                PivotGridControl1.Fields.AddRange(New PivotGridField() {pivotField1, pivotField2, pivotField3, pivotField4, pivotField5, pivotField9, pivotField10, pivotField11, pivotField6})
                ' Merges repeated column values into one cell when the grid is printed.
                PivotGridControl1.OptionsPrint.MergeColumnFieldValues = True
                PivotGridControl1.Appearance.HeaderArea.TextOptions.HAlignment = HorzAlignment.Center
                PivotGridControl1.BestFit()
            End If

        Catch ex As Exception
            ' A query, connection or binding error shows its message. The grid keeps whatever
            ' state the failing step left it in.
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub pivotGridControl1_CustomDrawFieldHeader(ByVal sender As Object, ByVal e As PivotCustomDrawFieldHeaderEventArgs) Handles PivotGridControl1.CustomDrawFieldHeader
        ' The only header changed is the one whose caption equals the data-field caption and whose
        ' appearance does not already use its own font.
        If e.Info.Caption = PivotGridControl1.OptionsDataField.Caption AndAlso Not e.Field.Appearance.Header.Options.UseFont Then
            e.Field.Appearance.Header.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSerif, 24)
        End If
    End Sub
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ClearPivotGrid()
    End Sub
    Private Sub ClearPivotGrid()
        ' BeginUpdate batches the clear into one refresh, and EndUpdate in Finally unlocks the
        ' grid even if clearing throws.
        Me.PivotGridControl1.BeginUpdate()
        Try
            Me.PivotGridControl1.Fields.Clear()
            Me.PivotGridControl1.DataSource = Nothing
        Finally
            Me.PivotGridControl1.EndUpdate()
        End Try
    End Sub

End Class
