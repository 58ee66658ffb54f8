' Maintains the TB_YEAR_CODE table of year and code pairs through a grid and two text boxes.
' GETDATA reloads every row into the grid after each change. A row click copies that row's YEAR,
' CODE and ID into the boxes and gID, and Edit and Delete then act on that ID. Add checks for a
' duplicate year with getYEAR before inserting. Each handler opens and closes its own connection,
' and the controls in GroupControl2 are enabled only for the administrator caption.
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class XtraForm46
    ''' <summary>
    ''' ID of the row last clicked in the grid. Edit and delete act on this ID, not on the year
    ''' typed in the box. It stays 0 until a row is clicked, and Clear sets it back to 0.
    ''' </summary>
    Dim gID As Integer

    ''' <summary>
    ''' Copies each grid display toggle from the main form's checked items onto GridView1, then
    ''' loads the data. GroupControl2 is enabled only when the main form's user caption is exactly
    ''' "ADMINISTRATOR". Any load error is shown in a message box and the form stays open.
    ''' </summary>
    Private Sub XtraForm46_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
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
        Try
            Call GETDATA()
            GridView1.BestFitColumns()
            txtYear.Focus()

            If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
                GroupControl2.Enabled = True
            Else
                GroupControl2.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Returns True as soon as the first matching row is read and False when none match. It also
    ''' returns False on any exception, such as a failed connection, in which case Add goes on to
    ''' insert. The Finally block closes the reader and connection even though both branches return
    ''' early.
    ''' </summary>
    Private Function getYEAR(YEAR As String) As Boolean
        Try
            Dim dr As SqlDataReader = Nothing
            Dim cn As New SqlConnection
            cn.ConnectionString = ConnectionString
            cn.Open()
            Dim sql As String = "SELECT * FROM TB_YEAR_CODE WHERE  YEAR=@YEAR"
            Dim cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@YEAR", YEAR)
            Try
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    Return True
                Loop
            Else
                Return False
            End If
            dr.Close()
            cn.Close()
            Finally
                If dr IsNot Nothing Then dr.Close()
                cn.Close()
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reloads every row ordered by ID and binds the first table to the grid. The count summary on
    ''' the first column shows in the footer when ShowFooter is on. SettingView needs columns named
    ''' ID, YEAR and CODE; if one is missing, the exception passes to the calling handler's catch.
    ''' </summary>
    Private Sub GETDATA()

        Dim CN = New SqlClient.SqlConnection(ConnectionString)
        CN.Open()
        Dim SQL As String
        SQL = "SELECT * FROM TB_YEAR_CODE ORDER BY ID ASC"
        Dim DA = New SqlClient.SqlDataAdapter(SQL, CN)
        Dim DS = New DataSet()
        DA.Fill(DS)
        GridControl1.DataSource = DS.Tables(0)
        CN.Close()
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

        GridView1.BestFitColumns()
        Call SettingView()
        ' Each column gets a checked-list filter popup, so several values can be ticked at once.
        For i = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next i
    End Sub

    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        Try
            'กรณีบันทึกข้อมูล
            If txtYear.Text <> "" Then
                ' The duplicate check matches on YEAR alone, so the same year with a different
                ' code is also refused.
                If getYEAR(txtYear.Text) = True Then
                    XtraMessageBox.Show("ข้อมูลซ้ำ!")
                    Exit Sub
                End If
                Dim ret As DialogResult = XtraMessageBox.Show("คุณต้องการเพิ่ม YEAR : " & txtYear.Text, " ใช่หรือไม่?", MessageBoxButtons.YesNo)
                If ret = DialogResult.Yes Then
                    Dim USERLOGON As String
                    USERLOGON = userLogIn
                    Dim cnAdd As New SqlConnection
                    Dim daAdd As New SqlDataAdapter
                    Dim dsAdd As New DataSet

                    cnAdd.ConnectionString = ConnectionString
                    cnAdd.Open()
                    Try

                    Dim ar1() As Byte
                    Dim SqlAdd As String
                    Dim cmdAdd As SqlCommand
                    ar1 = Nothing
                    SqlAdd = "INSERT INTO TB_YEAR_CODE(YEAR,CODE) VALUES (@YEAR,@CODE)"

                    cmdAdd = New SqlCommand(SqlAdd, cnAdd)
                    cmdAdd.Connection = cnAdd
                    cmdAdd.Parameters.AddWithValue("@YEAR", txtYear.Text)
                    cmdAdd.Parameters.AddWithValue("@CODE", txtCode.Text)
                    cmdAdd.ExecuteNonQuery()
                    Finally
                    cnAdd.Close()
                    End Try
                    ' The insert supplies no ID, so the new row's ID comes from the table itself
                    ' and appears after this reload.
                    Call GETDATA()
                    txtYear.Text = ""
                    txtCode.Text = ""
                    txtYear.Focus()

                End If

            Else
                XtraMessageBox.Show("ข้อมูลไม่ครบ!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub

    Private Sub GridView1_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView1.RowClick
        Try

            ' If a column is absent, GetFocusedRowCellValue gives Nothing and ToString throws. The
            ' empty catch then leaves the later boxes and gID unchanged. The ID string is
            ' converted to Integer implicitly when stored in gID.
            txtYear.Text = GridView1.GetFocusedRowCellValue("YEAR").ToString
            txtCode.Text = GridView1.GetFocusedRowCellValue("CODE").ToString
            gID = GridView1.GetFocusedRowCellValue("ID").ToString
        Catch ex As Exception
        End Try
    End Sub

    Private Sub sbEdit_Click(sender As Object, e As EventArgs) Handles sbEdit.Click
        Try
            ' Only the year box is checked. The update targets gID, so while gID is still 0 (after
            ' Clear or before any click) it matches no row unless one has ID 0, and the not-found
            ' message appears.
            If txtYear.Text <> "" Then
                Dim ret As DialogResult = XtraMessageBox.Show("คุณต้องการแก้ไข YEAR : " & txtYear.Text & " ?", "ยืนยัน", MessageBoxButtons.YesNo)
                If ret = DialogResult.Yes Then
                    Dim cmdUpdate As New SqlCommand
                    Dim cnUpdate As New SqlConnection
                    Dim daUpdate As New SqlDataAdapter
                    Dim dsUpdate As New DataSet
                    cnUpdate.ConnectionString = ConnectionString
                    cnUpdate.Open()
                    Try
                    cmdUpdate.Connection = cnUpdate
                    Dim Sql2 As String
                    ' No duplicate-year check runs here, unlike Add; the row is matched only by
                    ' ID.
                    Sql2 = "UPDATE TB_YEAR_CODE SET YEAR=@YEAR,CODE=@CODE  WHERE ID=@ID"
                    cmdUpdate.CommandText = Sql2
                    cmdUpdate.Parameters.AddWithValue("@YEAR", txtYear.Text)
                    cmdUpdate.Parameters.AddWithValue("@CODE", txtCode.Text)
                    cmdUpdate.Parameters.AddWithValue("@ID", gID)

                    If cmdUpdate.ExecuteNonQuery() = 0 Then
                        XtraMessageBox.Show("ไม่พบข้อมูล!")
                    End If
                    Finally
                    cnUpdate.Close()
                    End Try
                    Call GETDATA()
                End If
            Else
                XtraMessageBox.Show("ข้อมูลไม่ครบ!")
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the full table; the text boxes do not filter the result.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            Call GETDATA()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ' BeginUpdate and EndUpdate keep the grid from redrawing between removing the columns and
        ' unbinding. Clearing the columns lets the next GETDATA build them again from the table.
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        ' txtCode keeps its text; only the year box and gID are reset.
        txtYear.Text = ""
        gID = 0
        txtYear.Focus()
    End Sub

    Private Sub sbDel_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            ' Delete does not check the text boxes. It removes the row whose ID is in gID, which
            ' may differ from the year shown if the box was edited after clicking. gID is not
            ' reset afterwards.
            Dim ret As DialogResult = XtraMessageBox.Show("คุณต้องการลบ YEAR : " & txtYear.Text & " ใช่หรือไม่ ?", "ยืนยัน", MessageBoxButtons.YesNo)
            If ret = DialogResult.Yes Then
                Dim cnUpdate_del As New SqlConnection
                Dim cmd1 As New SqlCommand
                Dim da1 As New SqlDataAdapter
                Dim ds1 As New DataSet

                Try
                    cnUpdate_del.ConnectionString = ConnectionString
                    cnUpdate_del.Open()

                    cmd1.Connection = cnUpdate_del
                    cmd1.CommandText = "DELETE FROM TB_YEAR_CODE WHERE ID=@ID"
                    cmd1.Parameters.AddWithValue("@ID", gID)
                    cmd1.ExecuteNonQuery()
                Finally
                    cnUpdate_del.Close()
                End Try
                Call GETDATA()
            End If
            ' These lines run whether or not Yes was chosen, so answering No still empties both
            ' boxes while gID keeps its value.
            txtYear.Text = ""
            txtCode.Text = ""
            txtYear.Focus()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Declared as a Function with no return value, so it returns Nothing, which the caller
    ''' ignores. Looking up an absent column name throws.
    ''' </summary>
    Function SettingView()
        Me.GridView1.Columns("ID").Caption = "ID"
        Me.GridView1.Columns("YEAR").Caption = "YEAR"
        Me.GridView1.Columns("CODE").Caption = "CODE"
    End Function

    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        ' FormName records this form's name before XtraForm13 opens modally; Focus runs only after
        ' that dialog closes.
        FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
