' Records raw-material boxes into stock: each entry of part number, box number and quantity is
' inserted into TB_eDIS_RMSTOCK and also added to an in-memory table shown in the grid. Load
' copies grid view options from toggles on frmMain, then builds the table and binds it before
' applying captions and formats, which need the columns to exist. Pressing Enter moves from part
' to box to quantity and then triggers the add button. An add is rejected when a field is empty or
' the box number is already stored, and the clear button rebuilds the table and restarts the
' session row counter.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient

Public Class XtraForm31
    ''' <summary>
    ''' Session row counter shown in the ID column; it is not the database key and the clear button
    ''' resets it to 0.
    ''' </summary>
    Dim id As Integer = 0
    'set dataset for store table 
    Dim AdddsPubs As New DataSet("AddPubs")
    ''' <summary>
    ''' The dataset holds no tables, so this starts as Nothing until Load builds the real table.
    ''' </summary>
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")
    ''' <summary>
    ''' Each grid view option mirrors the Checked state of the matching toggle on frmMain when the
    ''' form loads.
    ''' </summary>
    Private Sub XtraForm31_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
        'set datafield
        table = New DataTable()
        ' Column order must match the value order in table.Rows.Add in the add handler: id,
        ' partno, boxno, qty, date_created.
        table.Columns.Add("id", GetType(Integer))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("boxno", GetType(String))
        table.Columns.Add("qty", GetType(Double))
        table.Columns.Add("date_created", GetType(Date))
        ' The grid creates its columns from this binding, so SettingGridview must run after it.
        GridControl1.DataSource = table
        SettingGridview()
    End Sub
    ''' <summary>
    ''' Looks up all five columns by name, so it throws if the bound table lacks any of them.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As GridView = GridControl1.FocusedView
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("qty").Caption = "Qty"
        GridView1.Columns("boxno").Caption = "Box No."
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("date_created").DisplayFormat.FormatType = FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        ' Column 0 is id, and its count summary shows the number of rows added this session in the
        ' footer when ShowFooter is on.
        GridView1.Columns(0).SummaryItem.SummaryType = SummaryItemType.Count
        GridView1.GroupSummary.Clear()
        GridView1.BestFitColumns()
        Dim i As Integer
        For i = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next
    End Sub
   
    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        Try
            ' Nothing happens and no message is shown when the main form's connect button reads
            ' Offline.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            If txtPart.Text = "" Or txtBoxNo.Text = "" Or txtQty.Text = "" Then
                lbStatus.Text = "ข้อมูลไม่ครบ!"
                lbStatus.ForeColor = Color.White
                lbStatus.BackColor = Color.Red
                Exit Sub
            End If
            ' A box number may be stored only once, so getBoxNo checks the table before the
            ' insert.
            If getBoxNo(txtBoxNo.Text) = True Then
                lbStatus.Text = "Box No.ซ้ำในระบบ!"
                lbStatus.ForeColor = Color.White
                lbStatus.BackColor = Color.Red
                Exit Sub
            End If
            Dim sqlConn As New SqlConnection
            Dim sqlComm As New SqlCommand
            sqlConn.ConnectionString = Connect.ConnectionString
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            ' GETDATE() stamps the row with the server clock, while the grid row uses the local
            ' DateTime.Now, so the two times can differ.
            sqlComm.CommandText = "insert into TB_eDIS_RMSTOCK (partno,qty,boxno,date_created) " & _
                "VALUES (@partno,@qty,@boxno,GETDATE())"
            sqlComm.Parameters.AddWithValue("@partno", txtPart.Text)
            sqlComm.Parameters.AddWithValue("@qty", txtQty.Text)
            sqlComm.Parameters.AddWithValue("@boxno", txtBoxNo.Text)
            sqlComm.ExecuteNonQuery()
            sqlConn.Close()
            ' The first add this session gets ID 1 and the next gets 2, and sorting ID descending
            ' keeps the newest scan at the top.
            id = id + 1
            table.Rows.Add(id, txtPart.Text, txtBoxNo.Text, txtQty.Text, DateTime.Now)
            GridView1.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Descending
            GridView1.BestFitColumns()
            lbStatus.Text = "บันทึกสำเร็จ"
            lbStatus.ForeColor = Color.White
            lbStatus.BackColor = Color.Green
            ' Emptying the inputs and focusing the part box readies the form for the next scan.
            txtPart.Text = Nothing
            txtQty.Text = Nothing
            txtBoxNo.Text = Nothing
            txtPart.Focus()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
        
    End Sub
    ''' <summary>
    ''' Returns True when any row has this box number; the first successful Read returns at once, so
    ''' the loop body runs at most once. Any exception is caught and the function ends with its
    ''' default value False.
    ''' </summary>
    Private Function getBoxNo(ByVal boxno As String) As Boolean
        Try
            Dim reader As SqlDataReader
            Dim sqlConn As New SqlConnection
            sqlConn.ConnectionString = Connect.ConnectionString
            sqlConn.Open()
            Dim strSQL As String = "SELECT * FROM TB_eDIS_RMSTOCK " & _
                " WHERE boxno= @boxno"
            Dim sq As New SqlCommand(strSQL, sqlConn)
            sq.Parameters.AddWithValue("@boxno", boxno)
            reader = sq.ExecuteReader
            If reader.HasRows Then
                While reader.Read()
                    reader.Close()
                    sqlConn.Close()
                    Return True
                End While
            Else
                reader.Close()
                sqlConn.Close()
                Return False
            End If
            reader.Close()
            sqlConn.Close()
            Exit Function
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Replaces the table with a new empty one with the same columns, then rebinds it and reapplies
    ''' grid settings; rows already saved in the database are kept.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Try
            table = Nothing
            table = New DataTable()
            table.Columns.Add("id", GetType(Integer))
            table.Columns.Add("partno", GetType(String))
            table.Columns.Add("boxno", GetType(String))
            table.Columns.Add("qty", GetType(Double))
            table.Columns.Add("date_created", GetType(Date))
            GridControl1.DataSource = table
            SettingGridview()
            ' Restarting at 0 makes the next added row ID 1 again.
            id = 0
            lbStatus.Text = Nothing
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enter on a non-empty part number moves focus to the box number, and on an empty field focus
    ''' stays.
    ''' </summary>
    Private Sub txtPart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPart.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Enter) Then
                If txtPart.Text = "" Then
                    Exit Sub
                End If
                txtBoxNo.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter on a non-empty quantity runs the add handler, ending the part, box, quantity sequence.
    ''' </summary>
    Private Sub txtQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQty.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Enter) Then
                If txtQty.Text = "" Then
                    Exit Sub
                End If
                sbAdd.PerformClick()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter on a non-empty box number moves focus to the quantity.
    ''' </summary>
    Private Sub txtBoxNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBoxNo.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Enter) Then
                If txtBoxNo.Text = "" Then
                    Exit Sub
                End If
                txtQty.Focus()
            End If
        End With
    End Sub
End Class
