' The form shows how many components were used, working from finished-goods stock records joined
' to their bill-of-materials lines, as a pivot grid for a chosen date range. On load the form
' maximizes, sets both date editors to today and empties the grid. A search first checks the main
' form's connection caption, then clears the grid, queries by the two dates and adds pivot fields.
' Radio index 0 builds a compact layout by location and component. Radio index 1 adds model,
' finished-goods part number and received and component quantity totals. ClearPivotGrid is shared
' by load, Clear and every search.
Imports System.Data.SqlClient
Imports DevExpress.XtraPivotGrid


Public Class XtraForm24
    Private Sub XtraForm24_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now
        ' The culture is fixed to en-US so the mask's month abbreviations do not depend on the
        ' machine's regional settings.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        ClearPivotGrid()
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try

            ' When the main form reports offline, the search ends without any message and the grid
            ' keeps what it showed before.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            ' Fields.AddRange appends to the grid's fields, so without this clear a second search
            ' would add duplicate fields.
            ClearPivotGrid()
            ' The connection is never opened here, because SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards.
            Dim sCon As New SqlConnection(ConnectionString)
            If RadioGroup1.SelectedIndex = 0 Then
                ' Each stock row counts as one finished unit, and grouping by part and day counts
                ' those units. Each count is multiplied by the per-unit quantity on every BOM
                ' line. For example, 5 units of one part on a day, with a BOM line of quantity 3,
                ' give Qty 5 and usage 15. The LEFT JOIN keeps parts with no BOM line, with null
                ' component and usage.
                Dim sSQL As String = "SELECT  (select location from TB_eDIS_MASTER_COMPONENT d where b.part_component=d.partno) as location,
 
  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.date_created, 120), 120) as date_created ,
  Count(a.partno) AS Qty,b.part_component,b.qty as 'Qty Component',( Count(a.partno)*b.qty) as 'usage'
FROM
  TB_eDIS_FGSTOCK a  LEFT OUTER JOIN TB_eDIS_BOMLIST  b ON a.partno=b.part_fg 
WHERE
 CONVERT (VARCHAR(10),a.date_created, 120) between @DateFrom and @DateTo 
GROUP BY
  a.partno,b.part_component,b.qty ,
  CONVERT(VARCHAR(10), a.date_created, 120)"
                Dim adapter As SqlDataAdapter = New SqlDataAdapter(sSQL, sCon)
                ' Style 120 truncates date_created to yyyy-mm-dd text, and both parameters use the
                ' same format. BETWEEN therefore compares whole days and includes both ends. If
                ' From is later than To, no rows come back.
                adapter.SelectCommand.Parameters.Add("@DateFrom", SqlDbType.VarChar, 10).Value = Format(DateEdit1.DateTime, "yyyy-MM-dd")
                adapter.SelectCommand.Parameters.Add("@DateTo", SqlDbType.VarChar, 10).Value = Format(DateEdit2.DateTime, "yyyy-MM-dd")
                Dim ds As DataSet = New DataSet()
                adapter.Fill(ds, "BOM")

                ' The grid reads the table named "BOM" that Fill created, so both names must
                ' match.
                PivotGridControl1.DataSource = ds.Tables("BOM")

                Dim fieldLocation As PivotGridField = New PivotGridField("location", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                fieldLocation.Caption = "Location"
                Dim fieldPart_component As PivotGridField = New PivotGridField("part_component", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                fieldPart_component.Caption = "Component"
                ' Putting the date in the column area gives each day its own column, formatted to
                ' match the date editors.
                Dim fieldDate_created As PivotGridField = New PivotGridField("date_created", DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                fieldDate_created.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                fieldDate_created.ValueFormat.FormatString = "dd-MMM-yyyy"
                fieldDate_created.Caption = "วันที่"
                fieldDate_created.Width = 100


                Dim fieldDateFilter As PivotGridField = New PivotGridField("date_created", DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                fieldDateFilter.Caption = "วันที่"
                fieldDateFilter.ValueFormat.FormatString = "dd-MMM-yyyy"

                ' Usage is summed, so rows for the same location, component and day that come from
                ' different finished parts add together in one cell.
                Dim fieldusage As PivotGridField = New PivotGridField("usage", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                fieldusage.Caption = "Usage Qty"
                fieldusage.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                PivotGridControl1.Fields.AddRange(New PivotGridField() {fieldLocation, fieldPart_component, fieldDate_created, fieldusage})
                PivotGridControl1.Appearance.HeaderArea.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                PivotGridControl1.BestFit()
            ElseIf RadioGroup1.SelectedIndex = 1 Then
                ' This is the same query as the first layout, plus a model lookup and the part
                ' number in the output.
                Dim sSQL As String = "SELECT  (select model from TB_eDIS_MASTER c where a.partno=c.partno) as model,(select location from TB_eDIS_MASTER_COMPONENT d where b.part_component=d.partno) as location,
  a.partno,
  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.date_created, 120), 120) as date_created ,
  Count(a.partno) AS Qty,b.part_component,b.qty as 'Qty Component',( Count(a.partno)*b.qty) as 'usage'
FROM
  TB_eDIS_FGSTOCK a  LEFT OUTER JOIN TB_eDIS_BOMLIST  b ON a.partno=b.part_fg 
WHERE
 CONVERT (VARCHAR(10),a.date_created, 120) between  @DateFrom and @DateTo
GROUP BY
  a.partno,b.part_component,b.qty ,
  CONVERT(VARCHAR(10), a.date_created, 120)"
                Dim adapter As SqlDataAdapter = New SqlDataAdapter(sSQL, sCon)
                adapter.SelectCommand.Parameters.Add("@DateFrom", SqlDbType.VarChar, 10).Value = Format(DateEdit1.DateTime, "yyyy-MM-dd")
                adapter.SelectCommand.Parameters.Add("@DateTo", SqlDbType.VarChar, 10).Value = Format(DateEdit2.DateTime, "yyyy-MM-dd")
                Dim ds As DataSet = New DataSet()
                adapter.Fill(ds, "BOM")

                PivotGridControl1.DataSource = ds.Tables("BOM")


                Dim fieldModel As PivotGridField = New PivotGridField("model", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                fieldModel.Caption = "Model"
                Dim fieldPartno As PivotGridField = New PivotGridField("partno", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                fieldPartno.Caption = "FG Part No."
                Dim fieldLocation As PivotGridField = New PivotGridField("location", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                fieldLocation.Caption = "Location"
                Dim fieldPart_component As PivotGridField = New PivotGridField("part_component", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                fieldPart_component.Caption = "Component"
                Dim fieldDate_created As PivotGridField = New PivotGridField("date_created", DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                fieldDate_created.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                fieldDate_created.ValueFormat.FormatString = "dd-MMM-yyyy"
                fieldDate_created.Caption = "วันที่"
                fieldDate_created.Width = 100


                Dim fieldDateFilter As PivotGridField = New PivotGridField("date_created", DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                fieldDateFilter.Caption = "วันที่"
                fieldDateFilter.ValueFormat.FormatString = "dd-MMM-yyyy"
                ' The same partno column is bound twice: once as a row field and once as a filter
                ' field, so the user can narrow the results to chosen parts.
                Dim fieldPartFilter As PivotGridField = New PivotGridField("partno", DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                fieldPartFilter.Caption = "Part No."
                Dim fieldQty As PivotGridField = New PivotGridField("Qty", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                fieldQty.Caption = "FG Rec. Qty "
                fieldQty.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                ' Summing this column adds the per-unit BOM quantity once for each grouped row.
                ' For example, a component with quantity 3 used on two days totals 6.
                Dim fieldQtyComponent As PivotGridField = New PivotGridField("Qty Component", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                fieldQtyComponent.Caption = "Component Qty "
                fieldQtyComponent.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                Dim fieldusage As PivotGridField = New PivotGridField("usage", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                fieldusage.Caption = "Usage Qty"
                fieldusage.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                PivotGridControl1.Fields.AddRange(New PivotGridField() {fieldModel, fieldPartno, fieldLocation, fieldPart_component, fieldDate_created, fieldQty, fieldQtyComponent, fieldusage, fieldPartFilter, fieldDateFilter})

                ' This setting only affects printed or exported output, where repeated column
                ' header values are merged.
                PivotGridControl1.OptionsPrint.MergeColumnFieldValues = True
                PivotGridControl1.Appearance.HeaderArea.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                PivotGridControl1.BestFit()
            End If


        Catch ex As Exception
            ' Any failure in the query or the grid setup is shown as a message. Because the grid
            ' was cleared before the query, it stays empty or only partly built.
            MsgBox(ex.Message.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' The header whose caption equals the data-field header caption is drawn in a 24-point serif
    ''' font, but only when that field has no font of its own.
    ''' </summary>
    Private Sub pivotGridControl1_CustomDrawFieldHeader(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawFieldHeaderEventArgs) Handles PivotGridControl1.CustomDrawFieldHeader
        If (e.Info.Caption = PivotGridControl1.OptionsDataField.Caption) Then
            If Not e.Field.Appearance.Header.Options.UseFont Then
                e.Field.Appearance.Header.Font = New Font(FontFamily.GenericSerif, 24)
            End If
        End If
    End Sub
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ClearPivotGrid()
    End Sub
    ''' <summary>
    ''' BeginUpdate batches the field removal and the unbinding into one refresh. Because EndUpdate
    ''' sits in Finally, the grid always leaves update mode, even if clearing throws.
    ''' </summary>
    Private Sub ClearPivotGrid()
        PivotGridControl1.BeginUpdate()
        Try
            PivotGridControl1.Fields.Clear()
            PivotGridControl1.DataSource = Nothing
        Finally
            PivotGridControl1.EndUpdate()
        End Try
    End Sub
End Class
