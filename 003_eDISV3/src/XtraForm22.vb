' Shows finished-goods stock counts per part and per day in a pivot grid for a chosen date range.
' On load, the form is maximized, both date pickers are set to today with a dd-MMM-yyyy mask, the
' first part-type choice is selected and the grid is emptied. Search queries the stock table
' joined to the master table, binds the result and builds the pivot fields again each time. Clear,
' and the start of every search, remove the fields and the data source, so fields never pile up
' across searches.
Imports System.Data.SqlClient
Public Class XtraForm22

    Private Sub XtraForm22_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now

        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        ' Index 0 makes the search run the query with no part-type filter, so it acts as the "all
        ' types" choice.
        ComboBoxEdit2.SelectedIndex = 0
        ClearPivotGrid()
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' The search does nothing while the main form's connect button shows "Offline".
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub
        ' Fields are added again on every search, so without this clear the grid would hold
        ' duplicate fields.
        ClearPivotGrid()
        Dim myConn As New SqlConnection(Connect.ConnectionString)
        Dim sqlText As String
        If ComboBoxEdit2.SelectedIndex = 0 Then
            ' Rows are compared by their yyyy-MM-dd date text, so a row created late on the To day
            ' still matches. Grouping by that day string and converting it back to DATETIME gives
            ' one midnight value per day for the pivot columns. Part number ETEST is left out.
            sqlText = "SELECT 
  a.parttype,a.partno,
  b.model,
  b.detail,
  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.date_created, 120), 120) as date_ ,
  Count(a.partno) AS Qty
FROM
  TB_eDIS_FGSTOCK a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno 
WHERE 
 CONVERT (VARCHAR(10),a.date_created, 120) between @DateFrom And @DateTo
AND a.partno<>'ETEST' 
GROUP BY
 a.parttype,
  a.partno,
  b.model,
  b.detail,
  CONVERT(VARCHAR(10), a.date_created, 120)"
        Else
            ' Same query, limited to the part type shown in the combo box.
            sqlText = "SELECT 
   a.parttype,a.partno,
  b.model,
  b.detail,
  CONVERT(DATETIME, CONVERT(VARCHAR(10), a.date_created, 120), 120) as date_ ,
  Count(a.partno) AS Qty
FROM
  TB_eDIS_FGSTOCK a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno 
WHERE  a.parttype=@PartType and 
 CONVERT (VARCHAR(10),a.date_created, 120) between @DateFrom And @DateTo
 AND a.partno<>'ETEST' 
GROUP BY
  a.parttype,a.partno,
  b.model,
  b.detail,
  CONVERT(VARCHAR(10), a.date_created, 120)"
        End If
        Dim adapter As New SqlDataAdapter(sqlText, myConn)
        adapter.SelectCommand.Parameters.AddWithValue("@DateFrom", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
        adapter.SelectCommand.Parameters.AddWithValue("@DateTo", Format(DateEdit2.DateTime, "yyyy-MM-dd"))
        ' This parameter is added in both cases, and the unfiltered query simply never references
        ' it.
        adapter.SelectCommand.Parameters.AddWithValue("@PartType", ComboBoxEdit2.Text)
        Dim ds As New DataSet()
        ' Fill opens and closes the closed connection by itself.
        adapter.Fill(ds, "TB_eDIS_STOCK")
        PivotGridControl1.DataSource = ds.Tables("TB_eDIS_STOCK")

        ' The four row fields nest as type, model, part name and part number, in the order given
        ' to AddRange. Dates run across the columns and Qty is summarized in the cells.
        Dim ColumnTYPE As New DevExpress.XtraPivotGrid.PivotGridField("parttype", DevExpress.XtraPivotGrid.PivotArea.RowArea)
        ColumnTYPE.Caption = "Type"

        Dim ColumnMODEL As New DevExpress.XtraPivotGrid.PivotGridField("model", DevExpress.XtraPivotGrid.PivotArea.RowArea)
        ColumnMODEL.Caption = "Model"

        Dim ColumnNAME As New DevExpress.XtraPivotGrid.PivotGridField("detail", DevExpress.XtraPivotGrid.PivotArea.RowArea)
        ColumnNAME.Caption = "Part Name"

        Dim ColumnNO As New DevExpress.XtraPivotGrid.PivotGridField("partno", DevExpress.XtraPivotGrid.PivotArea.RowArea)
        ColumnNO.Caption = "Part No."

        Dim ColumnDATE As New DevExpress.XtraPivotGrid.PivotGridField("date_", DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
        ColumnDATE.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ColumnDATE.ValueFormat.FormatString = "dd-MMM-yyyy"
        ColumnDATE.Caption = "วันที่รับ"

        Dim ColumnQty As New DevExpress.XtraPivotGrid.PivotGridField("Qty", DevExpress.XtraPivotGrid.PivotArea.DataArea)
        ColumnQty.Caption = "จำนวนที่ส่ง"
        ColumnQty.Width = 100

        PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {ColumnTYPE,
                                                                                        ColumnMODEL,
                                                                                        ColumnNAME,
                                                                                        ColumnNO,
                                                                                        ColumnDATE,
                                                                                        ColumnQty})

        PivotGridControl1.BestFit()

    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ClearPivotGrid()
    End Sub
    ''' <summary>
    ''' BeginUpdate and EndUpdate batch the two changes, and the Finally block makes sure the grid
    ''' resumes updating even if clearing throws.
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
