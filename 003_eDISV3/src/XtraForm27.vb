' Records raw-material boxes by barcode scan: each scanned barcode is split on underscores into
' six fields, checked against TB_eDIS_RMSTOCK for a duplicate, inserted there, and echoed as a row
' in an in-memory session grid. Pressing Enter in the scan box drives the add handler, which calls
' getRM before inserting. The DataTable bound to GridControl1 and the id counter are shared form
' state; Load builds them and Clear rebuilds them. SettingGridview must run after each rebinding
' because it looks up grid columns by the table's column names.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Public Class XtraForm27

    ''' <summary>
    ''' tLocation through tKD hold the parsed fields of the latest accepted barcode and are
    ''' overwritten on each successful scan.
    ''' </summary>
    Dim tID, tLocation, tPartno, tBoxcode, tBoxno, tKD, tBarcode As String
    Dim tQty As Double
    Dim tDate As Date
    ''' <summary>
    ''' Session row number shown in the grid's id column; it is incremented only after a successful
    ''' insert and reset to 0 by Clear, so it is unrelated to any database key.
    ''' </summary>
    Dim id As Integer = 0
    Dim AdddsPubs As New DataSet("AddPubs")
    ''' <summary>
    ''' A freshly created DataSet holds no tables, so this lookup yields Nothing; Load replaces it
    ''' with the real table before any handler uses it.
    ''' </summary>
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")


    Private Sub XtraForm27_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        ' Each grid view option copies the checked state of the matching toggle on frmMain once,
        ' at load time, so later changes there aren't picked up by this form.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            Me.GridView1.OptionsView.ShowAutoFilterRow = False
        End If
        If frmMain.sColumnAutoWidth.Checked = True Then
            Me.GridView1.OptionsView.ColumnAutoWidth = True
        Else
            Me.GridView1.OptionsView.ColumnAutoWidth = False
        End If
        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            Me.GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If
        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            Me.GridView1.OptionsView.EnableAppearanceOddRow = False
        End If
        If frmMain.sShowColumnHeaders.Checked = True Then
            Me.GridView1.OptionsView.ShowColumnHeaders = True
        Else
            Me.GridView1.OptionsView.ShowColumnHeaders = False
        End If
        If frmMain.sShowFooter.Checked = True Then
            Me.GridView1.OptionsView.ShowFooter = True
        Else
            Me.GridView1.OptionsView.ShowFooter = False
        End If

        ' These column names must match the ones SettingGridview looks up, and their order must
        ' match the values passed to Rows.Add in sbAdd_Click; sbClear_Click repeats this schema.
        table = New DataTable
        table.Columns.Add("id", GetType(Integer))
        table.Columns.Add("location", GetType(String))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("boxcode", GetType(String))
        table.Columns.Add("qty", GetType(Double))
        table.Columns.Add("boxno", GetType(String))
        table.Columns.Add("kdplant", GetType(String))
        table.Columns.Add("barcode", GetType(String))
        table.Columns.Add("date_created", GetType(Date))

        GridControl1.DataSource = table

        ' Runs after binding so the grid has already generated the columns it captions and
        ' formats.
        SettingGridview()

    End Sub

    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        Try
            ' While the main form's connect button reads Offline, scans are ignored silently and
            ' the text box is left as it is.
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            Dim barcode As String = txtSN.Text
            ' A valid barcode has at least six underscore-separated parts, e.g.
            ' "A1_P123_BX_10_5_K1" gives location A1, part P123, box code BX, qty 10, box no 5 and
            ' KD plant K1; parts after the sixth are ignored, but the full text is still stored as
            ' the barcode.
            Dim splitbarcode = barcode.Split("_")
            If splitbarcode.Length < 6 Then
                lbStatus.Text = "Barcode ผิดรูปแบบ!!"
                My.Computer.Audio.Play(My.Resources.wrongformat, AudioPlayMode.Background)
                lbStatus.ForeColor = Color.White
                lbStatus.BackColor = Color.Red
                lbKD.Text = Nothing
                lbLocation.Text = Nothing
                lbPartNo.Text = Nothing
                lbQty.Text = Nothing
                lbBoxCode.Text = Nothing
                lbBoxNo.Text = Nothing
                lbBarcode.Text = txtSN.Text
                txtSN.Text = Nothing
                txtSN.Focus()
            Else
                ' The duplicate check is a separate query on its own connection and runs before
                ' the insert; a match plays the duplicate sound and leaves the grid untouched.
                If getRM(barcode) = True Then
                    lbStatus.Text = "ข้อมูลซ้ำ!!"
                    My.Computer.Audio.Play(My.Resources.duplicate, AudioPlayMode.Background)
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red
                    lbKD.Text = Nothing
                    lbLocation.Text = Nothing
                    lbPartNo.Text = Nothing
                    lbQty.Text = Nothing
                    lbBoxCode.Text = Nothing
                    lbBoxNo.Text = Nothing
                    lbBarcode.Text = txtSN.Text
                    txtSN.Text = Nothing
                    txtSN.Focus()
                Else

                    tLocation = splitbarcode(0)
                    tPartno = splitbarcode(1)
                    tBoxcode = splitbarcode(2)
                    ' Converts the fourth part to Double; a non-numeric value throws here, before
                    ' anything is written, and the Catch at the end shows the message.
                    tQty = splitbarcode(3)
                    tBoxno = splitbarcode(4)
                    tKD = splitbarcode(5)

                    Using conn As New SqlConnection
                    Dim cmd As New SqlCommand
                    Dim da As New SqlDataAdapter
                    Dim ds As New DataSet

                    conn.ConnectionString = Connect.ConnectionString
                    conn.Open()
                    cmd.Connection = conn

                    ' date_created comes from the database server's clock, while the grid row uses
                    ' the local Date.Now, so the two values can differ.
                    cmd.CommandText = "insert into TB_eDIS_RMSTOCK (location,partno,boxcode,qty,boxno,kdplant,barcode,date_created) VALUES (@location,@partno,@boxcode,@qty,@boxno,@kdplant,@barcode,GETDATE())"
                    cmd.Parameters.AddWithValue("@location", tLocation)
                    cmd.Parameters.AddWithValue("@partno", tPartno)
                    cmd.Parameters.AddWithValue("@boxcode", tBoxcode)
                    ' Quantity is sent as the text form of the parsed Double, so a barcode part of
                    ' "010" arrives as "10".
                    cmd.Parameters.AddWithValue("@qty", CStr(tQty))
                    cmd.Parameters.AddWithValue("@boxno", tBoxno)
                    cmd.Parameters.AddWithValue("@kdplant", tKD)
                    cmd.Parameters.AddWithValue("@barcode", txtSN.Text)
                    cmd.ExecuteNonQuery()

                    conn.Close()
                    End Using

                    ' Reached only when ExecuteNonQuery did not throw, so each grid row
                    ' corresponds to an inserted record.
                    id += 1
                    table.Rows.Add(id, tLocation, tPartno, tBoxcode, tQty, tBoxno, tKD, txtSN.Text, Date.Now)

                    ' Sorting id in descending order keeps the newest scan at the top.
                    GridView1.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Descending

                    GridView1.BestFitColumns()

                    lbKD.Text = tKD
                    lbLocation.Text = tLocation
                    lbPartNo.Text = tPartno
                    lbQty.Text = tQty
                    lbBoxCode.Text = tBoxcode
                    lbBoxNo.Text = tBoxno
                    lbBarcode.Text = txtSN.Text
                    ' The valid, bad-format and duplicate paths all clear and refocus the box,
                    ' which readies it for the next scan.
                    txtSN.Text = Nothing
                    txtSN.Focus()
                    lbStatus.Text = "เพิ่มข้อมูลเรียบร้อย!!"
                    My.Computer.Audio.Play(My.Resources.save, AudioPlayMode.Background)
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Green

                End If

            End If


        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub txtSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSN.KeyPress
        ' Enter in the scan box submits it through the same path as clicking Add.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then '<-- keypress when press Enter
            sbAdd.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Returns True when TB_eDIS_RMSTOCK already holds a row with exactly this barcode text; errors
    ''' are rethrown to the caller's Catch, which shows them.
    ''' </summary>
    Private Function getRM(barcode As String) As Boolean
        Try
            Using conn As New SqlConnection
            conn.ConnectionString = Connect.ConnectionString
            conn.Open()

            Dim sHD As String
            sHD = "SELECT * FROM TB_eDIS_RMSTOCK " & " WHERE barcode= @barcode"
            Dim cmdHD As New SqlCommand(sHD, conn)
            cmdHD.Parameters.AddWithValue("@barcode", barcode)
            Dim drHD As SqlDataReader = cmdHD.ExecuteReader()

            ' On a non-empty result the first Read returns True, so the loop body runs once and
            ' returns.
            If drHD.HasRows = True Then
                Do While drHD.Read()
                    drHD.Close()
                    conn.Close()
                    Return True
                Loop
            Else
                drHD.Close()
                conn.Close()
                Return False
            End If

            drHD.Close()
            conn.Close()
            End Using
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Sub SettingGridview()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)

        GridView1.OptionsFind.AlwaysVisible = False

        GridView1.ExpandAllGroups()
        ' Columns are looked up by name, so renaming a table column without updating these lines
        ' makes the lookup fail and throws.
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("location").Caption = "Location"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("boxcode").Caption = "Box Code"
        GridView1.Columns("qty").Caption = "Qty"
        GridView1.Columns("boxno").Caption = "Box No."
        GridView1.Columns("kdplant").Caption = "KD Plant"
        GridView1.Columns("barcode").Caption = "Barcode"
        GridView1.Columns("date_created").Caption = "Date Created"

        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        ' Column 0 is id, so its Count summary shows the number of rows scanned in this session
        ' when ShowFooter is on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Clear()

        GridView1.BestFitColumns()

        Dim i As Integer
        For i = 0 To GridView1.Columns.Count - 1
            ' Checked-list filter popups let a user tick several values per column, e.g. several
            ' part numbers at once.
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList
        Next

    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Try
            ' Only the session grid is reset; records already inserted into TB_eDIS_RMSTOCK
            ' remain.
            table = Nothing
            table = New DataTable
            table.Columns.Add("id", GetType(Integer))
            table.Columns.Add("location", GetType(String))
            table.Columns.Add("partno", GetType(String))
            table.Columns.Add("boxcode", GetType(String))
            table.Columns.Add("qty", GetType(Double))
            table.Columns.Add("boxno", GetType(String))
            table.Columns.Add("kdplant", GetType(String))
            table.Columns.Add("barcode", GetType(String))
            table.Columns.Add("date_created", GetType(Date))

            GridControl1.DataSource = table
            SettingGridview()
            ' Resetting the counter makes the next scanned row's id 1.
            id = 0

            lbKD.Text = Nothing
            lbLocation.Text = Nothing
            lbPartNo.Text = Nothing
            lbQty.Text = Nothing
            lbBoxCode.Text = Nothing
            lbBoxNo.Text = Nothing
            lbBarcode.Text = Nothing
            lbStatus.Text = Nothing
            txtSN.Text = Nothing
            txtSN.Focus()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
End Class
