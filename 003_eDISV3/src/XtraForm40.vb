' Shows a live list of CONSOLE production-order-plan rows whose status_fgstock is 0, left-joined
' to the part master, in a grid whose view options, font size and auto-refresh choice come from
' switches on frmMain and from saved settings. Checking CheckEdit1 loads the data at once and
' starts Timer1, which reloads it on every fifth tick. Each load rebinds the grid and then calls
' SettingGridview to re-apply captions, formats and hidden columns, including captions looked up
' through getColumnName. RowCellStyle colours the partno1 cell from each row's hidden colour
' columns, the Paint handler draws a thin gray line above every visible data row, and Timer2
' mirrors the main form's connection state into lbConnect.
Imports System.Data.SqlClient

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Public Class XtraForm40
    Private i1 As Integer = 0, i2 As Integer = 0
    Private _CellColorHelper As CellColorHelper

    ''' <summary>
    ''' Rebuilt on every paint of GridControl1 by UpdateLines and holds one rectangle per data row
    ''' currently on screen.
    ''' </summary>
    Dim lines As List(Of Rectangle) = New List(Of Rectangle)()
    Public Sub New()
        InitializeComponent()
        ' Created after InitializeComponent because GridView1 only exists once the designer code
        ' has run.
        _CellColorHelper = New CellColorHelper(GridView1)

    End Sub

    ''' <summary>
    ''' Copies four view toggles from frmMain, then applies the saved font size through txtFont;
    ''' Convert.ToSingle throws here if the saved size is not a number, since nothing in this
    ''' handler catches it.
    ''' </summary>
    Private Sub XtraForm40_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized
        Me.GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways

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
        GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView1.OptionsSelection.EnableAppearanceHideSelection = False
        Me.txtFont.Text = My.Settings.myFontSize_16

        GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
        GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
        GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
        GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))

        GridView1.BestFitColumns()
        Timer1.Enabled = False

        ' Restores the saved refresh choice (1 checked, 0 unchecked); if this changes the state,
        ' CheckedChanged runs and, when checked, loads the data and starts Timer1.
        CheckEdit1.CheckState = My.Settings.myRefresh_16

        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Recomputes the line rectangles from the view's current layout on each paint so they follow
    ''' scrolling, grouping and row-height changes.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = DirectCast(sender, GridControl)
        Dim view As GridView = DirectCast(grid.MainView, GridView)
        UpdateLines(view)

        For Each r As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next
    End Sub

    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()

        ' Only GridDataRowInfo entries are kept, so group rows and other non-data rows get no
        ' line.
        Dim vi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = TryCast(view.GetViewInfo(), DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
        Dim drlist As List(Of DevExpress.XtraGrid.Views.Grid.ViewInfo.GridDataRowInfo) = vi.RowsInfo.OfType(Of DevExpress.XtraGrid.Views.Grid.ViewInfo.GridDataRowInfo)().ToList()
        Dim prevTime As Date = Date.MinValue

        Dim dr As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridDataRowInfo
        For i As Integer = 0 To drlist.Count - 1
            dr = drlist(i)

            ' A one-pixel strip just above the row, e.g. bounds Left 0, Top 40, Width 800 give the
            ' rectangle (0, 39, 800, 1).
            lines.Add(New Rectangle(dr.Bounds.Left, dr.Bounds.Top - 1, dr.Bounds.Width, 1))
        Next
    End Sub
    ''' <summary>
    ''' Looks up TB_eDIS_COMPONENT by columnid on a fresh connection and returns columnname from the
    ''' first matching row; no match or any exception, including a failed open, yields an empty
    ''' string.
    ''' </summary>
    Private Function getColumnName(ByVal name As String) As String
        Try
            Using conDB2 As SqlConnection = New SqlConnection
            conDB2.ConnectionString = Connect.ConnectionString
            conDB2.Open()

            Dim strSql2 As String = "select * from TB_eDIS_COMPONENT where columnid=@columnid"

            Dim cmd As New SqlClient.SqlCommand(strSql2, conDB2)
            cmd.Parameters.AddWithValue("@columnid", name)
            Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader

            If rs.HasRows Then
                Do While rs.Read
                    ' Only the first row is read; Exit Do leaves the loop after one value.
                    getColumnName = rs!columnname
                    Exit Do
                Loop
            Else
                getColumnName = ""
            End If
            rs.Close()
            conDB2.Close()
            End Using
        Catch ex As Exception
            getColumnName = ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the display text of the hidden fontcolor and bgcolor columns for the row being drawn;
    ''' only the partno1 cell is restyled, and an empty bgcolor leaves its default appearance. For
    ''' example, fontcolor "White" and bgcolor "Red" show Part No. as white on red.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView1.RowCellStyle

        Dim view As GridView = DirectCast(sender, GridView)
        Dim fc As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("fontcolor")).ToString()
        Dim bg As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("bgcolor")).ToString()
        If e.Column.FieldName = "partno1" Then
            If bg = "" Then
            Else
                e.Appearance.ForeColor = Color.FromName(fc)
                e.Appearance.BackColor = Color.FromName(bg)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Must run after DataSource is set, because it addresses columns by field name; a field
    ''' missing from the result makes Columns(name) return Nothing and the caller's Catch handles
    ''' the exception.
    ''' </summary>
    Private Sub SettingGridview()
        Dim gv As GridView = GridControl1.FocusedView
        Dim i As Integer

        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()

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
        GridView1.Columns("partjis").Caption = "Part JIS"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("fontcolor").Caption = "Font Color"
        GridView1.Columns("bgcolor").Caption = "Back Color"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created1").Caption = "Date Created"
        GridView1.Columns("user_edited").Caption = "User Edited"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("date_edited").Caption = "Date Edited"

        GridView1.Columns("date_created1").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created1").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("status_fgstock").Visible = False
        GridView1.Columns("serialno").Visible = False
        GridView1.Columns("detail").Visible = False
        GridView1.Columns("id1").Visible = False
        GridView1.Columns("id1").Visible = False
        GridView1.Columns("model").Visible = False
        GridView1.Columns("partno").Visible = False
        GridView1.Columns("partjis").Visible = False
        GridView1.Columns("partcode").Visible = False
        GridView1.Columns("fontcolor").Visible = False
        GridView1.Columns("bgcolor").Visible = False
        GridView1.Columns("user_created").Visible = False
        GridView1.Columns("date_created1").Visible = False
        GridView1.Columns("parttype1").Visible = False
        GridView1.Columns("user_edited").Visible = False
        GridView1.Columns("date_edited").Visible = False

        GridView1.GroupSummary.Clear()
        ' Adds a count summary on the first column, shown in the footer when ShowFooter is on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

        For i = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

        ' Columns from index 17 onward take their captions from TB_eDIS_COMPONENT, one query per
        ' column; this depends on the column order that SELECT * returns, and a failed lookup
        ' leaves a blank caption.
        For i = 17 To GridView1.Columns.Count - 1
            GridView1.Columns(i).Caption = getColumnName(GridView1.Columns(i).FieldName)
        Next
        ' Hidden after the caption loop so these columns are hidden regardless of what that loop
        ' did.
        GridView1.Columns("column18").Visible = False
        GridView1.Columns("column19").Visible = False
        GridView1.Columns("column20").Visible = False


        GridView1.BestFitColumns()

    End Sub
    ''' <summary>
    ''' Applies the size typed in txtFont to rows, header, footer and group footers, then saves it;
    ''' non-numeric text throws before the save and is silently ignored, so an invalid size is never
    ''' stored.
    ''' </summary>
    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        Try
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(Me.txtFont.Text))
            GridView1.BestFitColumns()
            ' Set after BestFitColumns so the fixed width for bgcolor is not overwritten by the
            ' fit.
            GridView1.Columns("bgcolor").Width = 50

            My.Settings.myFontSize_16 = Me.txtFont.Text
            My.Settings.Save()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When the main form shows Offline, forcing the box unchecked raises this handler again if it
    ''' was checked, and that second call runs the Else branch, stopping Timer1 and saving 0.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        If frmMain.btConnect.Caption = "Offline" Then
            CheckEdit1.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        If CheckEdit1.CheckState = CheckState.Checked Then
            ' lbCount doubles as Timer1's tick counter, so it restarts at zero whenever refresh is
            ' switched on.
            lbCount.Text = 0
            Timer1.Enabled = True
            lbCount.BackColor = Color.Green
            lbCount.ForeColor = Color.White

            My.Settings.myRefresh_16 = 1
            My.Settings.Save()

            Dim conDB As SqlConnection = New SqlConnection(Connect.ConnectionString)
            Try
            conDB.Open()

            Dim strSql As String = "SELECT *" & vbCrLf & _
                "FROM" & vbCrLf & _
                "  TB_eDIS_PRODUCTION_ORDER_PLAN a" & vbCrLf & _
                "  LEFT OUTER JOIN TB_eDIS_MASTER  b ON (a.partno = b.partno)" & vbCrLf & _
                "WHERE a.parttype='CONSOLE' and " & vbCrLf & _
                "  a.status_fgstock = 0" & vbCrLf & _
                "ORDER BY" & vbCrLf & _
                "  a.id"
            Dim da As SqlDataAdapter = New SqlDataAdapter(strSql, conDB)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            ' Rebinding replaces the grid's columns with those of the new table, which is why
            ' SettingGridview must follow.
            GridControl1.DataSource = ds.Tables(0)
            conDB.Close()

            SettingGridview()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                conDB.Close()
            End Try
        Else
            lbCount.Text = 0
            Timer1.Enabled = False
            lbCount.BackColor = Color.Red
            lbCount.ForeColor = Color.White

            My.Settings.myRefresh_16 = 0
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Uses lbCount's text as a counter through implicit string-number conversion: starting at 0,
    ''' ticks raise it to 1, 2, 3 and 4, and on the tick that finds 4 it resets to 0 and reloads, so
    ''' the reload happens every fifth tick. While Offline, the counter stays where it is. Any error
    ''' during the reload is swallowed.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If

            If lbCount.Text < 4 Then
                lbCount.Text = lbCount.Text + 1
            Else
                lbCount.Text = 0
                Dim conDB As SqlConnection = New SqlConnection(Connect.ConnectionString)
                conDB.Open()

                Dim strSql As String = "SELECT *" & vbCrLf & _
                   "FROM" & vbCrLf & _
                   "  TB_eDIS_PRODUCTION_ORDER_PLAN a" & vbCrLf & _
                   "  LEFT OUTER JOIN TB_eDIS_MASTER  b ON (a.partno = b.partno)" & vbCrLf & _
                   "WHERE a.parttype='CONSOLE' and " & vbCrLf & _
                   "  a.status_fgstock = 0 " & vbCrLf & _
                   "ORDER BY" & vbCrLf & _
                   "  a.id asc"

                Dim da As SqlDataAdapter = New SqlDataAdapter(strSql, conDB)
                Dim ds As DataSet = New DataSet
                da.Fill(ds)
                GridControl1.DataSource = ds.Tables(0)
                conDB.Close()

                SettingGridview()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stops Timer1 so no reload tick runs while the form is closing.
    ''' </summary>
    Private Sub XtraForm16_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Pressing Enter in the font box applies and saves the size as if sbFont were clicked.
    ''' </summary>
    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Return) Then
                Me.sbFont.PerformClick()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Keeps lbConnect in step with frmMain's connect button caption, red for Offline and green
    ''' otherwise.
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
End Class
