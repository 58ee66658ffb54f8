' Shows a one-day pivot report for each part number, comparing planned order quantity with JIS
' orders, deliveries, finished-goods stock and work in progress. Loading maximizes the form, sets
' both date editors to today with an English dd-MMM-yyyy mask, and empties the grid. The search
' button first calls ClearPivotGrid to remove the previous fields and data source. It then runs
' one SQL query for the date in DateEdit1, binds the result table to PivotGridControl1 and builds
' a new set of fields. The clear button empties the grid the same way, and the CustomAppearance
' handler colours the production target column by its sign.
Imports DevExpress.XtraPivotGrid
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository

Public Class XtraForm5

    Private Sub XtraForm5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now

        ' The en-US culture keeps the MMM month abbreviation in English whatever the machine's
        ' regional settings, and UseMaskAsDisplayFormat makes the shown text follow the mask as
        ' well as the typing.
        DirectCast(DateEdit1.Properties, RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DirectCast(DateEdit1.Properties, RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        DirectCast(DateEdit1.Properties, RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True

        DirectCast(DateEdit2.Properties, RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DirectCast(DateEdit2.Properties, RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        DirectCast(DateEdit2.Properties, RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True

        ' Starts with no fields or data, so the grid stays blank until the first search.
        ClearPivotGrid()

    End Sub

    Private Sub PivotGridControl1_CustomAppearance(sender As Object, e As PivotCustomAppearanceEventArgs) Handles PivotGridControl1.CustomAppearance
        ' Matches on display text, so this only applies to the field given this same caption in
        ' sbSearch_Click; changing that caption without changing this line turns the colouring
        ' off.
        If e.DataField.HeaderDisplayText = "เป้าหมายการผลิต(C+D)-A" Then
            ' Positive target values are drawn green and bold, zero or negative ones red and bold;
            ' for example C=30, D=15, A=50 gives -5, shown in red.
            If e.Value IsNot Nothing And Convert.ToInt32(e.Value) > 0 Then
                e.Appearance.ForeColor = Color.Green
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)

            ElseIf e.Value IsNot Nothing And Convert.ToInt32(e.Value) <= 0 Then
                e.Appearance.ForeColor = Color.Red
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
            End If
        End If
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            ' When the main form's connect button reads Offline, the search returns at once and
            ' leaves the grid as it was.
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            ' Clearing first stops the field list from growing on repeated searches, since every
            ' search adds a fresh set of fields.
            ClearPivotGrid()
            Dim con As New SqlConnection(Connect.ConnectionString)

            Dim sql As String
            ' Returns one row per part number that has order plans on the chosen day. Each date is
            ' compared by its first ten characters in style 120 (yyyy-mm-dd), which drops the
            ' time, and orderdate1 comes back as that day at midnight. Plan, JIS and Delivery are
            ' limited to that day, while Stock and Wip count all open rows for the part with no
            ' date filter. ISNULL turns a missing subquery result into 0, so A=50 and B=45 give
            ' A-B=5.
            sql = "SELECT a.partno,CONVERT(DATETIME, CONVERT(VARCHAR(10), a.orderdate1, 120), 120) as  orderdate1," & vbNewLine _
                & "" & vbNewLine _
            & "ISNULL((select sum(qty) as plan1 from TB_eDIS_ORDER_PLAN e " & vbNewLine _
            & "WHERE  a.partno=e.partno and CONVERT(VARCHAR(10), a.orderdate1, 120)= CONVERT(VARCHAR(10), e.orderdate1, 120)  " & vbNewLine _
            & " group by e.partno),0) as 'Plan (A)'," & vbNewLine _
            & " " & vbNewLine _
            & " ISNULL((select count(partno) from TB_eDIS_JIS g where a.partno=g.partno and CONVERT(VARCHAR(10), a.orderdate1, 120)= " & vbNewLine _
            & " CONVERT(VARCHAR(10), g.date_sys, 120) group by g.partno,CONVERT(VARCHAR(10), g.date_sys, 120)),0) as 'JIS (B)'," & vbNewLine _
            & " " & vbNewLine _
            & "" & vbNewLine _
            & "ISNULL((select COUNT(c.partno ) as DV FROM TB_eDIS_JIS c" & vbNewLine _
            & "WHERE a.partno=c.partno and CONVERT(VARCHAR(10), a.orderdate1, 120  )=CONVERT(VARCHAR(10), c.date_sys, 120  )" & vbNewLine _
            & "and  c.delivery_status=1 group by CONVERT(VARCHAR(10), c.date_sys, 120  )),0) as 'Delivery (C)'," & vbNewLine _
            & "" & vbNewLine _
            & "ISNULL((SELECT COUNT(c.partno) as qty FROM TB_eDIS_FGSTOCK c where c.partno=a.partno and  c.status_delivery=0 group by c.partno),0) as 'Stock (D)'," & vbNewLine _
            & "" & vbNewLine _
            & "" & vbNewLine _
            & " ISNULL((select count(g.partno) as wip from TB_eDIS_PRODUCTION_ORDER_PLAN g where a.partno=g.partno and g.status_fgstock=0),0) as 'Wip (E)'," & vbNewLine _
            & " " & vbNewLine _
            & " ISNULL((select sum(qty) as plan1 from TB_eDIS_ORDER_PLAN f " & vbNewLine _
            & "WHERE  a.partno=f.partno and CONVERT(VARCHAR(10), a.orderdate1, 120)= CONVERT(VARCHAR(10), f.orderdate1, 120)  " & vbNewLine _
            & " group by f.partno),0)" & vbNewLine _
            & " -" & vbNewLine _
            & " ISNULL((SELECT Count(h.partno) FROM TB_eDIS_JIS h WHERE a.partno=h.partno and " & vbNewLine _
            & " CONVERT(VARCHAR(10),a.orderdate1, 120)= CONVERT(VARCHAR(10), h.date_sys, 120)  Group by h.partno,CONVERT(VARCHAR(10), h.date_sys, 120) ),0) as 'A-B'," & vbNewLine _
            & " " & vbNewLine _
            & " (ISNULL((select COUNT(c.partno ) as DV FROM TB_eDIS_JIS c" & vbNewLine _
            & "WHERE a.partno=c.partno and CONVERT(VARCHAR(10), a.orderdate1, 120  )=CONVERT(VARCHAR(10), c.date_sys, 120  )" & vbNewLine _
            & "and  c.delivery_status=1 group by CONVERT(VARCHAR(10), c.date_sys, 120  )),0)" & vbNewLine _
            & "+" & vbNewLine _
            & "ISNULL((SELECT COUNT(c.partno) as qty FROM TB_eDIS_FGSTOCK c where c.partno=a.partno and  c.status_delivery=0 group by c.partno),0))" & vbNewLine _
            & "-" & vbNewLine _
            & "(ISNULL((select sum(qty) as plan1 from TB_eDIS_ORDER_PLAN e " & vbNewLine _
            & "WHERE  a.partno=e.partno and CONVERT(VARCHAR(10), a.orderdate1, 120)= CONVERT(VARCHAR(10), e.orderdate1, 120)  " & vbNewLine _
            & " group by e.partno),0) ) as '(C+D)-A'" & vbNewLine _
            & "" & vbNewLine _
            & " FROM  TB_eDIS_ORDER_PLAN a  WHERE " & vbNewLine _
            & "CONVERT(VARCHAR(10),a.orderdate1, 120)= @orderdate    Group by a.partno,CONVERT(VARCHAR(10), a.orderdate1, 120) "

            Dim adapter As SqlDataAdapter = New SqlDataAdapter(sql, con)
            ' The yyyy-MM-dd text has the same shape as the style-120 strings it is compared with
            ' in the WHERE clause.
            adapter.SelectCommand.Parameters.AddWithValue("@orderdate", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
            Dim ds As DataSet = New DataSet()

            ' The result table gets the name TB_eDIS_JIS here and is read back by that name on the
            ' next line, so the two must match.
            adapter.Fill(ds, "TB_eDIS_JIS")
            PivotGridControl1.DataSource = ds.Tables("TB_eDIS_JIS")

            ' Field names must equal the query's column aliases exactly, including spaces and
            ' parentheses, or the pivot finds no values for them.
            Dim pivot1 As PivotGridField = New PivotGridField("partno", PivotArea.RowArea)
            pivot1.Caption = "Part No."

            Dim pivot2 As PivotGridField = New PivotGridField("orderdate1", PivotArea.ColumnArea)
            pivot2.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            pivot2.ValueFormat.FormatString = "dd-MMM-yyyy"
            pivot2.Caption = "วันที่"
            pivot2.Width = 100

            Dim pivot12 As PivotGridField = New PivotGridField("partno", PivotArea.FilterArea)
            pivot12.Caption = "Part No."

            Dim pivot3 As PivotGridField = New PivotGridField("orderdate1", PivotArea.FilterArea)
            pivot3.Caption = ("วันที่")
            pivot3.ValueFormat.FormatString = "dd-MMM-yyyy"

            Dim pivot4 As PivotGridField = New PivotGridField("Plan (A)", PivotArea.DataArea)
            pivot4.Caption = "Plan Order(A)"

            Dim pivot5 As PivotGridField = New PivotGridField("JIS (B)", PivotArea.DataArea)
            pivot5.Caption = "JIS Order(B)"

            Dim pivot9 As PivotGridField = New PivotGridField("A-B", PivotArea.DataArea)
            pivot9.Caption = "ผลต่าง Plan & JIS(A-B)"

            Dim pivot6 As PivotGridField = New PivotGridField("Delivery (C)", PivotArea.DataArea)
            pivot6.Caption = "จำนวนที่ส่ง(C)"
            pivot6.Width = 100

            Dim pivot7 As PivotGridField = New PivotGridField("Stock (D)", PivotArea.DataArea)
            pivot7.Caption = "จำนวนใน Stock(D)"
            pivot7.Width = 100

            Dim pivot8 As PivotGridField = New PivotGridField("Wip (E)", PivotArea.DataArea)
            pivot8.Caption = "WIP (E)"
            pivot8.Width = 100

            Dim pivot10 As PivotGridField = New PivotGridField("(C+D)-A", PivotArea.DataArea)
            pivot10.Caption = "เป้าหมายการผลิต(C+D)-A"
            pivot10.Width = 100

            ' Fields are added in array order, so the data cells read Plan, JIS, Delivery, Stock,
            ' Wip, A-B and then the target, with part numbers as rows and the date as the column.
            Me.PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {pivot2, pivot4, pivot5, pivot6, pivot1, pivot7, pivot8, pivot9, pivot10})
            ' Sizes the columns to fit the newly bound data.
            PivotGridControl1.BestFit()

        Catch ex As Exception
            ' Connection or query errors are only reported in a message box; the grid stays empty
            ' because it was cleared before the query ran.
            MsgBox(ex.Message.ToString())
        End Try
    End Sub
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ClearPivotGrid()
    End Sub
    Private Sub ClearPivotGrid()
        ' BeginUpdate holds redraws while the fields and data are removed, and the Finally block
        ' guarantees the matching EndUpdate, so the grid is not left locked if clearing throws.
        PivotGridControl1.BeginUpdate()
        Try
            Me.PivotGridControl1.Fields.Clear()
            Me.PivotGridControl1.DataSource = Nothing
        Finally
            PivotGridControl1.EndUpdate()
        End Try
    End Sub

    Private Sub PivotGridControl1_Click(sender As Object, e As EventArgs) Handles PivotGridControl1.Click

    End Sub
End Class
