' Looks up delivery records in SQL Server for a chosen date range, optionally narrowed to one part
' type, and shows them in a DevExpress grid. Form load sets up the date editors and grid options,
' and a search rebuilds the grid from a new query. SettingGridview then captions, formats and
' hides columns, and a second pass marks rows where the CSN number breaks its expected step. Paint
' draws a separator line above each visible data row, and the remark column is tinted when it has
' text. Delete removes one record by ID and then re-runs the search so the grid and its marks are
' rebuilt.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports System.Drawing
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid


Public Class XtraForm3
    ''' <summary>
    ''' Built in the constructor around GridView1; the CSN check after a search gives it the row
    ''' index, the startcsn column and Red for each row that breaks the sequence.
    ''' </summary>
    Private _CellColorHelper As CellColorHelper
    ''' <summary>
    ''' Rebuilt by UpdateLines on every paint of the grid and filled gray right after, so it only
    ''' ever holds rectangles for the rows currently on screen.
    ''' </summary>
    Dim lines As New List(Of Rectangle)

    Public Sub New()

        InitializeComponent()

        ' Created after InitializeComponent because GridView1 must already exist when the helper
        ' is handed it.
        _CellColorHelper = New CellColorHelper(GridView1)

    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click


        ' Searching stops early while the main form's connect button reads "Offline", and the
        ' results already on screen are left as they are.
        If frmMain.btConnect.Caption = "Offline" Then


            Return
        End If

        Dim dateColumn As String

        Dim sortDirection As String

        Try
            ' The columns are cleared together with the data source so the grid builds new columns
            ' from the returned table; SettingGridview then finds those columns by field name.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing

            Finally
                GridControl1.EndUpdate()
            End Try


            ' dateColumn is spliced in as a column name: index 0 is date_sys, index 1 is delivery_date.
            If ComboBoxEdit1.SelectedIndex = 0 Then

                dateColumn = "date_sys"

            ElseIf ComboBoxEdit1.SelectedIndex = 1 Then

                dateColumn = "delivery_date"

            End If

            ' Index 0 sorts by startcsn ascending and anything else sorts descending; the same
            ' choice later decides whether each csn_no should be one above or one below the row
            ' before it.
            If RadioGroup1.SelectedIndex = 0 Then

                sortDirection = "ASC"

            Else

                sortDirection = "DESC"

            End If

            Dim sp As SqlConnection
            sp = New SqlConnection(Connect.ConnectionString)
            sp.Open()

            Dim sSql As String
            Dim type As String

            ' Index 0 returns all part types, index 1 only COCKPIT and index 2 only CONSOLE; the
            ' three queries differ only in that parttype filter.
            If ComboBoxEdit2.SelectedIndex = 0 Then

                ' CONVERT with style 120 and VARCHAR(10) keeps only the yyyy-MM-dd part of the
                ' date column, so the range covers whole days at both ends; a record stamped late
                ' on the end day still matches. The remark comes from a left join on barcode, so
                ' rows without a matching stock serial still appear with an empty remark.
                sSql = "SELECT  A.id,
  A.prepare_status,
  A.delivery_status,
  A.plant,
  A.carriers,
  A.sheetno,
  A.[status],
  A.pullcode,
  A.rackno,
  A.totalqty,
  A.startcsn,
  A.csn_no,
  A.endcsn,
  A.reqarrivetime,
  A.partfullname,
  A.partno,
  A.partname,
  A.user_sys,
  A.date_sys,
  A.update_user,
  A.update_date,
A.prepare_date,
  A.delivery_user,
  A.delivery_date,
  A.barcode,
  A.partcode,A.fontcolor,A.bgcolor,B.remark,A.parttype FROM TB_eDIS_JIS A LEFT OUTER JOIN TB_eDIS_FGSTOCK B ON A.barcode=B.serialno where CONVERT (VARCHAR(10),A." & dateColumn & ", 120)  between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "' order by A." & "startcsn " & sortDirection

            ElseIf ComboBoxEdit2.SelectedIndex = 1 Then
                type = "COCKPIT"

                sSql = "SELECT  A.id,
  A.prepare_status,
  A.delivery_status,
  A.plant,
  A.carriers,
  A.sheetno,
  A.[status],
  A.pullcode,
  A.rackno,
  A.totalqty,
  A.startcsn,
  A.csn_no,
  A.endcsn,
  A.reqarrivetime,
  A.partfullname,
  A.partno,
  A.partname,
  A.user_sys,
  A.date_sys,
  A.update_user,
  A.update_date,
A.prepare_date,
  A.delivery_user,
  A.delivery_date,
  A.barcode,
  A.partcode,A.fontcolor,A.bgcolor,B.remark,A.parttype FROM TB_eDIS_JIS A LEFT OUTER JOIN TB_eDIS_FGSTOCK B ON A.barcode=B.serialno where A.parttype='" & type & "' and CONVERT (VARCHAR(10),A." & dateColumn & ", 120)  between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "' order by A." & "startcsn " & sortDirection

            ElseIf ComboBoxEdit2.SelectedIndex = 2 Then

                type = "CONSOLE"

                sSql = "SELECT  A.id,
  A.prepare_status,
  A.delivery_status,
  A.plant,
  A.carriers,
  A.sheetno,
  A.[status],
  A.pullcode,
  A.rackno,
  A.totalqty,
  A.startcsn,
  A.csn_no,
  A.endcsn,
  A.reqarrivetime,
  A.partfullname,
  A.partno,
  A.partname,
  A.user_sys,
  A.date_sys,
  A.update_user,
  A.update_date,
A.prepare_date,
  A.delivery_user,
  A.delivery_date,
  A.barcode,
  A.partcode,A.fontcolor,A.bgcolor,B.remark,A.parttype FROM TB_eDIS_JIS A LEFT OUTER JOIN TB_eDIS_FGSTOCK B ON A.barcode=B.serialno where A.parttype='" & type & "' and CONVERT (VARCHAR(10),A." & dateColumn & ", 120)  between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "' order by A." & "startcsn " & sortDirection

            End If

            Dim da As SqlDataAdapter
            Dim ds As DataSet

            da = New SqlDataAdapter(sSql, sp)
            ds = New DataSet
            ' The adapter opens and fills a single table, which becomes Tables(0) and is bound
            ' straight to the grid.
            da.Fill(ds)


            GridControl1.DataSource = ds.Tables(0)

            sp.Close()
            GridView1.BestFitColumns()

            ' Column 0 is id, so the footer count equals the number of returned rows whenever the
            ' footer is shown.
            GridView1.Columns(0).SummaryItem.SummaryType = SummaryItemType.Count

            ' Must run after binding because it looks columns up by field name; if a name is
            ' missing, the lookup throws and the Catch below shows the message.
            SettingGridview()


        Catch ex As Exception
            ' After an error the method keeps going, and the CSN check runs on whatever rows the
            ' grid still holds.
            XtraMessageBox.Show(ex.Message.ToString())
        End Try

        Try

            ' In ascending order each csn_no should be one more than the row before it; for 101,
            ' 102, 104 the third row's startcsn cell is marked red because 103 was expected. Row 0
            ' has nothing to compare against and is never marked.
            If RadioGroup1.SelectedIndex = 0 Then
                For i As Integer = 0 To GridView1.RowCount - 1

                    Dim csn As Integer
                    Dim expectedCsn As Integer

                    ' The value is converted to Integer implicitly, so a null or non-numeric
                    ' csn_no throws; the empty Catch below then silently ends the whole check.
                    csn = GridView1.GetRowCellValue(i, "csn_no")

                    If i = 0 Then

                    Else

                        expectedCsn = GridView1.GetRowCellValue(i - 1, "csn_no") + 1

                        If csn <> expectedCsn Then

                            _CellColorHelper.SetCellColor(i, GridView1.Columns("startcsn"), System.Drawing.Color.Red)

                        End If
                    End If


                Next

            Else

                ' In descending order each csn_no should be one less than the row before it; for
                ' 205, 204, 202 the third row is marked because 203 was expected.
                For i As Integer = 0 To GridView1.RowCount - 1

                    Dim csn As Integer
                    Dim expectedCsn As Integer

                    csn = GridView1.GetRowCellValue(i, "csn_no")

                    If i = 0 Then

                    Else

                        expectedCsn = GridView1.GetRowCellValue(i - 1, "csn_no") - 1

                        If csn <> expectedCsn Then

                            _CellColorHelper.SetCellColor(i, GridView1.Columns("startcsn"), System.Drawing.Color.Red)

                        End If
                    End If


                Next

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub gridControl1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles GridControl1.Paint
        ' Runs on every repaint, so the separator lines are worked out again from the current
        ' layout and follow scrolling and resizing.
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.MainView, GridView)
        UpdateLines(view)

        For Each r As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        ' Only GridDataRowInfo entries are kept, so group rows get no line. Each data row gets a
        ' one-pixel-high rectangle across its full width, placed one pixel above its top edge.
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim prevDate As Date = Date.MinValue
        Dim ri As GridDataRowInfo
        For i As Integer = 0 To rows.Count - 1
            ri = rows(i)

            lines.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))



        Next i
    End Sub

    Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle

        Dim view As GridView = sender

        ' Reads the remark display text for every cell, but only the remark cell itself turns
        ' salmon, and only when that text is not empty.
        Dim Remark As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("remark")).ToString()

        If e.Column.FieldName = "remark" Then
            If Remark <> "" Then
                e.Appearance.BackColor = Color.Salmon

            End If

        End If


    End Sub

    ''' <summary>
    ''' Sets up the editors and grid before any search; the view options copy the main form's
    ''' toggles as they are at load and do not follow later changes.
    ''' </summary>
    Private Sub XtraForm3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized

        DateEdit1.EditValue = DateTime.Now

        DateEdit2.EditValue = DateTime.Now

        ' Both date editors show dd-MMM-yyyy with en-US month names whatever the machine culture
        ' is; the query builds its own yyyy-MM-dd strings from DateTime, so this mask does not
        ' affect the SQL.
        With CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)
            .Mask.Culture = New System.Globalization.CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With

        With CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)
            .Mask.Culture = New System.Globalization.CultureInfo("en-US")
            .Mask.EditMask = "dd-MMM-yyyy"
            .Mask.UseMaskAsDisplayFormat = True
        End With

        GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways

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


        ' Selects date_sys and all part types as defaults, so the search always has a date column
        ' to filter on.
        ComboBoxEdit1.SelectedIndex = 0

        ComboBoxEdit2.SelectedIndex = 0

        ' The delete button is enabled only when the main form's user caption is exactly
        ' ADMINISTRATOR.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbDelete.Enabled = True
        Else
            sbDelete.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' Resets the grid the same way a search does first, but without running a query.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally

            GridControl1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Looks every column up by its SQL field name, so renaming a column in the query means
    ''' changing it here as well. The fontcolor, bgcolor and user columns are hidden but kept, so
    ''' cell styling and the CSN check can still read them.
    ''' </summary>
    Private Sub SettingGridview()

        Dim focusedView As GridView = GridControl1.FocusedView
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()

        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("plant").Caption = "Plant"

        GridView1.Columns("carriers").Caption = "Carriers"


        GridView1.Columns("sheetno").Caption = "Sheet No."

        GridView1.Columns("status").Caption = "Status"

        GridView1.Columns("pullcode").Caption = "Pull Code"

        GridView1.Columns("rackno").Caption = "Rack No."

        GridView1.Columns("totalqty").Caption = "Total Qty"

        GridView1.Columns("startcsn").Caption = "Start CSN"

        GridView1.Columns("csn_no").Caption = "CSN"

        GridView1.Columns("endcsn").Caption = "End CSN"

        GridView1.Columns("reqarrivetime").Caption = "Req Arrive Time"

        GridView1.Columns("partfullname").Caption = "Part JIS"

        GridView1.Columns("partno").Caption = "Part No."

        GridView1.Columns("partname").Caption = "Part Name"

        GridView1.Columns("user_sys").Caption = "User Created"

        GridView1.Columns("date_sys").Caption = "Created Date"

        GridView1.Columns("update_user").Caption = "User Edited"

        GridView1.Columns("update_date").Caption = "Edited Date"

        GridView1.Columns("partcode").Caption = "Part Code"

        GridView1.Columns("barcode").Caption = "FG Barcode"

        GridView1.Columns("prepare_status").Caption = "Prepare Status"

        GridView1.Columns("prepare_date").Caption = "Prepare Date"

        GridView1.Columns("fontcolor").Caption = "Font Color"

        GridView1.Columns("bgcolor").Caption = "Background Color"

        GridView1.Columns("remark").Caption = "Remark"

        GridView1.Columns("parttype").Caption = "Type"

        GridView1.GroupSummary.Clear()

        GridView1.Columns("date_sys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_sys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("update_date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("update_date").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("delivery_date").Caption = "Delivery Date"

        GridView1.Columns("delivery_status").Caption = "Delivery Status"

        GridView1.Columns("delivery_user").Caption = "Deleivery User"


        GridView1.Columns("delivery_date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ' delivery_date uses a year-first format, while the other date columns use dd-MMM-yyyy.
        GridView1.Columns("delivery_date").DisplayFormat.FormatString = "yyyy-MM-dd HH:mm:ss"

        GridView1.Columns("prepare_date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("prepare_date").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("fontcolor").Visible = False

        GridView1.Columns("bgcolor").Visible = False

        GridView1.Columns("user_sys").Visible = False

        GridView1.Columns("prepare_status").Visible = False

        GridView1.Columns("update_user").Visible = False

        GridView1.Columns("delivery_user").Visible = False

        GridView1.BestFitColumns()

        ' Every column, hidden ones included, gets a checked-list filter popup.
        For i As Integer = 0 To GridView1.Columns.Count - 1


            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList


        Next

    End Sub

    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try


            ' An empty ID is rejected with a message, and a filled one must be confirmed with Yes
            ' before anything is deleted.
            If txtID.Text <> "" Then

                Dim ans As Integer
                ans = XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "confirm", System.Windows.Forms.MessageBoxButtons.YesNo)
                If ans = System.Windows.Forms.DialogResult.Yes Then

                    Dim cn As New SqlConnection
                    Dim cmd As New SqlCommand
                    Dim da As New SqlDataAdapter
                    Dim ds As New DataSet

                    Try
                        cn.ConnectionString = (Connect.ConnectionString)
                        cn.Open()
                        cmd.Connection = cn

                        ' The ID goes in as a parameter holding the trimmed text, and the Finally
                        ' closes the connection even when the delete fails; that failure then
                        ' reaches the outer Catch.
                        cmd.CommandText = "delete from TB_eDIS_JIS WHERE id=@id"
                        cmd.Parameters.AddWithValue("@id", txtID.Text.Trim)
                        cmd.ExecuteNonQuery()

                    Finally

                        cn.Close()

                    End Try


                    txtID.Focus()


                    ' Re-runs the search with the current filters, so the deleted row disappears
                    ' and the CSN marks are worked out again.
                    sbSearch.PerformClick()

                End If
            Else
                XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")

            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try

    End Sub

    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        ' Stores this form's name in Connect.FormName before XtraForm13 is shown as a dialog; the
        ' Focus call only runs after that dialog closes.
        Connect.FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub

End Class
