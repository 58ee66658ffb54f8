' Maintains the TB_MONTH_CODE table of MONTH and CODE pairs through a grid and two text boxes.
' GETDATA reloads the whole table into the grid and runs after each successful insert, update and
' delete, so the grid shows the database state after a change. A grid click copies a row into the
' boxes and stores its ID in gID, which Edit and Delete use as the target key. Add instead checks
' the typed month with getMONTH to refuse duplicates. Each database call opens its own connection
' from Connect.ConnectionString and closes it in a Finally block.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Data
Public Class XtraForm47
    ''' <summary>
    ''' Row ID from the last grid click. Edit and Delete act on this ID, not on the month typed in
    ''' the box; it stays 0 until a row is clicked, Clear sets it back to 0, and Delete does not.
    ''' </summary>
    Dim gID As Integer

    Private Sub XtraForm47_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.WindowState = FormWindowState.Maximized
        ' Each grid view option mirrors the matching checkbox on frmMain, read once when the form
        ' loads.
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


        ' A failure in GETDATA lands in the Catch below, so the administrator check that follows
        ' is skipped and GroupControl2 keeps its designer state.
        Try
            GETDATA()
            GridView1.BestFitColumns()
            txtMONTH.Focus()

            ' Only the caption ADMINISTRATOR enables GroupControl2; any other user caption leaves
            ' it disabled.
            If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
                GroupControl2.Enabled = True


            Else
                GroupControl2.Enabled = False

            End If

        Catch ex As Exception


            XtraMessageBox.Show(ex.Message.ToString())


        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one row has exactly this MONTH value, and Add uses this as its
    ''' duplicate test. Any exception, such as an unreachable server, yields False, so Add then goes
    ''' on to its confirmation and insert.
    ''' </summary>
    Private Function getMONTH(ByVal MONTH As String) As Boolean


        Dim cn As New SqlConnection
        Try
            cn.ConnectionString = Connect.ConnectionString
            cn.Open()
            Dim sql As String
            sql = "SELECT * FROM TB_MONTH_CODE WHERE  MONTH=@MONTH"
            Dim cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@MONTH", MONTH)
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader

            If dr.HasRows = True Then

                ' Exit Function from inside the Try still runs the Finally block, so the
                ' connection is closed on both the found and the not-found path.
                While dr.Read
                    getMONTH = True
                    Exit Function
                End While
            Else
                getMONTH = False
                Exit Function
            End If
            dr.Close()
            cn.Close()
        Catch ex As Exception
            getMONTH = False
        Finally
            cn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Reloads every row ordered by ID and rebinds the grid. The connection opens outside the Try,
    ''' so an open failure goes straight to the caller without reaching Finally; each caller wraps
    ''' this call in its own Try.
    ''' </summary>
    Private Sub GETDATA()
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim cn As New SqlConnection(Connect.ConnectionString)

        cn.Open()
        Try
            Dim sql As String = "SELECT * FROM TB_MONTH_CODE ORDER BY ID ASC"

            da = New SqlDataAdapter(sql, cn)
            ds = New DataSet
            da.Fill(ds)
            GridControl1.DataSource = (ds.Tables(0))
        Finally
            cn.Close()
        End Try
        ' The count summary is placed on the first grid column and is visible only when Load
        ' turned ShowFooter on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.BestFitColumns()
        ' SettingView looks columns up by name, so the table must expose ID, MONTH and CODE or
        ' this call throws.
        SettingView()
        For I = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(I).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub

    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click

        Try
            ' Only MONTH is required; an empty CODE box is inserted as an empty string.
            If Not (txtMONTH.Text = "") Then
                ' Example: if the table already holds a row with MONTH 01 and 01 is typed,
                ' getMONTH returns True and the add stops before the confirmation dialog.
                If getMONTH(txtMONTH.Text) = True Then
                    XtraMessageBox.Show("ข้อมูลซ้ำ!")
                    Exit Sub
                End If


                Select Case XtraMessageBox.Show("คุณต้องการเพิ่ม MONTH : " + txtMONTH.Text, " ใช่หรือไม่?", MessageBoxButtons.YesNo)
                    Case DialogResult.Yes
                        Dim cn As New SqlConnection
                        Dim sql As String
                        cn.ConnectionString = Connect.ConnectionString
                        cn.Open()
                        Try
                        sql = "INSERT INTO TB_MONTH_CODE(MONTH,CODE) VALUES (@MONTH,@CODE)"
                        Dim cm As New SqlCommand(sql, cn)
                        cm.Connection = cn
                        cm.Parameters.AddWithValue("@MONTH", txtMONTH.Text)
                        cm.Parameters.AddWithValue("@CODE", txtCode.Text)
                        cm.ExecuteNonQuery()
                        Finally
                            cn.Close()
                        End Try
                        ' The reload and reset run only after a successful insert; if
                        ' ExecuteNonQuery throws, Finally closes the connection and the outer
                        ' Catch shows the error, leaving the boxes as typed.
                        GETDATA()
                        txtMONTH.Text = ""
                        txtCode.Text = ""
                        txtMONTH.Focus()
                End Select
            Else
                XtraMessageBox.Show("ข้อมูลไม่ครบ!")
            End If
        Catch ex As Exception


            XtraMessageBox.Show(ex.Message.ToString(), "Error!")


        End Try
    End Sub


    ''' <summary>
    ''' Copies the focused row into the boxes and sets gID. Errors are swallowed: if no row is
    ''' focused, the cell value is Nothing, ToString throws, and the remaining assignments are
    ''' skipped, so gID keeps its previous value.
    ''' </summary>
    Private Sub GridView1_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView1.RowClick
        Try
            txtMONTH.Text = GridView1.GetFocusedRowCellValue("MONTH").ToString()
            txtCode.Text = GridView1.GetFocusedRowCellValue("CODE").ToString()
            gID = CInt(GridView1.GetFocusedRowCellValue("ID").ToString())
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Updates the row whose ID is gID with the typed values. The only guard is a non-empty MONTH;
    ''' getMONTH is not called, so the new month is not checked against other rows.
    ''' </summary>
    Private Sub sbEdit_Click(sender As Object, e As EventArgs) Handles sbEdit.Click
        Try
            If Not (txtMONTH.Text = "") Then
                Select Case XtraMessageBox.Show("คุณต้องการแก้ไข MONTH : " + txtMONTH.Text + " ?", "ยืนยัน", MessageBoxButtons.YesNo)
                    Case DialogResult.Yes
                        Dim cmd As New SqlCommand
                        Dim cn As New SqlConnection
                        cn.ConnectionString = Connect.ConnectionString
                        cn.Open()
                        Try
                        cmd.Connection = cn
                        Dim sqlup As String = "UPDATE TB_MONTH_CODE SET MONTH=@MONTH,CODE=@CODE  WHERE ID=@ID"
                        cmd.CommandText = sqlup
                        cmd.Parameters.AddWithValue("@MONTH", txtMONTH.Text)
                        cmd.Parameters.AddWithValue("@CODE", txtCode.Text)
                        cmd.Parameters.AddWithValue("@ID", gID)
                        ' Zero affected rows means no row has ID gID, for example gID 0 after
                        ' Clear or before any row click; GETDATA still runs afterwards.
                        If cmd.ExecuteNonQuery() = 0 Then
                            XtraMessageBox.Show("ไม่พบข้อมูล!")
                        End If
                        Finally
                            cn.Close()
                        End Try
                        GETDATA()


                End Select
            Else
                XtraMessageBox.Show("ข้อมูลไม่ครบ!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Search ignores the text boxes and reloads the full table, which is also how the grid is
    ''' filled again after Clear.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            GETDATA()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Columns and data are removed inside BeginUpdate and EndUpdate so the grid redraws once;
    ''' txtCode is left unchanged here.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click

        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        txtMONTH.Text = ""
        gID = 0
        txtMONTH.Focus()

    End Sub

    ''' <summary>
    ''' Deletes by gID, not by the month shown in the prompt. There is no empty-field check, so
    ''' confirming right after Clear sends ID 0.
    ''' </summary>
    Private Sub sbDel_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            Select Case XtraMessageBox.Show("คุณต้องการลบ MONTH : " + txtMONTH.Text + " ใช่หรือไม่ ?", "ยืนยัน", MessageBoxButtons.YesNo)
                Case DialogResult.Yes

                    Dim cn As New SqlConnection
                    Dim cmd As New SqlCommand


                    Try
                        cn.ConnectionString = Connect.ConnectionString
                        cn.Open()
                        cmd.Connection = cn
                        cmd.CommandText = "DELETE FROM TB_MONTH_CODE WHERE ID=@ID"
                        cmd.Parameters.AddWithValue("@ID", gID)
                        cmd.ExecuteNonQuery()
                    Finally
                        cn.Close()
                    End Try
                    GETDATA()
            End Select
            ' These resets sit outside the Select, so the boxes are cleared whether the user
            ' answers Yes or No.
            txtMONTH.Text = ""
            txtCode.Text = ""
            txtMONTH.Focus()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets captions by column name; it has no return statement, so the Function returns Nothing,
    ''' and GETDATA ignores the result.
    ''' </summary>
    Function SettingView()

        GridView1.Columns("ID").Caption = "ID"
        GridView1.Columns("MONTH").Caption = "MONTH"
        GridView1.Columns("CODE").Caption = "CODE"

    End Function


    ''' <summary>
    ''' Stores this form's Name in Connect.FormName before opening XtraForm13 modally; the Focus
    ''' call runs only after that dialog closes.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        Connect.FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
