' Maintains the list of component columns kept in TB_eDIS_Component, where each row pairs a
' generated columnid with a display name, and keeps a matching nvarchar column in TB_eDIS_MASTER
' in step with it. Search loads the table into GridView1, and a row click stores that row's id and
' columnid in form fields for edit and delete to use. Add inserts a row and then adds the master
' column. Delete removes the row and then drops the master column. Each database button does
' nothing while frmMain's connect button reads "Offline", and delete is enabled only for the
' ADMINISTRATOR user caption.
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports DevExpress.Utils.Win.Hook
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Public Class XtraForm15
    ''' <summary>
    ''' gID and gCID hold the id and columnid of the last clicked grid row. Edit and delete act on
    ''' them, and Clear and a finished delete reset them to Nothing.
    ''' </summary>
    Dim tempQty, gID, gCID As String

    ''' <summary>
    ''' Copies the grid display toggles from frmMain's checkable items onto GridView1, so this grid
    ''' follows the main form's view settings each time the form loads.
    ''' </summary>
    Private Sub XtraForm15_Load(sender As Object, e As EventArgs) Handles MyBase.Load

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

        ' Hides the row indicator and the focused cell frame but keeps the whole focused row
        ' highlighted, even when the grid loses focus, so the clicked row stays visible.
        GridView1.OptionsView.ShowIndicator = False
        GridView1.FocusRectStyle = DrawFocusRectStyle.None
        GridView1.OptionsSelection.EnableAppearanceFocusedCell = False

        GridView1.OptionsSelection.EnableAppearanceFocusedRow = True
        GridView1.OptionsSelection.EnableAppearanceHideSelection = False

        ' The check is an exact text match on the status bar caption, so any other user name
        ' leaves the delete button disabled.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbDelete.Enabled = True
        Else
            sbDelete.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Applies captions, a group count summary and checked-list filter popups. It looks up columns
    ''' by the field names id, columnid and columnname, so it must run after the grid has a data
    ''' source, which is why GETDATA calls it last.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)
        Me.GridView1.OptionsFind.AlwaysVisible = True
        ' Clearing first keeps repeated searches from stacking duplicate group summaries.
        GridView1.GroupSummary.Clear()
        Dim item As New GridGroupSummaryItem()
        item.FieldName = "ID"
        item.DisplayFormat = "Count = {0} item"
        item.SummaryType = DevExpress.Data.SummaryItemType.Count
        Me.GridView1.GroupSummary.Add(item)
        Me.GridView1.Columns("id").Caption = "ID"
        Me.GridView1.Columns("columnid").Caption = "Column ID"
        Me.GridView1.Columns("columnname").Caption = "Column Name"
        Me.GridView1.BestFitColumns()
        For i As Integer = 0 To Me.GridView1.Columns.Count - 1
            Me.GridView1.Columns(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList

        Next
    End Sub

    ''' <summary>
    ''' Reloads every component row ordered by ID into GridControl1 and then re-applies the grid
    ''' settings. SqlDataAdapter.Fill opens and closes the connection itself when it is closed.
    ''' </summary>
    Private Sub GETDATA()

        '  SQL Connection
        Dim SQLCon As New SqlConnection(ConnectionString)
        '  Open Connection
        SQLCon.Open()

        Dim strCommand As String = "SELECT * FROM TB_eDIS_Component" & " ORDER BY ID ASC"

        ' SQL Data Adapter
        SQLCon.Close()
        Dim MyAdapter As New SqlDataAdapter(strCommand, SQLCon)

        ' DataSet
        Dim MyDataSet As New DataSet()

        '  Fill Dataset
        MyAdapter.Fill(MyDataSet)

        '  Sets the Grid DataSource to the DataSet

        GridControl1.DataSource = MyDataSet.Tables(0)

        '  Close Connection
        SQLCon.Close()

        ' Counts rows in the first column's footer summary, which shows only when ShowFooter was
        ' enabled at load.
        Me.GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        Me.GridView1.BestFitColumns()
        SettingGridview()
    End Sub

    ''' <summary>
    ''' Reads the focused row after the click. A DBNull cell becomes an empty string, and any
    ''' exception, such as a missing value, is shown in a message box with the stored fields left
    ''' unchanged.
    ''' </summary>
    Private Sub GridView1_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView1.RowClick
        Try
            gID = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "id").ToString()

            txtColumnName.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "columnname").ToString()
            gCID = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "columnid").ToString()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Errors while loading are discarded, so a failed search leaves the grid as it was with no
    ''' message.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            Else
                GETDATA()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the largest id in TB_eDIS_Component, which the add handler uses to build the next
    ''' columnid.
    ''' </summary>
    Private Function getID() As Integer

        Dim conn As New System.Data.SqlClient.SqlConnection(ConnectionString)
        Dim cmd As System.Data.SqlClient.SqlCommand
        cmd = conn.CreateCommand()
        Dim query As String
        ' ISNULL makes an empty table give 0 instead of NULL, so the first added column becomes
        ' "column1".
        query = "SELECT ISNULL(max(id),0) as maxid FROM TB_eDIS_Component"
        conn.Open()
        cmd.CommandText = query
        Return CInt(Convert.ToInt64(cmd.ExecuteScalar()))
    End Function

    ''' <summary>
    ''' Adds a component in two separate steps. It first inserts the row with a generated columnid,
    ''' then adds a master column of the same name. Each step uses its own connection, so a failed
    ''' ALTER leaves the inserted row in place.
    ''' </summary>
    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        Dim targetID, nextcID As String
        If XtraMessageBox.Show("คุณต้องการเพิ่ม  Column ชื่อ :" & txtColumnName.Text & "  ?", "ยืนยัน ?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then


            ' The empty name check comes after the confirmation prompt, so a blank name is still
            ' asked about and then silently ignored.
            If txtColumnName.Text = "" Then
                Exit Sub
            End If

            Try

                Dim cn As SqlConnection = New SqlConnection
                Dim cmd As SqlCommand = New SqlCommand
                Dim da As SqlDataAdapter = New SqlDataAdapter
                Dim ds As DataSet = New DataSet

                getID()

                ' Example: if the highest id is 7, the new columnid is "column8". The id of the
                ' inserted row itself is not supplied by this statement.
                nextcID = "column" & (getID() + 1)
                Try
                    With cn
                        .ConnectionString = ConnectionString
                        .Open()
                    End With

                    With cmd
                        .Connection = cn
                        .CommandText = "INSERT INTO TB_eDIS_COMPONENT (columnid,columnname) VALUES(@columnid,@columnname)"
                        .Parameters.AddWithValue("@columnid", nextcID)
                        .Parameters.AddWithValue("@columnname", txtColumnName.Text)
                        .ExecuteNonQuery()
                    End With
                    XtraMessageBox.Show("เพิ่มข้อมูลสำเร็จ!!")
                Finally
                    cn.Close()
                End Try


                ' Refreshes the grid right after the insert, before the master table is altered.
                GETDATA()
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString)
                ' Leaving here skips the ALTER block, so no master column is created when the
                ' insert or reload failed.
                Exit Sub
            End Try


            ' The master column is added only after the insert block has succeeded, so its name
            ' matches the columnid just stored. An error from this ALTER is shown to the user.
            Try

                Dim cn As SqlConnection = New SqlConnection
                Dim cmd As SqlCommand = New SqlCommand
                Dim da As SqlDataAdapter = New SqlDataAdapter
                Dim ds As DataSet = New DataSet
                Try
                    With cn
                        .ConnectionString = ConnectionString
                        .Open()
                    End With

                    With cmd
                        .Connection = cn
                        ' The new column name comes only from the "column" prefix and an integer,
                        ' never from user text, so it is concatenated into the DDL directly.
                        .CommandText = "ALTER TABLE TB_eDIS_MASTER  " & vbCrLf & "ADD " & nextcID & " nvarchar(100)"
                        .ExecuteNonQuery()
                    End With
                Finally
                    cn.Close()

                End Try

            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Empties the grid and its columns inside BeginUpdate/EndUpdate so it repaints once, then
    ''' forgets the selected row so edit and delete have no target until another row is clicked.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()

        Try
            Me.GridView1.Columns.Clear()
            Me.GridControl1.DataSource = Nothing
        Finally
            Me.GridControl1.EndUpdate()  '** GridControl has endUpdate
        End Try

        txtColumnName.Text = Nothing
        gID = Nothing
        gCID = Nothing
        txtColumnName.Focus()
    End Sub

    ''' <summary>
    ''' Renames only the display name of the row identified by gID. The columnid and the master
    ''' column name are never changed, so existing master data stays attached.
    ''' </summary>
    Private Sub sbEdit_Click(sender As Object, e As EventArgs) Handles sbEdit.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            If XtraMessageBox.Show("คุณต้องการแก้ไข :" & gID & "  ?", "ยืนยัน ?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim cn As SqlConnection = New SqlConnection
                Dim cmd As SqlCommand = New SqlCommand
                Dim da As SqlDataAdapter = New SqlDataAdapter
                Dim ds As DataSet = New DataSet
                Dim userid = Environment.UserName
                Try
                    With cn
                        .ConnectionString = ConnectionString
                        .Open()
                    End With

                    With cmd
                        .Connection = cn
                        .CommandText = "UPDATE TB_eDIS_COMPONENT SET  columnname=@columnname" & " where ID =@id"
                        .Parameters.AddWithValue("@columnname", txtColumnName.Text)
                        ' When no row has been clicked, gID is Nothing and the id parameter
                        ' becomes an empty string instead of a null parameter value.
                        .Parameters.AddWithValue("@id", If(gID, ""))

                        .ExecuteNonQuery()
                    End With
                    XtraMessageBox.Show("แก้ไขสำเร็จ!!")
                Finally
                    cn.Close()
                End Try

                GETDATA()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the component row by gID, then drops the master column named by gCID, so both fields
    ''' must come from the same row click.
    ''' </summary>
    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            If XtraMessageBox.Show("คุณต้องการลบ  ID  :" & gID & "  ?", "ยืนยัน", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim cn As SqlConnection = New SqlConnection
                Dim cmd As SqlCommand = New SqlCommand
                Dim da As SqlDataAdapter = New SqlDataAdapter
                Dim ds As DataSet = New DataSet
                Dim userid = Environment.UserName
                Try
                    With cn
                        .ConnectionString = ConnectionString
                        .Open()
                    End With

                    With cmd
                        .Connection = cn
                        .CommandText = "DELETE FROM TB_eDIS_COMPONENT WHERE id =@id"
                        .Parameters.AddWithValue("@id", If(gID, ""))
                        .ExecuteNonQuery()
                    End With
                    XtraMessageBox.Show("ลบข้อมูลสำเร็จ!!")
                Finally
                    cn.Close()
                End Try


                ' Any error from dropping the master column is discarded without a message, and
                ' the method still refreshes and resets, so the row can be gone while its master
                ' column remains.
                Try

                    Dim cn2 As SqlConnection = New SqlConnection
                    Dim cmd2 As SqlCommand = New SqlCommand
                    Dim da2 As SqlDataAdapter = New SqlDataAdapter
                    Dim ds2 As DataSet = New DataSet
                    Try
                        With cn2
                            .ConnectionString = ConnectionString
                            .Open()
                        End With

                        With cmd2
                            .Connection = cn2
                            ' The columnid is wrapped in brackets with each "]" doubled, so the
                            ' whole value is read as one quoted identifier and cannot end the DDL
                            ' statement early.
                            .CommandText = "ALTER TABLE TB_eDIS_MASTER " & vbCrLf & "DROP COLUMN [" & Replace(gCID, "]", "]]") & "]"

                            .ExecuteNonQuery()
                        End With
                    Finally
                        cn2.Close()

                    End Try

                Catch ex As Exception

                End Try

                ' Reloads the grid and clears the stored ids so that a second delete cannot reuse
                ' the removed row's values.
                GETDATA()
                gCID = Nothing
                gID = Nothing
                txtColumnName.Text = Nothing
                txtColumnName.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in the shared FormName before opening XtraForm13 modally. Focus runs
    ''' only after that dialog closes.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
