' Shows order-plan quantities for a chosen date range as a pivot grid. Loading the form maximizes
' it, sets both date editors to today with an English day-month-year mask, and empties the grid.
' Search reads plan rows joined to master part data, binds them and rebuilds the grid fields.
' Search and Clear both call ClearPivotGrid first.
Imports System.Data.SqlClient
Imports System.Globalization
Imports DevExpress.XtraPivotGrid

Public Class XtraForm18
    Private Sub XtraForm18_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now

        ' The en-US culture keeps month abbreviations in English whatever the machine's regional
        ' settings are.
        DateEdit1.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True

        Call ClearPivotGrid()
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            ' AddRange below appends fields, so without this clear each search would add another
            ' set of Model, Detail and Part No. fields.
            Call ClearPivotGrid()

            Dim cnAdapt1 As New SqlConnection(Connect.ConnectionString)
            Dim strSQL As String

            ' orderdate1 is cut to a yyyy-mm-dd string (style 120) and compared as text with
            ' parameters in the same format, which orders the same way as the dates. BETWEEN is
            ' inclusive, so a row timed in the afternoon of the To day still matches. The LEFT
            ' JOIN keeps plan parts missing from the master table, with empty model and detail.
            strSQL = "SELECT " & vbCrLf _
                      & "  a.id," & vbCrLf _
                      & "  b.model," & vbCrLf _
                      & "  b.detail," & vbCrLf _
                      & "  a.partno," & vbCrLf _
                      & "  a.orderdate," & vbCrLf _
                      & "  a.orderdate1," & vbCrLf _
                      & "  a.qty," & vbCrLf _
                      & "  a.date_created" & vbCrLf _
                      & "FROM " & vbCrLf _
                      & "  dbo.TB_eDIS_ORDER_PLAN a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno WHERE CONVERT(VARCHAR(10),a.orderdate1, 120) between @DateFrom and @DateTo order by  b.model,a.partno asc"
            Dim da As New SqlDataAdapter(strSQL, cnAdapt1)
            da.SelectCommand.Parameters.AddWithValue("@DateFrom", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
            da.SelectCommand.Parameters.AddWithValue("@DateTo", Format(DateEdit2.DateTime, "yyyy-MM-dd"))

            Dim ds As New DataSet
            da.Fill(ds, "TB_eDIS_ORDER_PLAN")

            ''ดึงข้อมูลมาเก็บใน DataSource
            PivotGridControl1.DataSource = ds.Tables("TB_eDIS_ORDER_PLAN")

            ' Rows nest by model, detail and part number, order dates become columns, and qty is
            ' summarised in the cells.
            Dim fieldModel As New PivotGridField("model", PivotArea.RowArea)
            fieldModel.Caption = "Model"
            Dim fieldDetail As New PivotGridField("detail", PivotArea.RowArea)
            fieldDetail.Caption = "Detail"
            Dim fieldPartNo As New PivotGridField("partno", PivotArea.RowArea)
            fieldPartNo.Caption = "Part No."

            Dim fieldOrderDate As New PivotGridField("orderdate1", PivotArea.ColumnArea)
            fieldOrderDate.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            fieldOrderDate.ValueFormat.FormatString = "dd-MMM-yyyy"
            fieldOrderDate.Caption = "วันที่"
            fieldOrderDate.Width = 100

            Dim fieldPartNo2 As New PivotGridField("partno", PivotArea.FilterArea)
            fieldPartNo2.Caption = "Part No."

            Dim fieldOrderDate2 As New PivotGridField("orderdate1", PivotArea.FilterArea)
            fieldOrderDate2.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            fieldOrderDate2.Caption = "วันที่"
            fieldOrderDate2.ValueFormat.FormatString = "dd-MMM-yyyy"

            Dim fieldQty As New PivotGridField("qty", PivotArea.DataArea)
            fieldQty.Caption = "Qty"

            PivotGridControl1.Fields.AddRange(New PivotGridField() {fieldModel, fieldDetail, fieldPartNo, fieldOrderDate, fieldQty, fieldPartNo2})
            PivotGridControl1.BestFit()
        Catch ex As Exception
            ' Any failure, from the query or from the grid setup, is only shown as a message.
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Call ClearPivotGrid()
    End Sub

    Private Sub ClearPivotGrid()
        ' The Finally makes EndUpdate run even if clearing throws, so the grid is not left with
        ' updates suspended.
        PivotGridControl1.BeginUpdate()
        Try
            PivotGridControl1.Fields.Clear()
            PivotGridControl1.DataSource = Nothing
        Finally
            PivotGridControl1.EndUpdate()
        End Try
    End Sub
End Class
