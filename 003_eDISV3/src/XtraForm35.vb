' Loads every row of TB_eDIS_VC_MASTER into a DevExpress grid, lets the user edit rows in place,
' and writes the grid back to the table. Load copies display options from toggles on frmMain and
' turns Save and Delete on or off from the user caption shown there. Search clears the grid and
' calls GETDATA, which binds fresh data and then calls SettingGridview; SettingGridview needs the
' columns GETDATA just generated. Save walks the grid rows and uses getID to choose UPDATE or
' INSERT for each one. Save and Delete both finish by clicking Search, so the grid reloads from
' the database.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSplashScreen

Public Class XtraForm35
    Private Sub XtraForm35_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each grid option below follows the checked state of the matching toggle on frmMain, so
        ' the grid uses the settings chosen in the main form.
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
            GridView1.OptionsView.ShowFooter = True
        End If

        '***********************************************************
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            ' Save and Delete are enabled only when the main form's user caption equals
            ' "ADMINISTRATOR"; every other caption disables both buttons.
            sbSave.Enabled = True
            sbDelete.Enabled = True
        Else
            sbSave.Enabled = False
            sbDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+Delete removes the focused row from the bound DataTable only, and only after the user
    ''' answers Yes. No SQL runs here, and Save only updates or inserts the remaining rows, so the
    ''' next Search loads that row from the database again.
    ''' </summary>
    Private Sub GridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView1.KeyDown
        'ลบด้วย Ctrl+Delete
        If e.KeyCode = Keys.Delete And e.Modifiers = Keys.Control Then
            If MessageBox.Show("Delete row?", "Confirmation", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Return
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            view.DeleteRow(view.FocusedRowHandle)
        End If
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try

            ' The method returns silently when the main form's connect button reads "Offline".
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub


            ' Clearing the columns inside BeginUpdate/EndUpdate gives a single repaint. Removing
            ' the old columns lets the next binding build a fresh set from the query result.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing

            Finally
                GridControl1.EndUpdate()
            End Try
            Call GETDATA()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub
    ''' <summary>
    ''' Binds the whole table, ordered by ID, as the first DataTable of a new DataSet. The grid
    ''' generates its columns from the result's fields, which is why SettingGridview can look them
    ''' up by field name afterwards. A failure in Open or Fill goes to the Catch in sbSearch_Click.
    ''' </summary>
    Private Sub GETDATA()
        Dim MySQL As String
        Dim SQLconnec As New SqlConnection(ConnectionString)
        SQLconnec.Open()
        MySQL = "SELECT * FROM TB_eDIS_VC_MASTER  ORDER BY ID ASC"
        Dim Dscmd As New SqlDataAdapter(MySQL, SQLconnec)
        Dim DS As New DataSet
        Dscmd.Fill(DS)
        GridControl1.DataSource = DS.Tables(0)
        SQLconnec.Close()
        ' The Count summary on the first column gives the total row count in the footer.
        GridView1.Columns(0).SummaryItem.SummaryType = SummaryItemType.Count
        GridView1.BestFitColumns()
        Call SettingGridview()
    End Sub
    ''' <summary>
    ''' Reapplied after every reload, because clearing the columns on each Search also drops their
    ''' captions and formats.
    ''' </summary>
    Private Sub SettingGridview()
        Dim gv As GridView
        gv = GridControl1.FocusedView
        '------------------------------------------------
        GridView1.OptionsFind.AlwaysVisible = True
        '-----------------------------------------------
        GridView1.GroupSummary.Clear()
        ' When the user groups rows, each group shows its size; a group of 3 rows reads "Count = 3
        ' item".
        Dim item As GridGroupSummaryItem = New GridGroupSummaryItem()
        item.FieldName = "ID"
        item.DisplayFormat = "Count = {0} item"
        item.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Add(item)

        ' Each caption line expects that field name in the query result, so renaming a table
        ' column means changing the matching lines here.
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("detail").Caption = "Detail"
        GridView1.Columns("vc_code").Caption = "VC Code"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created").Caption = "Date Created"
        ' The pattern gives a two-digit day, the abbreviated month name, a four-digit year and
        ' 24-hour time.
        GridView1.Columns("date_created").DisplayFormat.FormatType = FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("user_modified").Caption = "User Edited"
        GridView1.Columns("date_modified").Caption = "Date Edited"
        GridView1.Columns("date_modified").DisplayFormat.FormatType = FormatType.DateTime
        GridView1.Columns("date_modified").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        '-----------------------------------------
        For intI As Integer = 0 To GridView1.Columns.Count - 1
            ' A checked-list filter popup lets the user tick several values of a column at once.
            GridView1.Columns(intI).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next

        GridView1.BestFitColumns()

    End Sub
    ''' <summary>
    ''' Returns True as soon as a row with this id exists and False when none does. If an exception
    ''' occurs, the message is shown and the function ends without a Return, so it yields False and
    ''' Save then treats the row as new.
    ''' </summary>
    Private Function getID(id As String) As Boolean
        Try
            Dim drd As SqlDataReader
            Dim sqlConn As New SqlConnection
            sqlConn.ConnectionString = ConnectionString
            sqlConn.Open()
            Dim strSQLCMD As String = "select * from TB_eDIS_VC_MASTER  where id=@id"
            Dim cmd As New SqlCommand(strSQLCMD, sqlConn)
            cmd.Parameters.AddWithValue("@id", id)
            drd = cmd.ExecuteReader
            ' The first successful Read closes the reader and returns at once, so the loop body
            ' never runs twice.
            If drd.HasRows = True Then
                Do While drd.Read
                    drd.Close()
                    sqlConn.Close()
                    Return True
                Loop
            Else
                drd.Close()
                sqlConn.Close()
                Return False
            End If
            drd.Close()
            sqlConn.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row whose id is typed in txtID, after the user answers Yes to a confirmation. An
    ''' id that matches no row deletes nothing and shows no message. The refresh afterwards makes
    ''' the grid match the table.
    ''' </summary>
    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            If txtID.Text <> "" Then
                If XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "ยืนยัน", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                    Dim SQLconnect As New SqlConnection
                    Dim SQLcomm As New SqlCommand
                    Dim DScmd As New SqlDataAdapter
                    Dim DS As New DataSet

                    Try
                        SQLconnect.ConnectionString = ConnectionString
                        SQLconnect.Open()
                        SQLcomm.Connection = SQLconnect
                        SQLcomm.CommandText = "delete from TB_eDIS_VC_MASTER  WHERE id=@id"
                        SQLcomm.Parameters.AddWithValue("@id", txtID.Text.Trim)
                        SQLcomm.ExecuteNonQuery()
                    Finally
                        ' Finally closes the connection even when the delete throws; the exception
                        ' then reaches the outer Catch.
                        SQLconnect.Close()
                    End Try

                    txtID.Focus()
                    sbSearch.PerformClick()
                End If
            Else
                XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try


    End Sub
    ''' <summary>
    ''' FormName receives this form's name before XtraForm13 opens as a modal dialog; Focus runs
    ''' only after that dialog closes.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
    Private Sub sbSave_Click(sender As Object, e As EventArgs) Handles sbSave.Click
        Try
            Dim _user As String
            _user = Environment.UserDomainName + "\" + Environment.UserName

            SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
            Dim S_id, S_model, S_detail, S_vc_code, S_Partno As String

            '----------------------------------------------------
            Dim MySQL As String

            ' A DBNull cell becomes an empty string through ToString, so a row added in the grid
            ' without an id looks up an empty id.
            For i = 0 To GridView1.RowCount - 1
                S_id = GridView1.GetRowCellValue(i, GridView1.Columns("id")).ToString
                S_model = GridView1.GetRowCellValue(i, GridView1.Columns("model")).ToString
                S_detail = GridView1.GetRowCellValue(i, GridView1.Columns("detail")).ToString
                S_vc_code = GridView1.GetRowCellValue(i, GridView1.Columns("vc_code")).ToString
                S_Partno = GridView1.GetRowCellValue(i, GridView1.Columns("partno")).ToString

                ' Rows found by id are updated in place. All other rows are inserted with the id
                ' column left out, so the table supplies the id.
                If getID(S_id) = True Then
                    MySQL = "UPDATE TB_eDIS_VC_MASTER  SET model=@model,detail=@detail,partno=@partno,vc_code=@vc_code,user_modified=@user,date_modified=GETDATE() WHERE id=@id"
                    Dim SQLconnect As New SqlConnection
                    Dim SQLcomm As New SqlCommand
                    Dim DS_Adapter As New SqlDataAdapter
                    Dim DS As New DataSet

                    SQLconnect.ConnectionString = ConnectionString
                    SQLconnect.Open()
                    SQLcomm.Connection = SQLconnect
                    Dim strSQLQuery As String = MySQL
                    SQLcomm.CommandText = strSQLQuery
                    SQLcomm.Parameters.AddWithValue("@model", S_model)
                    SQLcomm.Parameters.AddWithValue("@detail", S_detail)
                    SQLcomm.Parameters.AddWithValue("@partno", S_Partno)
                    SQLcomm.Parameters.AddWithValue("@vc_code", S_vc_code)
                    SQLcomm.Parameters.AddWithValue("@user", _user)
                    SQLcomm.Parameters.AddWithValue("@id", S_id)
                    SQLcomm.ExecuteNonQuery()
                    SQLconnect.Close()
                Else
                    MySQL = "INSERT INTO  TB_eDIS_VC_MASTER  (model,detail,vc_code,partno,user_created,date_created) VALUES (@model,@detail,@vc_code,@partno,@user,GETDATE())"

                    Dim SQLconnect As New SqlConnection
                    Dim SQLcomm As New SqlCommand
                    Dim DS_Adapter As New SqlDataAdapter
                    Dim DS As New DataSet

                    SQLconnect.ConnectionString = ConnectionString
                    SQLconnect.Open()
                    SQLcomm.Connection = SQLconnect
                    Dim strSQLQuery As String = MySQL
                    SQLcomm.CommandText = strSQLQuery
                    SQLcomm.Parameters.AddWithValue("@model", S_model)
                    SQLcomm.Parameters.AddWithValue("@detail", S_detail)
                    SQLcomm.Parameters.AddWithValue("@vc_code", S_vc_code)
                    SQLcomm.Parameters.AddWithValue("@partno", S_Partno)
                    SQLcomm.Parameters.AddWithValue("@user", _user)
                    SQLcomm.ExecuteNonQuery()
                    SQLconnect.Close()
                End If

                ' The percentage is i scaled over the last row index and converted with CType,
                ' which rounds. With 4 rows and i = 1, 100 / 3 = 33.33 becomes 33%; at the last
                ' row it is 100%, and a single row reports 100 directly.
                Dim iProcess As Int32 = If(GridView1.RowCount > 1, CType(((i * 100) / (GridView1.RowCount - 1)), Int32), 100)
                SplashScreenManager.Default.SetWaitFormDescription(Math.Round(CType(iProcess, Decimal), 2, MidpointRounding.AwayFromZero).ToString & "%")
            Next i

            ' The wait form is closed before the success message appears; the grid is then
            ' reloaded so new rows show their database ids.
            SplashScreenManager.CloseForm(False)
            XtraMessageBox.Show("บันทึกสำเร็จ..")
            sbSearch.PerformClick()
        Catch ex As Exception
            ' A failure stops the loop partway. Rows already written stay written, because each
            ' statement commits by itself.
            MsgBox(ex.Message.ToString)
            SplashScreenManager.CloseForm(False)

        End Try

    End Sub
    ''' <summary>
    ''' Rejects an edit to vc_code when another row already holds exactly the same text. For
    ''' example, with rows holding "A1" and "B2", changing the second row to "A1" shows "Duplicate
    ''' VC Code" and keeps the editor open. The check is an exact string match, so "a1" or "A1 "
    ''' would pass.
    ''' </summary>
    Private Sub GridView1_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor
        Dim currentView As GridView = TryCast(sender, GridView)
        Dim _DataView As DataView = TryCast(TryCast(sender, GridView).DataSource, DataView)
        If currentView.FocusedColumn.FieldName = "vc_code" Then
            '------
            Dim v1 As String = e.Value.ToString()
            For i As Integer = 0 To _DataView.Count - 1
                ' FocusedRowHandle is a grid handle, so it is first mapped to a data-source index;
                ' only then can it be compared with the DataView index i to skip the row being
                ' edited.
                If Not i = currentView.GetDataSourceRowIndex(currentView.FocusedRowHandle) Then

                    If _DataView(i)("vc_code").ToString() = v1 Then
                        e.ErrorText = "Duplicate VC Code"
                        e.Valid = False
                        Exit For
                    End If
                End If
            Next
            '-----
        End If

    End Sub
End Class
