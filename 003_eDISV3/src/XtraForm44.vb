''' <summary>
''' Lets a user look up a JIS sheet by number, see its delivered console rows in a grid, and cancel
''' that delivery. Pressing Enter in the sheet box, or clicking Search, loads rows with
''' delivery_status 1 from TB_eDIS_JIS and formats the grid through SettingGridview. Confirm first
''' checks through getBarcode that such rows exist and asks the user. It then resets the matching
''' TB_eDIS_FGSTOCK records and only afterwards clears the sheet's console rows. Both database
''' actions return early when the main form's connect button reads Offline, and each query opens its
''' own connection.
''' </summary>
Public Class XtraForm44
    ''' <summary>
    ''' Set by getSN; it holds the barcode of the sheet's first console row.
    ''' </summary>
    Private sn As String
    ''' <summary>
    ''' Set by GetSerialNumber: after its loop it holds the barcode of the last matching delivered
    ''' console row, or Nothing when none match.
    ''' </summary>
    Private serialbarcode As String

    Private Sub txtJIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJIS.KeyPress
        With e
            ' Enter on a non-empty sheet number runs the same search as clicking Search; other
            ' keys and an empty box do nothing.
            If .KeyChar = ChrW(Keys.Enter) Then
                If Me.txtJIS.Text <> "" Then
                    sbSearch.PerformClick()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the grid display choices held in the main form's check items, so each option follows
    ''' the setting current when this form opens; only Load reads them, so later changes there are
    ''' not applied here until the form is reopened.
    ''' </summary>
    Private Sub XtraForm44_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Maximized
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

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' When the main form shows Offline the search does nothing and shows no message.
        If frmMain.btConnect.Caption = "Offline" Then
            Return
        End If
        Try
            ' Columns are cleared along with the data source so the grid rebuilds them from the
            ' new table; doing both between BeginUpdate and EndUpdate avoids a repaint between the
            ' two steps.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()
            End Try

            Dim connection As New SqlClient.SqlConnection(Connect.ConnectionString)
            Dim sql As String
            connection.Open()

            sql = "SELECT  id,
  delivery_status,
  sheetno,
  startcsn,
  reqarrivetime,model,
  partno,
  partname,date_sys,
  delivery_date,
  barcode,
  partcode FROM TB_eDIS_JIS where sheetno=@sheetno and parttype='CONSOLE' and delivery_status=1"

            Dim da As New SqlClient.SqlDataAdapter(sql, connection)
            ' The typed sheet number goes in as a parameter rather than being joined into the SQL
            ' text.
            da.SelectCommand.Parameters.AddWithValue("@sheetno", txtJIS.Text)
            Dim ds As New DataSet
            ' Fill creates Tables(0) even when no row matches, so the grid then shows the columns
            ' with no rows and SettingGridview still finds them.
            da.Fill(ds)
            Me.GridControl1.DataSource = ds.Tables(0)
            connection.Close()

            GridView1.BestFitColumns()
            ' Columns(0) is id, the first field of the SELECT, so the footer shows the row count
            ' when the footer is turned on.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            SettingGridview()
        Catch ex As Exception
            ' Any failure, including one while opening the connection, is shown to the user as its
            ' message text.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Captions and formats are looked up by the field names of the search query, so renaming or
    ''' dropping a field there needs the same change here. It must run after the data source is set,
    ''' since the columns only exist from then on.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(GridControl1.FocusedView, DevExpress.XtraGrid.Views.Grid.GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns.Item("id").Caption = "ID"

        GridView1.Columns.Item("sheetno").Caption = "Sheet No."
        GridView1.Columns.Item("startcsn").Caption = "Start CSN"
        GridView1.Columns.Item("reqarrivetime").Caption = "Req Arrive Time"
        GridView1.Columns.Item("partno").Caption = "Part No."
        GridView1.Columns.Item("model").Caption = "Model"
        GridView1.Columns.Item("partname").Caption = "Part Name"
        GridView1.Columns.Item("date_sys").Caption = "Date Created"
        GridView1.Columns.Item("partcode").Caption = "Part Code"
        GridView1.Columns.Item("barcode").Caption = "FG Barcode"

        GridView1.GroupSummary.Clear()

        ' date_sys shows day, short month name and year, while delivery_date below uses a numeric
        ' year-month-day form; both include the time to the second.
        GridView1.Columns.Item("date_sys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns.Item("date_sys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns.Item("delivery_status").Caption = "Delivery Status"
        GridView1.Columns.Item("delivery_date").Caption = "Delivery Date"
        GridView1.Columns.Item("delivery_date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns.Item("delivery_date").DisplayFormat.FormatString = "yyyy-MM-dd HH:mm:ss"
        GridView1.BestFitColumns()
        ' Every column, including any without a caption set above, gets a checked-list filter
        ' popup.
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub

    ''' <summary>
    ''' Reports whether the sheet still has at least one delivered console row; sbConfirm uses it to
    ''' decide whether cancelling can start.
    ''' </summary>
    Private Function getBarcode(sheetNo As String) As Boolean
        Dim conn As New SqlClient.SqlConnection(Connect.ConnectionString)
        Dim sqlQuery As String
        sqlQuery = "SELECT  id,
  delivery_status,
  sheetno,
  startcsn,
  reqarrivetime,model,
  partno,
  partname,date_sys,
  delivery_date,
  barcode,
  partcode FROM TB_eDIS_JIS where sheetno=@sheetno and parttype='CONSOLE' and delivery_status=1"

        Dim cmd As New SqlClient.SqlCommand(sqlQuery, conn)
        cmd.Parameters.AddWithValue("@sheetno", sheetNo)
        Dim isRecordExist As Boolean

        conn.Open()
        ' ExecuteScalar returns only the first column of the first row, here id, which is
        ' converted to Boolean; with no matching row it gives Nothing, which becomes False.
        isRecordExist = cmd.ExecuteScalar
        conn.Close()

        Return isRecordExist
    End Function

    ''' <summary>
    ''' Loops through every delivered console row of the sheet, so serialbarcode ends with the last
    ''' row's barcode rather than the first. Its result is kept only in that field.
    ''' </summary>
    Public Function GetSerialNumber(ByVal sheetNo As String)
        Try
            Dim myReader As SqlClient.SqlDataReader
            Dim sqlConnection As New SqlClient.SqlConnection()
            Dim sqlCommand As SqlClient.SqlCommand
            Dim sSQL As String
            sqlConnection.ConnectionString = Connect.ConnectionString
            sqlConnection.Open()
            sSQL = "SELECT  id,
    delivery_status,
    sheetno,
    startcsn,
    reqarrivetime,model,
    partno,
    partname,date_sys,
    delivery_date,
    barcode,
    partcode FROM TB_eDIS_JIS where sheetno=@sheetno and parttype='CONSOLE' and delivery_status=1"
            sqlCommand = New SqlClient.SqlCommand(sSQL, sqlConnection)
            sqlCommand.Parameters.AddWithValue("@sheetno", sheetNo)
            myReader = sqlCommand.ExecuteReader
            If myReader.HasRows Then
                Do While myReader.Read()
                    serialbarcode = myReader.Item("barcode")

                Loop
            Else
                serialbarcode = Nothing
            End If
            myReader.Close()
            sqlConnection.Close()

        Catch ex As Exception

        End Try
    End Function
    Private Sub sbConfirm_Click(sender As Object, e As EventArgs) Handles sbConfirm.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Return
            End If
            ' The cancel path starts only when the sheet still has delivered console rows;
            ' otherwise the click does nothing and shows no message.
            If getBarcode(txtJIS.Text) = True Then
                ' Asks a Yes/No question naming the sheet number; any answer but Yes leaves both
                ' tables untouched.
                If DevExpress.XtraEditors.XtraMessageBox.Show("คุณต้องการยกเลิกการส่ง JIS หมายเลข  :" & txtJIS.Text & " ใช่หรือไม่ ?", " ยืนยัน ?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    'Cancel FG
                    If getSN(txtJIS.Text) = True Then
                        ' This stock reset must run before the sheet update below, because that
                        ' update nulls the barcodes of the sheet's rows, which find the stock records.
                        Dim sqlConnection = New SqlClient.SqlConnection
                        Dim SqlCmd = New SqlClient.SqlCommand
                        Dim da As New SqlClient.SqlDataAdapter
                        Dim ds As New DataSet
                        Try
                            sqlConnection.ConnectionString = Connect.ConnectionString
                            sqlConnection.Open()
                            SqlCmd.Connection = sqlConnection
                            ' Resets stock records whose serial number matches the barcode of any
                            ' console row of the sheet, whatever that row's delivery status; rows
                            ' with a null barcode match nothing through IN.
                            SqlCmd.CommandText = "UPDATE TB_eDIS_FGSTOCK SET  status_delivery=0,date_delivery=null where serialno IN (SELECT barcode FROM TB_eDIS_JIS WHERE sheetno=@sheetno and parttype='CONSOLE') and parttype='CONSOLE'"
                            SqlCmd.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                            SqlCmd.ExecuteNonQuery()
                        Finally
                            sqlConnection.Close()

                        End Try
                    End If

                    'cancel JIS
                    Dim conn As New SqlClient.SqlConnection
                    Dim cmd As New SqlClient.SqlCommand
                    Try
                        conn.ConnectionString = Connect.ConnectionString
                        conn.Open()
                        cmd.Connection = conn
                        ' Returns every console row of the sheet to undelivered and clears its
                        ' part code, barcode, user and date, so a later search for this sheet
                        ' finds no rows.
                        cmd.CommandText = "UPDATE TB_eDIS_JIS SET delivery_status=0,partcode=null,barcode=null,delivery_user=null,delivery_date=null where sheetno =@sheetno and parttype='CONSOLE'"
                        cmd.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                        cmd.ExecuteNonQuery()
                        DevExpress.XtraEditors.XtraMessageBox.Show("ยกเลิกสำเร็จ!!")
                        ' Clicking Clear in code empties the grid and the box, so the cancelled
                        ' rows do not stay on screen.
                        sbClear.PerformClick()
                    Finally
                        conn.Close()
                    End Try

                End If
            End If
        Catch ex As Exception
            ' Errors from either update, and from getSN, are shown here; if the stock update
            ' fails, the sheet update is skipped because the exception leaves the block before
            ' reaching it.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads rows of any delivery status and stops at the first one, so only one barcode is taken
    ''' even when the sheet has several console rows. Exceptions are passed on to the caller.
    ''' </summary>
    Private Function getSN(Sheetno As String) As Boolean
        Try
            Dim myReader As SqlClient.SqlDataReader
            Using sqlConnection As New SqlClient.SqlConnection()
            Dim sqlCommand As SqlClient.SqlCommand
            Dim sSQL As String
            sqlConnection.ConnectionString = Connect.ConnectionString
            sqlConnection.Open()
            sSQL = "SELECT * FROM TB_eDIS_JIS  WHERE sheetno= @sheetno and parttype='CONSOLE'"
            sqlCommand = New SqlClient.SqlCommand(sSQL, sqlConnection)
            sqlCommand.Parameters.AddWithValue("@sheetno", Sheetno)
            myReader = sqlCommand.ExecuteReader
            If myReader.HasRows Then
                Do While myReader.Read()
                    ' ToString turns a null barcode into an empty string instead of failing;
                    ' returning inside Using still closes the connection.
                    sn = myReader.Item("barcode").ToString
                    Return True
                Loop
            Else
                sn = Nothing
                Return False
            End If
            myReader.Close()
            sqlConnection.Close()
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the form for the next sheet; sbConfirm also triggers this after a successful cancel.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        txtJIS.Text = Nothing
        txtJIS.Focus()
    End Sub
End Class
