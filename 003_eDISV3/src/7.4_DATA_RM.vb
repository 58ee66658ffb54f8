' Lets the user browse TB_eDIS_RMSTOCK rows created within a date range and delete single rows by
' id or by barcode. Load sets both date editors to today, copies grid view options from toggles on
' the main form, and enables Delete only for the ADMINISTRATOR user. Search fills the grid and
' then calls SettingGridview, which finds columns by name, so that setup only works once a search
' has loaded the table. Delete runs a parameterized DELETE and then clicks Search again to
' refresh. RadioGroup2 picks ID or S/N mode and keeps exactly one input box enabled.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid

Public Class XtraForm28
    Dim _CellColorHelper As CellColorHelper
    Public Sub New()
        InitializeComponent()
        ' Created after InitializeComponent, because GridView1 exists only once the designer code
        ' has run.
        _CellColorHelper = New CellColorHelper(Me.GridView1)
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' When the main form reports Offline, nothing is queried and the grid keeps its current
        ' contents.
        If frmMain.btConnect.Caption = "Offline" Then Return
        Dim sort As String
        ' Index 0 sorts ascending and any other index sorts descending; the word is appended after
        ' "order by id".
        If RadioGroup1.SelectedIndex = 0 Then
            sort = "ASC"
        Else : sort = "DESC"
        End If

        ' The connection opens before Try, so a failed Open skips the Finally. Once it is open,
        ' Close runs even if Fill throws.
        Dim sqlConn As New SqlConnection(Connect.ConnectionString)
        sqlConn.Open()
        Try

        ' date_created is cut to its 'yyyy-MM-dd' text (style 120) and compared as a string.
        ' BETWEEN is inclusive, so choosing the same day in both editors returns that whole day. A
        ' start later than the end returns no rows.
        Dim strQuery As String = "SELECT  * FROM TB_eDIS_RMSTOCK where CONVERT (VARCHAR(10), date_created,120) between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "'order by id " & sort
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(strQuery, sqlConn)
        Dim ds As DataSet = New DataSet
        adapter.Fill(ds)
        GridControl1.DataSource = ds.Tables(0)
        Finally
            sqlConn.Close()
        End Try
        ' There is no Catch, so a query error leaves the handler before these lines run.
        GridView1.BestFitColumns()
        ' The Count summary on the first column shows the row count in the footer, which is
        ' visible only if ShowFooter was turned on at load.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        Call SettingGridview()
    End Sub
    Private Sub XtraForm28_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now
        ' The en-US culture keeps month abbreviations in English whatever the machine's culture
        ' is.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways

        ' The main form's toggles are read once at load. Changing them later does not affect a
        ' form that is already open.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            GridView1.OptionsView.ShowAutoFilterRow = True
        Else : GridView1.OptionsView.ShowAutoFilterRow = False
        End If

        If frmMain.sColumnAutoWidth.Checked = True Then
            GridView1.OptionsView.ColumnAutoWidth = True
        Else : GridView1.OptionsView.ColumnAutoWidth = False
        End If

        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else : GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If

        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceOddRow = True
        Else : GridView1.OptionsView.EnableAppearanceOddRow = False
        End If

        If frmMain.sShowColumnHeaders.Checked = True Then
            GridView1.OptionsView.ShowColumnHeaders = True
        Else : GridView1.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            GridView1.OptionsView.ShowFooter = True
        Else : GridView1.OptionsView.ShowFooter = False
        End If

        ' The caption must match "ADMINISTRATOR" exactly, including case.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbDelete.Enabled = True
        Else : sbDelete.Enabled = False
        End If

        ' Starts in ID mode, the same state the RadioGroup2 handler sets for index 0.
        txtID.Enabled = True
        txtSN.Text = Nothing
        txtSN.Enabled = False
        txtID.Text = Nothing
        txtID.Focus()

    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ' BeginUpdate/EndUpdate batch the changes so the grid redraws once. EndUpdate sits in
        ' Finally so the grid is never left locked.
        GridControl1.BeginUpdate()
        Try
            ' Columns are removed as well as data. SettingGridview depends on the next search
            ' bringing them back.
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
        ' Columns are looked up by name, so a column missing from the table makes this setup fail.
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("location").Caption = "Location"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("boxcode").Caption = "Box Code"
        GridView1.Columns("qty").Caption = "Qty"
        GridView1.Columns("boxno").Caption = "Box No."
        GridView1.Columns("date_created").Caption = "Created Date"
        GridView1.Columns("kdplant").Caption = "KD Plant"
        GridView1.Columns("barcode").Caption = "Barcode"


        ''Summary''
        GridView1.GroupSummary.Clear()

        ''dateformat
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.BestFitColumns()
        ' Every column gets a checked-list filter popup, not just the captioned ones.
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next i

    End Sub

    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            ' Index 0 deletes by id and index 1 by barcode. Any other index does nothing.
            If RadioGroup2.SelectedIndex = 0 Then
                If txtID.Text <> "" Then
                    If XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then


                        Dim conn As New SqlConnection
                        Dim cmd As New SqlCommand

                        Dim da As New SqlDataAdapter
                        Dim ds As New DataSet

                        Try
                            conn.ConnectionString = Connect.ConnectionString
                            conn.Open()
                            cmd.Connection = conn
                            cmd.CommandText = "delete from TB_eDIS_RMSTOCK WHERE id=@id"
                            ' The id is trimmed, but the barcode at the S/N branch is not, so
                            ' surrounding spaces there must match the stored value.
                            cmd.Parameters.AddWithValue("@id", txtID.Text.Trim())
                            ' The affected-row count is not checked. An id that matches no row
                            ' deletes nothing and shows no message.
                            cmd.ExecuteNonQuery()
                        Finally
                            conn.Close()
                        End Try
                        txtID.Text = Nothing
                        txtID.Focus()
                        ' Refreshes with the current dates and sort order. The refresh is silently
                        ' skipped when the main form is Offline.
                        sbSearch.PerformClick()
                    End If
                Else
                    XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")
                End If

            ElseIf RadioGroup2.SelectedIndex = 1 Then
                If txtSN.Text <> "" Then
                    If XtraMessageBox.Show("คุณต้องการลบ S/N :" & txtSN.Text & "  ?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then


                        Dim conn As New SqlConnection
                        Dim cmd As New SqlCommand

                        Dim da As New SqlDataAdapter
                        Dim ds As New DataSet

                        Try
                            conn.ConnectionString = Connect.ConnectionString
                            conn.Open()
                            cmd.Connection = conn
                            cmd.CommandText = "delete from TB_eDIS_RMSTOCK WHERE barcode=@barcode"
                            cmd.Parameters.AddWithValue("@barcode", txtSN.Text)
                            cmd.ExecuteNonQuery()
                        Finally
                            conn.Close()
                        End Try
                        txtSN.Text = Nothing
                        txtSN.Focus()

                        sbSearch.PerformClick()

                    End If
                Else
                    XtraMessageBox.Show("กรุณากรอก S/N ที่ต้องการลบ!!")
                End If
            End If
        Catch ex As Exception
            ' Also catches errors raised by the refresh search, because PerformClick runs it
            ' inside this Try.
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try

    End Sub

    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        ' Records this form's Name in the shared Connect state before the modal dialog opens.
        Connect.FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub

    ''' <summary>
    ''' Both boxes are cleared on every switch, so text typed in one mode is never used as the key
    ''' for the other.
    ''' </summary>
    Private Sub RadioGroup2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroup2.SelectedIndexChanged
        If RadioGroup2.SelectedIndex = 0 Then
            txtID.Enabled = True
            txtSN.Text = Nothing
            txtSN.Enabled = False
            txtID.Text = Nothing
            txtID.Focus()
        ElseIf RadioGroup2.SelectedIndex = 1 Then
            txtID.Enabled = False
            txtSN.Text = Nothing
            txtSN.Enabled = True
            txtID.Text = Nothing
            txtSN.Focus()
        End If
    End Sub
End Class
