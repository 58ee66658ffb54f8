' Lists rows of TB_eDIS_FG_SERIAL whose datesys falls between two picked days, and lets the user
' delete rows by id or by serial number. Load copies grid display options from toggles on frmMain
' and enables deletion only for the ADMINISTRATOR user caption. Search fills the grid and then
' SettingGridview renames and formats the columns; this order matters because the columns exist
' only after the data source is set. Each delete re-runs the search through sbSearch.PerformClick
' so the grid shows the table after the change, and RadioGroup2 decides which text box supplies
' the delete key.
Imports System.Data.SqlClient
Imports System.Globalization
Imports DevExpress.XtraGrid.Views.Grid
Public Class XtraForm55

    Private _CellColorHelper As CellColorHelper 'สีของ Grid ( ระวังคำสั่งนี้จะดีเลย์มาก )

    Public Sub New()
        'สำหรับการเรียกสีของข้อบังคับ 

        InitializeComponent()

        _CellColorHelper = New CellColorHelper(Me.GridView1)
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' When frmMain reports Offline the search does nothing, and this also silently skips the
        ' refresh that the delete handlers request.
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub

        Dim SortBY As String
        If RadioGroup1.SelectedIndex = 0 Then
            SortBY = "ASC"
        Else
            SortBY = "DESC"
        End If

        Dim connection As SqlConnection = New SqlConnection(ConnectionString)
        Try
        connection.Open()

        ' datesys is cut to its 10-character yyyy-MM-dd text (style 120) and compared as a string,
        ' which orders the same way as the dates do. For example, a row stamped at 23:59 on the
        ' second picked day becomes the same text as that day and is still included.
        Dim SQL As String = "SELECT  * FROM TB_eDIS_FG_SERIAL where CONVERT (VARCHAR(10), datesys,120) between '" & Format(Me.DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(Me.DateEdit2.DateTime, "yyyy-MM-dd") & "'order by id " & SortBY
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(SQL, connection)
        Dim dataSet As DataSet = New DataSet
        adapter.Fill(dataSet)

        ' Only the first result set is bound, and the grid builds its columns from the table's
        ' fields.
        GridControl1.DataSource = dataSet.Tables(0)
        Catch ex As Exception
            ' The Exit Sub skips the column setup below, so SettingGridview never runs after a
            ' failed load, while Finally still closes the connection.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString(), "Error!")
            Exit Sub
        Finally
            connection.Close()
        End Try

        GridView1.BestFitColumns()
        'ให้ Sum ด้านล่าง
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        ' SettingGridview looks columns up by database field name, so it relies on the fields
        ' SELECT * returns.
        SettingGridview()
    End Sub

    Private Sub XtraForm55_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        ' Both pickers start on today, so the first search covers only today's rows.
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now
        ' The en-US mask culture keeps the month abbreviations in English whatever the machine's
        ' culture is.
        DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True

        'โชว์ยอดรวม
        GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways

        ' These options are copied once when the form loads, so later changes on frmMain apply
        ' only after the form is opened again.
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

        ' The comparison is an exact, case-sensitive match on the caption text.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbDelete.Enabled = True
        Else
            sbDelete.Enabled = False
        End If
        ' This puts the form into the same state RadioGroup2_SelectedIndexChanged sets for index
        ' 0, deleting by ID.
        txtID.Enabled = True
        txtSN.Text = Nothing
        txtSN.Enabled = False
        txtID.Text = Nothing 'เคลียร์ TextBox
        txtID.Focus() 'focus ที่ txtID
    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ' Painting is suspended while the columns and source are removed, and Finally always
        ' resumes it. Clearing the columns makes the next search rebuild them from the new table.
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub
    'ตั้งค่า grid
    Private Sub SettingGridview()
        Dim Grid As GridView = GridControl1.FocusedView

        GridView1.OptionsFind.AlwaysVisible = False 'ปิด Toolbar Find
        GridView1.ExpandAllGroups()

        ' Captions are keyed by field name, so renaming a table field requires changing it here
        ' too.
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("partname").Caption = "Part Name"
        GridView1.Columns("parttype").Caption = "Part Type"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("datecode").Caption = "Date Code"
        GridView1.Columns("runno").Caption = "Run No."
        GridView1.Columns("serialno").Caption = "Serial No."
        GridView1.Columns("usersys").Caption = "UserSys"
        GridView1.Columns("datesys").Caption = "DateSys"
        GridView1.Columns("status_use").Caption = "Status Use"
        GridView1.Columns("date_use").Caption = "Date Use"
        GridView1.Columns("create_code").Caption = "Create Code"

        GridView1.GroupSummary.Clear() 'ลบยอดรวม

        ' Only the display changes and the stored values stay as they are; HH shows the hour on a
        ' 24-hour clock.
        GridView1.Columns("date_use").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_use").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("datesys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("datesys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.BestFitColumns()
        For i As Integer = 0 To GridView1.Columns.Count - 1
            ' Every column gets the checked-list filter popup, so users pick values from a list
            ' instead of typing a filter.
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub
    '--------------------------------------------ปุ่มลบ
    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        ' The inner Try blocks have no Catch, so a database error closes the connection in Finally
        ' and then reaches this outer Catch. That also skips clearing the box and refreshing the
        ' grid.
        Try
            If RadioGroup2.SelectedIndex = 0 Then 'ลบ ID
                If txtID.Text <> "" Then 'ถ้าไม่ว่างให้ลบ
                    If DevExpress.XtraEditors.XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        Dim connection As New SqlConnection
                        Dim sqlcommand As New SqlCommand
                        Dim sdr As New SqlDataAdapter
                        Dim dataset As New DataSet
                        Try
                            connection.ConnectionString = ConnectionString
                            connection.Open()
                            sqlcommand.Connection = connection
                            sqlcommand.CommandText = "delete from TB_eDIS_FG_SERIAL WHERE id=@id"
                            ' The ID is trimmed before it is sent. A value that matches no row
                            ' deletes nothing and shows no message.
                            sqlcommand.Parameters.AddWithValue("@id", txtID.Text.Trim)
                            sqlcommand.ExecuteNonQuery()
                        Finally
                            connection.Close()
                        End Try
                        txtID.Text = Nothing
                        txtID.Focus()
                        ' The search runs again with the current dates and sort order, so the
                        ' deleted row disappears from the grid.
                        sbSearch.PerformClick()

                    End If
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")
                End If
            ElseIf RadioGroup2.SelectedIndex = 1 Then 'ลบ Serial No.
                If txtSN.Text <> "" Then 'ถ้าไม่ว่างให้ลบ
                    If DevExpress.XtraEditors.XtraMessageBox.Show("คุณต้องการลบ S/N :" & txtSN.Text & "  ?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        Dim connection As New SqlConnection
                        Dim sqlcommand As New SqlCommand
                        Dim sdr As New SqlDataAdapter
                        Dim dataset As New DataSet
                        Try
                            connection.ConnectionString = ConnectionString
                            connection.Open()
                            sqlcommand.Connection = connection
                            sqlcommand.CommandText = "delete from TB_eDIS_FG_SERIAL WHERE serialno=@serialno"
                            ' Unlike the ID, the serial number is sent exactly as typed, so
                            ' surrounding spaces must match the stored value.
                            sqlcommand.Parameters.AddWithValue("@serialno", txtSN.Text)
                            sqlcommand.ExecuteNonQuery()
                        Finally
                            connection.Close()
                        End Try
                        txtSN.Text = Nothing
                        txtSN.Focus()
                        sbSearch.PerformClick()

                    End If
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("กรุณากรอก S/N ที่ต้องการลบ!!")
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try
    End Sub

    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        ' FormName is set before the dialog opens. Because ShowDialog blocks, the Focus call runs
        ' only after XtraForm13 closes.
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub

    Private Sub RadioGroup2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroup2.SelectedIndexChanged
        ' Each switch clears both boxes and disables the unused one, so a delete only uses the key
        ' for the selected mode.
        If RadioGroup2.SelectedIndex = 0 Then
            txtID.Enabled = True
            txtSN.Text = Nothing
            txtSN.Enabled = False
            txtID.Text = Nothing 'เคลียร์ TextBox
            txtID.Focus() 'focus ที่ txtID
        ElseIf RadioGroup2.SelectedIndex = 1 Then
            txtID.Enabled = False 'ปิดไว้ก่อน
            txtSN.Text = Nothing
            txtSN.Enabled = True
            txtID.Text = Nothing 'เคลียร์ TextBox
            txtSN.Focus() 'focus ที่ txtSN
        End If
    End Sub
End Class
