' A DevExpress form lists every row of TB_eDIS_VC_WORKSHOP in GridView1. On load it copies view
' toggles from frmMain. SimpleButton1 loads the rows in id order, then SettingGridview renames and
' formats the generated columns, and two labels show the first date_created of the body and paint
' workshops. SimpleButton2 empties the grid. ViewDataDataTable, ConSQL and CloseSQL share the
' field con, which is opened and closed around each query.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid

Public Class XtraForm36
    Private _CellColorHelper As CellColorHelper

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(GridView1)


    End Sub

    ''' <summary>
    ''' The main form's switches are read only here, so changing them later does not affect a form
    ''' that is already open.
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

    End Sub
    Dim con As New SqlConnection
    Public Sub ConSQL()
        ' The connection string is reassigned on every open, which works only while con is closed,
        ' so each ConSQL call must be matched by CloseSQL.
        con.ConnectionString = Connect.ConnectionString

        con.Open()
    End Sub
    Public Sub CloseSQL()
        con.Close()
    End Sub
    Public Function ViewDataDataTable(cmd As String) As DataTable
        Call ConSQL()
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter
        da.SelectCommand = New SqlCommand(cmd, con)
        Try
            da.Fill(dt)
        Finally
            Call CloseSQL()
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Must run after DataSource is set, because the columns it names are the ones the grid
    ''' generates from the loaded table's field names.
    ''' </summary>
    Private Sub SettingGridview()
        Dim View As GridView = CType(GridControl1.FocusedView, GridView)

        GridView1.OptionsFind.AlwaysVisible = False


        GridView1.ExpandAllGroups()
        GridView1.Columns("vin").Caption = "VIN"

        GridView1.Columns("tps").Caption = "TPS"

        GridView1.Columns("plant").Caption = "Plant"
        GridView1.Columns("workshop").Caption = "Workshop"
        GridView1.Columns("currentstation").Caption = "Current Station"
        GridView1.Columns("vehiclecode").Caption = "Vehicle Code"
        GridView1.Columns("vehiclestatus").Caption = "Vehicle Status"
        GridView1.Columns("workshop_serialno").Caption = "Workshop Serial NO."
        GridView1.Columns("timeinto").Caption = "Time Into The Workshop"
        GridView1.Columns("retentiontime").Caption = "Retention Time (minute)"
        GridView1.Columns("station_report").Caption = "Station Report"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("detail").Caption = "Detail"


        ' Only date_created gets an explicit date format, so it shows as, for example, 05-Mar-2024
        ' 14:07:09 regardless of regional settings.
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.GroupSummary.Clear()
        ' Widths are fitted again after the captions change, so the longer captions such as
        ' Retention Time (minute) fit their headers.
        GridView1.BestFitColumns(True)
        For i As Integer = 0 To GridView1.Columns.Count - 1
            ' Columns exist only after data binding, so the checked-list filter popup is applied
            ' on each load rather than in the constructor.
            GridView1.Columns.Item(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList

        Next


    End Sub
    Private Sub SimpleButton2_Click_1(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        ' BeginUpdate and EndUpdate bracket both changes so the grid redraws once, and Finally
        ' ensures it is never left locked.
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        Try

            ' The load silently does nothing when the main form's connect button reads Offline.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            Dim cns As New SqlConnection(Connect.ConnectionString)
            cns.Open()
            Dim strSQL As String = Nothing
            strSQL = "SELECT *" & _
         " FROM TB_eDIS_VC_WORKSHOP" & _
               " ORDER BY id asc"
            Dim da As New SqlDataAdapter(strSQL, cns)
            Dim ds As New DataSet

            da.Fill(ds)
            GridControl1.DataSource = ds.Tables(0)
            cns.Close()
            GridView1.BestFitColumns()
            ' The count summary on the first column appears only when the footer is shown, which
            ' depends on frmMain.sShowFooter.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            ' These two extra queries run inside the same Try, so any failure in them is reported
            ' by the message box below.
            lbTimeBS.Text = getBS()
            lbTimePS.Text = getTS()
            Call SettingGridview()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)

        End Try

    End Sub

    Function getBS() As String

        Dim Connection As New SqlConnection
        Connection.ConnectionString = Connect.ConnectionString

        Dim strSQL As String
        ' Ordering by id ascending with TOP 1 returns the date of the lowest-id row for this
        ' workshop, which is the earliest inserted row when ids increase.
        strSQL = "select TOP 1  date_created from TB_eDIS_VC_WORKSHOP where  workshop='BS1-Body WorkShop' order by id asc"
        Dim cmd As SqlCommand = New SqlCommand(strSQL, Connection)
        Connection.Open()
        Dim firstDate As String

        firstDate = CStr(cmd.ExecuteScalar)
        Connection.Close()
        Return firstDate

    End Function
    Function getTS() As String

        Dim Connection As New SqlConnection
        Connection.ConnectionString = Connect.ConnectionString

        Dim strSQL As String
        ' Same lookup as getBS, but it filters on the paint workshop value.
        strSQL = "select TOP 1  date_created from TB_eDIS_VC_WORKSHOP where  workshop='PS1-Paint WorkShop' order by id asc"
        Dim cmd As SqlCommand = New SqlCommand(strSQL, Connection)
        Connection.Open()
        Dim firstDate As String

        firstDate = CStr(cmd.ExecuteScalar)
        Connection.Close()
        Return firstDate

    End Function
End Class
