' Searches console production-order plans for a chosen date range, shows them joined with their
' master data in a grid, and lets administrators delete a plan by ID. The search handler runs the
' query, binds the result, and then calls SettingGridview. SettingGridview captions, formats and
' hides the joined columns, and looks up captions for the later columns through getColumnName. The
' Paint handler calls UpdateLines on every repaint, and both share the lines list to draw a gray
' separator above each visible row. Delete refreshes the grid by triggering the search button
' after removing the row.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Drawing.Imaging

Imports System.Drawing
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid

Public Class XtraForm41


    ''' <summary>
    ''' Built in the constructor rather than at declaration because GridView1 only exists after
    ''' InitializeComponent runs.
    ''' </summary>
    Dim _CellColorHelper As CellColorHelper
    Public Sub New()
        InitializeComponent()
        _CellColorHelper = New CellColorHelper(GridView1)
    End Sub
    ''' <summary>
    ''' Returns the columnname of the first TB_eDIS_COMPONENT row whose columnid matches, or an
    ''' empty string when no row matches or any error occurs.
    ''' </summary>
    Private Function getColumnName(ByVal name As String) As String
        Dim columnName As String

        Try
            Dim reader As SqlDataReader
            Dim sql1 As String
            Using cn As New SqlConnection
            cn.ConnectionString = ConnectionString
            cn.Open()
            sql1 = "select * from TB_eDIS_COMPONENT where columnid=@columnid"

            Dim cmd1 As New SqlCommand(sql1, cn)
            cmd1.Parameters.AddWithValue("@columnid", name)
            reader = cmd1.ExecuteReader()

            If (reader.HasRows) Then

                ' Only the first matching row is used; the loop exits after reading it.
                While (reader.Read())
                    columnName = reader("columnname")
                    Exit While
                End While
            Else
                columnName = ""
            End If
            reader.Close()

            cn.Close()
            End Using
        Catch ex As Exception
            columnName = ""
        End Try
        Return columnName
    End Function

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' The search does nothing while the main form's connect button reads "Offline".
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Try
            ' Old columns are removed so the grid regenerates them from the new table's schema;
            ' EndUpdate sits in Finally so painting resumes even if clearing fails.
            GridControl1.BeginUpdate()

            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing

            Finally
                GridControl1.EndUpdate()

            End Try

            Dim sort As String

            If RadioGroup1.SelectedIndex = 0 Then
                sort = "ASC"
            Else
                sort = "DESC"
            End If

            Dim cn As New SqlConnection(ConnectionString)
            cn.Open()

            Dim sql As String
            ' Both tables in the join have columns such as id, model and partno, so DataSet.Fill
            ' renames the later duplicates with a "1" suffix, giving id1, model1 and so on, which
            ' SettingGridview relies on. CONVERT style 120 cuts date_created to 'yyyy-mm-dd', so
            ' the BETWEEN on strings includes both end days completely.
            sql = "SELECT  * FROM TB_eDIS_PRODUCTION_ORDER_PLAN a LEFT JOIN TB_eDIS_MASTER b ON a.partno=b.partno " &
                " where a.parttype='CONSOLE' and CONVERT (VARCHAR(10),a.date_created, 120) between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "'order by a.id " & sort
            Dim da As New SqlDataAdapter(sql, cn)
            Dim ds As New DataSet
            da.Fill(ds)
            GridControl1.DataSource = ds.Tables(0)
            cn.Close()

            GridView1.BestFitColumns()

            ' The count summary on the first column appears in the footer when ShowFooter is on.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            SettingGridview()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    Private Sub gridControl1_Paint(sender As Object, e As PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = DirectCast(sender, GridControl)
        Dim view As GridView = DirectCast(grid.MainView, GridView)

        ' Row bounds change with scrolling and resizing, so the rectangles are rebuilt before
        ' every paint instead of being cached.
        UpdateLines(view)

        For Each rect As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, rect)
        Next
    End Sub
    ''' <summary>
    ''' Shared by UpdateLines, which fills it, and the Paint handler, which draws it after the grid
    ''' has painted itself.
    ''' </summary>
    Private lines As New List(Of Rectangle)()
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim info As GridViewInfo = TryCast(view.GetViewInfo(), DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)

        Dim rows As List(Of GridDataRowInfo) = info.RowsInfo.OfType(Of DevExpress.XtraGrid.Views.Grid.ViewInfo.GridDataRowInfo)().ToList()
        Dim prevValue As Date = Date.MinValue

        For i As Integer = 0 To rows.Count - 1
            Dim row As GridDataRowInfo = rows(i)
            ' Each rectangle is 1 pixel high and sits one pixel above the row's top edge. For
            ' example, a row at Left 0, Top 40, Width 800 gives the rectangle (0, 39, 800, 1).
            lines.Add(New Rectangle(row.Bounds.Left, row.Bounds.Top - 1, row.Bounds.Width, 1))

        Next

    End Sub

    Private Sub XtraForm41_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        ' Both bounds start at today, so a first search returns today's plans only.
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now

        ' The en-US culture keeps the MMM month abbreviations in English whatever the machine's
        ' locale.
        DateEdit1.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

        DateEdit2.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True

        GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways

        ' The grid view options mirror the matching check items on the main form when this form
        ' loads.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            Me.GridView1.OptionsView.ShowAutoFilterRow = False
        End If

        If frmMain.sColumnAutoWidth.Checked = True Then
            Me.GridView1.OptionsView.ColumnAutoWidth = True
        Else
            Me.GridView1.OptionsView.ColumnAutoWidth = False
        End If

        If frmMain.sShowColumnHeaders.Checked = True Then
            Me.GridView1.OptionsView.ShowColumnHeaders = True
        Else
            Me.GridView1.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            Me.GridView1.OptionsView.ShowFooter = True
        Else
            Me.GridView1.OptionsView.ShowFooter = False
        End If

        ' Delete is enabled only when the main form's user caption is exactly "ADMINISTRATOR".
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then

            sbDelete.Enabled = True

        Else
            sbDelete.Enabled = False

        End If
    End Sub
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()

        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing

        Finally
            GridControl1.EndUpdate()

        End Try
    End Sub

    Private Sub SettingGridview()
        Dim view As GridView = DirectCast(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()

        ' The plain names come from the plan table, and the "1"-suffixed names come from the
        ' joined master table.
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("serialno").Caption = "Serial No."
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("status_fgstock").Caption = "Status FGStock"
        GridView1.Columns("date_created").Caption = "Date Created"


        GridView1.Columns("id1").Caption = "ID"
        GridView1.Columns("model1").Caption = "Model"
        GridView1.Columns("partno1").Caption = "Part No."
        GridView1.Columns("detail").Caption = "Detail"
        GridView1.Columns("partjis").Caption = "Part No."
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("fontcolor").Caption = "Font Color"
        GridView1.Columns("bgcolor").Caption = "Back Color"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created1").Caption = "Date Created"
        GridView1.Columns("user_edited").Caption = "User Edited"

        GridView1.Columns("parttype1").Caption = "Type"
        GridView1.Columns("parttype").Caption = "Type"
        GridView1.GroupSummary.Clear()


        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("date_created1").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created1").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("date_edited").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_edited").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"


        ' The master table's duplicate and bookkeeping columns stay bound but hidden, so they
        ' still exist for filtering and lookups.
        GridView1.Columns("id1").Visible = False
        GridView1.Columns("model1").Visible = False
        GridView1.Columns("partno1").Visible = False
        GridView1.Columns("partjis").Visible = False
        GridView1.Columns("partcode").Visible = False
        GridView1.Columns("fontcolor").Visible = False
        GridView1.Columns("bgcolor").Visible = False
        GridView1.Columns("user_created").Visible = False
        GridView1.Columns("user_edited").Visible = False
        GridView1.Columns("date_created1").Visible = False
        GridView1.Columns("date_edited").Visible = False

        GridView1.Columns("parttype1").Visible = False
        GridView1.Columns("column18").Visible = False
        GridView1.Columns("column19").Visible = False
        GridView1.Columns("column20").Visible = False


        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next
        ' Columns from index 17 onward take their captions from TB_eDIS_COMPONENT, keyed by field
        ' name. This opens one database connection per column, and a column with no match gets an
        ' empty caption.
        For i As Integer = 17 To GridView1.Columns.Count - 1
            GridView1.Columns(i).Caption = getColumnName(GridView1.Columns(i).FieldName)
        Next
        ' Set after the lookup loop so that the loop cannot overwrite this caption.
        GridView1.Columns("date_edited").Caption = "Date Edited"
        GridView1.BestFitColumns()
    End Sub


    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try

            ' An empty ID box shows a prompt instead of running the delete.
            If txtID.Text <> "" Then

                If XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Dim cn As New SqlConnection
                    Dim cm As New SqlCommand
                    Dim da As New SqlDataAdapter
                    Dim ds As New DataSet
                    Try

                        cn.ConnectionString = ConnectionString
                        cn.Open()
                        cm.Connection = cn

                        ' The ID is trimmed and passed as a parameter. The Finally block closes
                        ' the connection even if the delete throws, and the outer Catch then shows
                        ' the error.
                        cm.CommandText = "delete from TB_eDIS_PRODUCTION_ORDER_PLAN WHERE id=@id"
                        cm.Parameters.AddWithValue("@id", txtID.Text.Trim())
                        cm.ExecuteNonQuery()
                    Finally
                        cn.Close()
                    End Try

                    txtID.Focus()
                    ' Re-running the search reloads the grid so the deleted row disappears, using
                    ' the current date range and sort order.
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
        ' The form's name is stored in FormName before XtraForm13 opens as a modal dialog.
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
