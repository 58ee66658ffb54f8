' Lists rows of TB_eDIS_ORDER_PLAN whose chosen date column falls in a date range, shows them in a
' DevExpress grid, and lets a user delete one row by id. Load sets up the date editors and copies
' grid view options from frmMain's check items. Search clears the grid, builds and runs the query,
' binds the first table, and then calls SettingGridview, which expects columns with the table's
' names to exist. Delete runs a parameterized DELETE and then repeats the search through
' PerformClick. On every paint the grid gets a gray one-pixel line above each visible data row.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class XtraForm19
    ''' <summary>
    ''' Built once in the constructor around GridView1 and kept for the life of the form.
    ''' </summary>
    Private _CellColorHelper As CellColorHelper
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because GridView1 only exists after that call.
        _CellColorHelper = New CellColorHelper(GridView1)

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' When frmMain's connect button reads "Offline", the search returns before the grid or the
        ' database is touched.
        If frmMain.btConnect.Caption = "Offline" Then

            Exit Sub
        End If
        Dim WhereDate As String
        Try
            ' Clearing the columns as well as the data source makes the next bind regenerate them
            ' from the new table. Wrapping it in BeginUpdate/EndUpdate lets the grid redraw once.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()
            End Try
            '---------------------------------------------------------------------------------------------
            If ComboBoxEdit1.SelectedIndex = 0 Then
                WhereDate = "date_created"
            ElseIf ComboBoxEdit1.SelectedIndex = 1 Then
                WhereDate = "orderdate1"
            End If
            '------------------------------------

            Dim SortDate As String
            ' The direction always applies to orderdate1, whichever column the range filters on.
            If RadioGroup1.SelectedIndex = 0 Then 'asc
                SortDate = "ASC"
            Else
                SortDate = "DESC"
            End If

            Dim cnect As New SqlConnection(ConnectionString)
            Try
            cnect.Open()
            ' CONVERT style 120 cut to VARCHAR(10) keeps only yyyy-mm-dd, so the text comparison
            ' with the formatted editor dates orders the same way as dates and includes both ends.
            ' A row stamped late in the evening of the end day still matches because its time is
            ' cut off.
            Dim SQL As String = "SELECT  * FROM TB_eDIS_ORDER_PLAN " & _
                    "where CONVERT (VARCHAR(10)," & WhereDate & ", 120) " & _
                    "between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "'" & _
                    "order by  orderdate1 " & SortDate & ""
            Dim da As New SqlDataAdapter(SQL, cnect)
            Dim ds As New DataSet
            ' The single SELECT fills ds.Tables(0), and binding that table auto-creates one grid
            ' column per field.
            da.Fill(ds)
            GridControl1.DataSource = ds.Tables(0)
            Finally
            ' The connection closes even when Fill throws; the outer Catch then shows the message.
            cnect.Close()
            End Try

            '-------- best fit column ---------------
            GridView1.BestFitColumns()
            ' The count appears in the footer only when ShowFooter was turned on at Load.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            ' SettingGridview looks columns up by name, so a missing field raises an error that
            ' lands in the Catch below.
            SettingGridview()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every grid paint, so the lines are recomputed from the current layout and follow
    ''' scrolling and resizing.
    ''' </summary>
    Private Sub gridControl1_Paint(sender As Object, e As PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = DirectCast(sender, GridControl)
        Dim view As GridView = DirectCast(grid.MainView, GridView)
        UpdateLines(view)
        For Each r As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, r)
        Next r
    End Sub

    ''' <summary>
    ''' Filled by UpdateLines and read by the Paint handler; it is rebuilt from empty on each paint.
    ''' </summary>
    Private lines As New List(Of Rectangle)()

    ''' <summary>
    ''' Each bar spans the row's width one pixel above its top. A row at top 40 and width 600 gives
    ''' a rectangle at y 39, 600 wide and 1 high.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        ' OfType keeps only data rows, so group rows get no line.
        Dim infoList As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim prevDate As DateTime = DateTime.MinValue
        Dim info As GridDataRowInfo
        For i As Integer = 0 To infoList.Count - 1
            info = infoList(i)
            lines.Add(New Rectangle(info.Bounds.Left, info.Bounds.Top - 1, info.Bounds.Width, 1))
        Next
    End Sub

    Private Sub XtraForm19_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        ' Both ends default to today, so a first search returns only today's rows.
        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now
        ' The en-US culture makes the MMM part show English month abbreviations.
        DirectCast(DateEdit1.Properties, RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DirectCast(DateEdit1.Properties, RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        DirectCast(DateEdit1.Properties, RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
        DirectCast(DateEdit2.Properties, RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DirectCast(DateEdit2.Properties, RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        DirectCast(DateEdit2.Properties, RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True

        '============================= Gridview Properetie ======================    
        GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
        ' These view options are read from frmMain only here, once per form load.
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

        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If

        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            GridView1.OptionsView.EnableAppearanceOddRow = False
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

        '====================================================================================

        ComboBoxEdit1.SelectedIndex = 0
        '========================

        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            ' Deletion is enabled only when frmMain's user caption is exactly "ADMINISTRATOR".
            sbDelete.Enabled = True
        Else
            sbDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Empties the grid the same way the search does before it queries.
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

    Private Sub SettingGridview()
        Dim view As GridView = GridControl1.FocusedView

        ' Keeps the find panel from being forced visible.
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        '---------------- Set Caption name gridview ---------------------
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("orderdate").Caption = "Order Date(String)"
        GridView1.Columns("orderdate1").Caption = "Order Date (Date)"
        GridView1.Columns("qty").Caption = "Qty"
        GridView1.Columns("date_created").Caption = "Date Created"
        '-------------------------------------------------------------------
        GridView1.Columns("orderdate").Visible = False
        '=================== Clear Footer =============================================
        GridView1.GroupSummary.Clear()

        '=============================================================================
        GridView1.Columns("orderdate1").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ' FormatType DateTime makes the pattern act as a date format. orderdate1 shows only the
        ' day, while date_created below also shows the time.
        GridView1.Columns("orderdate1").DisplayFormat.FormatString = "dd-MMM-yyyy"

        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        '-------- best fit column ---------------
        GridView1.BestFitColumns()
        '--------- Set Filter -----------------------
        For i As Integer = 0 To GridView1.Columns.Count - 1
            ' A checked-list popup lets users tick several values per column instead of picking
            ' one.
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next


    End Sub

    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            ' Empty text shows a prompt and skips the delete. Text that is only spaces passes this
            ' check and is trimmed before it is sent.
            If txtID.Text <> "" Then
                If (XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "confirm", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
                    Dim cnect As New SqlClient.SqlConnection
                    Dim SqlCmd As New SqlClient.SqlCommand
                    Dim da As New SqlClient.SqlDataAdapter

                    Dim ds As New DataSet
                    Try
                        cnect.ConnectionString = ConnectionString
                        cnect.Open()
                        SqlCmd.Connection = cnect

                        SqlCmd.CommandText = "delete from TB_eDIS_ORDER_PLAN WHERE id=@id"
                        ' The ID is sent as a parameter after trimming. A value the server cannot
                        ' compare with id raises an error, which is shown by the Catch below.
                        SqlCmd.Parameters.AddWithValue("@id", txtID.Text.Trim)
                        ' The affected-row count is not checked, so an id with no matching row
                        ' deletes nothing and shows no message.
                        SqlCmd.ExecuteNonQuery()
                    Finally
                        cnect.Close()
                    End Try
                    txtID.Focus()
                    ' Repeats the search with the current criteria so the grid drops the deleted
                    ' row; it still returns early when frmMain shows "Offline".
                    sbSearch.PerformClick()
                End If

            Else
                XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")

        End Try
    End Sub

    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        ' Stores this form's name in FormName before XtraForm13 opens modally. Focus runs only
        ' after that dialog closes.
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
