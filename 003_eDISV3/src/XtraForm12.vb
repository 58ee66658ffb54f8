' Shows stock rows whose delivery status is 0 as a master-detail grid: one summary row per part
' type, model and part number with a count, and the matching stock rows beneath it. The search
' button picks a summary and a detail query, for all types or for the type chosen in the combo
' box, and fills both through the shared connection field. It then links the two tables by part
' number in a DataSet bound to the grid. Load copies view options from the main form, and two
' buttons expand or collapse the master rows recursively.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Data.SqlClient
Public Class XtraForm12
    Dim _CellColorHelper As CellColorHelper
    ''' <summary>
    ''' Shared by ConSQL and CloseSQL and opened and closed around each query, so queries run one at
    ''' a time on it.
    ''' </summary>
    Dim con As New SqlClient.SqlConnection
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(GridView1)
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' While the main form reads "Offline", nothing is queried and the grid keeps whatever it
        ' last showed.
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Dim ds As New DataSet()
        Dim dtmain As DataTable
        Dim dtdetail As DataTable

        ds.Tables.Clear()
        ds.Relations.Clear()
        Dim summarySql As String = ""
        Dim detailSql As String = ""

        ' Index 0 means all types, and those queries have no @parttype. Any other index filters on
        ' the combo box text, passed as a parameter.
        If ComboBoxEdit2.SelectedIndex = 0 Then
            ' This WHERE clause must match the details query below. Every detail row needs a
            ' summary row with the same partno, or it has no master row to appear under.
            summarySql = "
        SELECT a.parttype, b.model, a.partno, COUNT(a.partno) AS qty
        FROM TB_eDIS_FGSTOCK a
        LEFT JOIN TB_eDIS_MASTER b ON a.partno = b.partno
        WHERE a.status_delivery = 0 
          AND a.partno <> 'ETEST'
        GROUP BY a.parttype, b.model, a.partno
    "

            detailSql = "
        SELECT a.id, a.parttype, b.[model], a.partno, a.partname, a.partcode, a.serialno, a.date_created
        FROM TB_eDIS_FGSTOCK a
        LEFT JOIN TB_eDIS_MASTER b ON a.partno = b.partno
        WHERE a.status_delivery = 0 and a.partno <> 'ETEST'
        ORDER BY a.id ASC
    "
        Else
            summarySql = "
        SELECT a.parttype, b.model, a.partno, COUNT(a.partno) AS qty
        FROM TB_eDIS_FGSTOCK a
        LEFT JOIN TB_eDIS_MASTER b ON a.partno = b.partno
        WHERE a.parttype = @parttype 
          AND a.partno <> 'ETEST' 
          AND a.status_delivery = 0
        GROUP BY a.parttype, b.model, a.partno
    "

            detailSql = "
        SELECT a.id, a.parttype, b.[model], a.partno, a.partname, a.partcode, a.serialno, a.date_created
        FROM TB_eDIS_FGSTOCK a
        LEFT JOIN TB_eDIS_MASTER b ON a.partno = b.partno
        WHERE a.parttype = @parttype AND a.partno <> 'ETEST' 
          AND a.status_delivery = 0
        ORDER BY a.id ASC
    "
        End If

        ' Both calls bind the combo text to @parttype, which the all-types queries simply ignore.
        dtmain = ViewDataDataTable(summarySql, ComboBoxEdit2.Text)
        dtdetail = ViewDataDataTable(detailSql, ComboBoxEdit2.Text)

        dtmain.TableName = "summary"
        dtdetail.TableName = "detail"
        ' The relation below links these two columns, so both are given the same type.
        dtmain.Columns("partno").DataType = GetType(String)
        dtdetail.Columns("partno").DataType = GetType(String)

        ds.Tables.Add(dtmain)
        ds.Tables.Add(dtdetail)
        ' The relation adds no constraints, so a part number that appears under two types or
        ' models, and so in more than one summary row, does not make this call throw.
        ds.Relations.Add("Detail", ds.Tables("summary").Columns("partno"), ds.Tables("detail").Columns("partno"), False)
        GridControl1.DataSource = ds
        ' The summary table is the top level, and its detail rows are reached through the "Detail"
        ' relation.
        GridControl1.DataMember = "summary"

        dtdetail.Columns("id").Caption = "ID"
        dtdetail.Columns("parttype").Caption = "Type"
        dtdetail.Columns("model").Caption = "Model"
        dtdetail.Columns("partno").Caption = "Part No."
        dtdetail.Columns("partname").Caption = "Part Name"
        dtdetail.Columns("partcode").Caption = "Part Code"
        dtdetail.Columns("serialno").Caption = "Serial No."
        dtdetail.Columns("date_created").Caption = "Date Created"

        SettingGridview()
    End Sub

    ''' <summary>
    ''' Expands groups, fits columns, then expands each master row and recurses into its first
    ''' detail view. For three summary rows, rows 0 to 2 are expanded and each detail view is
    ''' visited. Detail rows have no relation of their own, so the recursive call stops at its first
    ''' row.
    ''' </summary>
    Private Sub ViewExpandAll(ByVal view As GridView)
        view.BeginUpdate()
        Try
            view.ExpandAllGroups()
            view.BestFitColumns()
            For i As Integer = 0 To view.DataRowCount - 1
                If Not view.IsMasterRow(i) Then
                    ' Stops at the first row that is not a master row, so no later row is
                    ' expanded.
                    Exit For

                End If
                view.SetMasterRowExpanded(i, True)
                ' Relation index 0 is the only relation in the DataSet. TryCast yields Nothing
                ' when no detail GridView is available, and then the recursion is skipped.
                Dim v = TryCast(view.GetDetailView(i, 0), GridView)
                If v IsNot Nothing Then
                    ViewExpandAll(v)

                End If
            Next i
        Finally
            ' Placed in Finally so the view leaves update mode even if expanding throws.
            view.EndUpdate()

        End Try
    End Sub

    ''' <summary>
    ''' Copies six display switches from the main form into GridView1. It then selects all types,
    ''' which does not run a search by itself.
    ''' </summary>
    Private Sub XtraForm12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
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
        ComboBoxEdit2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens the shared connection and must be paired with CloseSQL before the next call.
    ''' </summary>
    Public Sub ConSQL()
        con.ConnectionString = Connect.ConnectionString
        con.Open()

    End Sub
    Public Sub CloseSQL()

        con.Close()
    End Sub

    ''' <summary>
    ''' Fills a new table from a query with no parameters, opening and closing the shared connection
    ''' around the fill.
    ''' </summary>
    Function ViewDataDataTable(ByVal cmd As String) As DataTable
        ConSQL()
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter
        da.SelectCommand = New SqlCommand(cmd, con)
        da.Fill(dt)
        CloseSQL()
        Return dt
    End Function

    Private Function ViewDataDataTable(ByVal cmd As String, ByVal parttype As String) As DataTable
        ConSQL()
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter
        da.SelectCommand = New SqlCommand(cmd, con)
        ' A Nothing part type is sent as an empty string rather than a missing parameter.
        da.SelectCommand.Parameters.AddWithValue("@parttype", If(parttype, ""))
        Try
            da.Fill(dt)
        Finally
            ' Closing in Finally leaves the connection closed even when Fill fails, so the next
            ' ConSQL can open it again.
            CloseSQL()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Removes the columns and unbinds the grid inside one update, so the grid redraws once.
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
    ''' Sets summary captions by field name, which needs the columns built from the summary table by
    ''' the binding just made. Every column then gets a checked-list filter popup.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As GridView = Nothing
        view = CType(GridControl1.FocusedView, GridView)

        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("parttype").Caption = "Type"
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("qty").Caption = "Quantity"
        GridView1.GroupSummary.Clear()
        GridView1.BestFitColumns(True)

        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub
    ''' <summary>
    ''' Visits each detail view before collapsing its master row, the reverse of ViewExpandAll,
    ''' while that detail view is still open.
    ''' </summary>
    Private Sub ViewCollapseAll(ByVal view As GridView)
        view.BeginUpdate()
        Try
            view.CollapseAllGroups()
            view.BestFitColumns()
            For i As Integer = 0 To view.DataRowCount - 1
                If Not view.IsMasterRow(i) Then
                    Exit For

                End If
                Dim v = TryCast(view.GetDetailView(i, 0), GridView)
                If v IsNot Nothing Then
                    ViewCollapseAll(v)

                End If
                view.SetMasterRowExpanded(i, False)
            Next i
        Finally
            view.EndUpdate()

        End Try
    End Sub
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ' Expansion starts at the summary level and reaches each nested detail view.
        ViewExpandAll(GridView1)

    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        ' Collapsing starts at the summary level as well.
        ViewCollapseAll(GridView1)
    End Sub
End Class
