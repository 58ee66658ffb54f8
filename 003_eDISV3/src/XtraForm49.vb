' Lets the user search finished-goods barcode headers by a date range, drill into a header's
' component items, and let an administrator replace a component barcode with a recorded reason.
' Data flows through the grids into the text boxes. Clicking a header row fills txtFGlabel and
' loads its items into the second grid. Clicking an item row fills txtOldLabel. Save then uses
' those two values with txtNewLabel and txtRemark to build the update. Both date editors are
' shared by the header and item queries, so changing them between steps changes which items
' appear.
Imports System.Data.SqlClient
Imports System.Globalization
Imports DevExpress.XtraEditors
Public Class XtraForm49
    Private Sub XtraForm49_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ฟอร์ม Maximized
        Me.WindowState = FormWindowState.Maximized

        ' Both range ends default to today; the queries compare only the yyyy-MM-dd part, so the
        ' time of day is ignored.
        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now
        ' An en-US mask culture keeps the MMM month as an English three-letter abbreviation
        ' whatever the machine's regional settings are.
        CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
        CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        CType(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
        CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
        CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
        CType(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True

        GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways

        ' Each grid option copies the matching checkable setting on frmMain once, at load;
        ' changing those settings later does not affect an already open form.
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

        ' Save is enabled only when the main form's user caption is exactly ADMINISTRATOR; every
        ' other user can search and browse but not edit.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbSave.Enabled = True
        Else
            sbSave.Enabled = False
        End If
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' Search is skipped entirely while the main form's connection caption reads Offline.
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub
        Dim sFGLABEL As String

        Dim connection As SqlConnection
        connection = New SqlConnection(ConnectionString)
        connection.Open()
        ' Style 120 turns SYSDATE into yyyy-mm-dd text, the same shape as the formatted editor
        ' values, so the string BETWEEN matches date order and includes both end days; if the
        ' first date is later than the second, no rows come back.
        Dim cSql As String = "SELECT  * FROM TB_eDIS_FGBARCODE_HEADER where CONVERT (VARCHAR(10), SYSDATE,120) between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "'order by id " & sFGLABEL
        Dim da2 As SqlDataAdapter = New SqlDataAdapter(cSql, connection)
        Dim ds2 As New DataSet()
        da2.Fill(ds2)
        GridControl1.DataSource = ds2.Tables(0)
        connection.Close()
        GridView1.BestFitColumns()

        ' The count on the first column is what the footer shows as the number of headers found.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        ' Column setup must follow the data binding, because it looks up columns by field name and
        ' those columns only exist once the table is bound.
        SettingGridview()
    End Sub

    Private Sub SettingGridview()
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView
        view = GridControl1.FocusedView

        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("ID").Caption = "ID"
        GridView1.Columns("SERIALNO").Caption = "Serial No."
        GridView1.Columns("PARTNO").Caption = "Part No."
        GridView1.Columns("PARTNAME").Caption = "Part Name"
        GridView1.Columns("PROD_DATE").Caption = "Production Date"
        GridView1.Columns("SYSUSER").Caption = "User Sys"
        GridView1.Columns("SYSDATE").Caption = "Date Sys"

        ' Group summaries are cleared so only the first column's count remains.
        GridView1.GroupSummary.Clear()
        GridView1.Columns("PROD_DATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("PROD_DATE").DisplayFormat.FormatString = "dd-MMM-yyyy"
        GridView1.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        ' Fitting again after captions and date formats change, since those alter the column
        ' widths.
        GridView1.BestFitColumns()

        For intI = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(intI).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub

    ''' <summary>
    ''' Setting txtFGlabel fires its EditValueChanged handler, which clears txtOldLabel before the
    ''' new items load; if no row is focused or the cell is empty, ToString throws and the label is
    ''' simply blanked.
    ''' </summary>
    Private Sub GridView1_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView1.RowClick
        Try
            Dim cSerialNo As String = GridView1.GetFocusedRowCellValue("SERIALNO").ToString
            txtFGlabel.Text = cSerialNo
            LoadComponentItems(cSerialNo)
        Catch ex As Exception
            txtFGlabel.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Items are filtered by their own SYSDATE within the same range as well as by serial, so a
    ''' header can be listed while some or all of its items fall outside the range and stay hidden.
    ''' </summary>
    Private Sub LoadComponentItems(SN As String)

        Dim connection As SqlConnection
        connection = New SqlConnection(ConnectionString)
        connection.Open()
        Dim cSql As String = "SELECT  * FROM TB_eDIS_FGBARCODE_ITEM where CONVERT (VARCHAR(10), SYSDATE,120) between '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' And '" & Format(DateEdit2.DateTime, "yyyy-MM-dd") & "' and SERIALNO=@SN order by id ASC"
        Dim da2 As SqlDataAdapter = New SqlDataAdapter(cSql, connection)
        da2.SelectCommand.Parameters.AddWithValue("@SN", SN)
        Dim ds2 As New DataSet()
        da2.Fill(ds2)
        GridControl2.DataSource = ds2.Tables(0)
        connection.Close()
        GridView2.BestFitColumns()

        GridView2.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        SettingGridview2()
    End Sub
    ''' <summary>
    ''' Same layout steps as the header grid, applied to the item grid after each load.
    ''' </summary>
    Private Sub SettingGridview2()
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView
        view = GridControl2.FocusedView

        GridView2.OptionsFind.AlwaysVisible = False
        GridView2.ExpandAllGroups()
        GridView2.Columns("ID").Caption = "ID"
        GridView2.Columns("SERIALNO").Caption = "Serial No."
        GridView2.Columns("COMPONENTNO").Caption = "Item"
        GridView2.Columns("COMPONENT").Caption = "Component No."
        GridView2.Columns("COMPONENT_NAME").Caption = "Component Name"
        GridView2.Columns("COMPONENT_CHKDATE").Caption = "Component Chk Date."
        GridView2.Columns("COMPONENT_BARCODE").Caption = "Component Barcode"
        GridView2.Columns("CHKDUP_STATUS").Caption = "Chk Dup. Status"
        GridView2.Columns("SYSUSER").Caption = "User Sys"
        GridView2.Columns("SYSDATE").Caption = "Date Sys"
        GridView2.Columns("PULLCODE").Caption = "Pull Code"
        GridView2.Columns("OLD_COMPONENT_BARCODE").Caption = "Old Component Barcode"
        GridView2.Columns("REMARK").Caption = "Remark"
        GridView2.Columns("SYSDATE_EDIT").Caption = "Comp.Edit Date"

        GridView2.GroupSummary.Clear()
        GridView2.Columns("COMPONENT_CHKDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView2.Columns("COMPONENT_CHKDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView2.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView2.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView2.BestFitColumns()

        For intI = 0 To GridView2.Columns.Count - 1
            GridView2.Columns(intI).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub


    ''' <summary>
    ''' The barcode copied here becomes both the value matched in the update's WHERE clause and the
    ''' value recorded as the old barcode.
    ''' </summary>
    Private Sub GridView2_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView2.RowClick

        Try
            Dim cValue As String = GridView2.GetFocusedRowCellValue("COMPONENT_BARCODE").ToString
            txtOldLabel.Text = cValue
        Catch ex As Exception
            txtOldLabel.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the old barcode whenever the serial changes keeps a barcode picked under one serial
    ''' from being saved against another.
    ''' </summary>
    Private Sub txtFGlabel_EditValueChanged(sender As Object, e As EventArgs) Handles txtFGlabel.EditValueChanged
        txtOldLabel.Text = ""
    End Sub

    ''' <summary>
    ''' The shared FormName is set before the modal dialog opens; ShowDialog blocks until XtraForm13
    ''' closes.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub

    Private Sub sbSave_Click(sender As Object, e As EventArgs) Handles sbSave.Click
        ' All three barcode fields are required first; only then is the remark checked, so an
        ' empty remark gets its own prompt and focus.
        If txtFGlabel.Text <> "" And txtOldLabel.Text <> "" And txtNewLabel.Text <> "" Then
            If txtRemark.Text = "" Then
                XtraMessageBox.Show("กรุณากรอกเหตุผล!")
                txtRemark.Focus()
                Exit Sub
            End If
            Dim Query As String
            ' Single quotes are doubled inside each literal. The WHERE clause matches the serial
            ' and the current component barcode, so every item row of that serial carrying that
            ' barcode is changed. The server's GETDATE stamps the edit time.
            Query = "UPDATE TB_eDIS_FGBARCODE_ITEM SET COMPONENT_BARCODE='" & Replace(txtNewLabel.Text, "'", "''") & "',OLD_COMPONENT_BARCODE='" & Replace(txtOldLabel.Text, "'", "''") & "',REMARK='" & Replace(txtRemark.Text, "'", "''") & "',SYSDATE_EDIT=GETDATE() WHERE SERIALNO='" & Replace(txtFGlabel.Text, "'", "''") & "' AND COMPONENT_BARCODE='" & Replace(txtOldLabel.Text, "'", "''") & "'"
            cmdSQLExecute(Query)
            XtraMessageBox.Show("แก้ไข้สำเร็จ!")
            ' BeginUpdate and EndUpdate wrap the reset so the grid repaints once, and Finally
            ' guarantees EndUpdate even if clearing throws. Dropping the columns lets the next
            ' item load rebuild them; the header grid is left as is, so the user re-clicks a
            ' header to see the updated items.
            GridControl2.BeginUpdate()
            Try
                GridView2.Columns.Clear()
                GridControl2.DataSource = Nothing
            Finally
                GridControl2.EndUpdate()
            End Try
            txtFGlabel.Text = ""
            txtNewLabel.Text = ""
            txtOldLabel.Text = ""
            txtRemark.Text = ""
        Else
            XtraMessageBox.Show("ข้อมูลไม่ครบ!")
        End If
    End Sub

    ''' <summary>
    ''' Resets both grids and every input field but keeps the date range, so a new search can start
    ''' straight away.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try

        GridControl2.BeginUpdate()
        Try
            GridView2.Columns.Clear()
            GridControl2.DataSource = Nothing
        Finally
            GridControl2.EndUpdate()
        End Try
        txtFGlabel.Text = ""
        txtNewLabel.Text = ""
        txtOldLabel.Text = ""
        txtRemark.Text = ""
    End Sub

End Class
