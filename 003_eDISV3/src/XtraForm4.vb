' Runs a two-step scanning station for cockpit-type JIS sheets: the operator scans a sheet number,
' then a part serial, and the form writes preparation or delivery state into TB_eDIS_JIS and
' TB_eDIS_FGSTOCK. txtJIS_KeyPress looks the sheet up through getJIS, getPrepare, getBackSEQ and
' getCode. It then fills the labels and form-level fields and sets StatusPrepare.
' txtPartNo_KeyPress reads those labels and that flag to choose between recording a preparation
' and recording a delivery, after which it may cascade delivery onto prepared rows that follow in
' sequence. Timer1 periodically rebuilds the grid through GetTable, which can run the same kind of
' cascade, while the GridView1 style and paint handlers color and rule the rows. Every query opens
' and closes its own connection.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.OleDb
Public Class XtraForm4

    ''' <summary>
    ''' Values of the last sheet row read by getJIS; they are reset to Nothing when a sheet number
    ''' is not found, and txtJIS_KeyPress copies several of them into the labels that the part scan
    ''' later depends on.
    ''' </summary>
    Dim sCarriers As String
    Dim sSheetno As String
    Dim sPullcode As String
    Dim sRackno As String
    Dim sStartcsn As String
    Dim sEndcsn As String
    Dim sReqarrivetime As String
    Dim sPartno As String
    Dim sPartname As String
    ''' <summary>
    ''' Filled in getJIS by converting the delivery_status text to Boolean; True sends
    ''' txtJIS_KeyPress down the already-delivered branch.
    ''' </summary>
    Dim sDelivery_status As Boolean
    Dim sPrepare_status As Boolean
    Dim bDelivery_status As Boolean
    Dim sDate_sys As Date
    Dim sPartcode As String
    ''' <summary>
    ''' Sequence number of the scanned sheet, kept as text; getBackSEQ and getNextSEQ compare
    ''' against it, and the delivery cascade parses it with CInt as its base.
    ''' </summary>
    Dim sCsn_no As String
    ''' <summary>
    ''' Set by txtJIS_KeyPress to True when an earlier sequence number is still undelivered;
    ''' txtPartNo_KeyPress then records the part as prepared instead of delivered.
    ''' </summary>
    Dim StatusPrepare As Boolean
    ''' <summary>
    ''' Filled by getTopOne from the undelivered row with the lowest csn_no, across all part types.
    ''' </summary>
    Dim topPrepare As Boolean
    Dim topCSN As Integer
    ''' <summary>
    ''' Separator rectangles, rebuilt by UpdateLines on every paint of GridControl1 and drawn right
    ''' after.
    ''' </summary>
    Dim lines As New List(Of Rectangle)
    ''' <summary>
    ''' Returns the form to its waiting state: every sheet and part label is emptied, the status
    ''' banner goes back to black on white, and input moves to the sheet number box, leaving the
    ''' part box disabled.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        txtPartNo.Text = Nothing
        txtJIS.Text = Nothing
        lbPartName.Text = Nothing
        lbPartNo.Text = Nothing
        lbReqTime.Text = Nothing
        lbSheetNo.Text = Nothing
        lbStartCSN.Text = Nothing
        lbPartcode.Text = Nothing
        lbDateSys.Text = Nothing
        lbSN.Text = Nothing
        lbStatus.Text = ""
        lbStatus.ForeColor = Color.Black
        lbStatus.BackColor = Color.White
        txtJIS.Enabled = True
        txtPartNo.Enabled = False
        txtJIS.Focus()
    End Sub
    ''' <summary>
    ''' Handles the part serial scan that follows an accepted sheet scan. It relies on txtJIS,
    ''' lbPartcode, lbStartCSN and lbPartNo still holding the sheet's values and on StatusPrepare
    ''' set by txtJIS_KeyPress. The serial passes four checks in order: bare part code, part code
    ''' containment, duplicate barcode, stock presence. Any failure shows a red message, clears the
    ''' box and keeps focus on it, so the operator can rescan for the same sheet.
    ''' </summary>
    Private Sub txtPartNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartNo.KeyPress
        Dim containsPartCode As Boolean
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' The offline state is read from the main form's connect button caption; the handler
            ' returns before any database call while it reads Offline.
            If frmMain.btConnect.Caption = "Offline" Then
                lbConnect.Text = "Offline"
                txtPartNo.Text = Nothing
                txtPartNo.Focus()
                Exit Sub
            End If
            If txtPartNo.Text <> "" Then
                ' Typing CLEAR in the part box, in any letter case, acts like the Clear button.
                If txtPartNo.Text.ToUpper = "CLEAR" Then
                    sbClear.PerformClick()
                    Exit Sub
                End If
                ' The serial must contain the sheet's part code. Example: with part code AB12,
                ' serial AB12-0005 passes this test, while CD34-0005 falls to the wrong-part
                ' branch at the end.
                containsPartCode = txtPartNo.Text.Contains(lbPartcode.Text) 'ตรวจสอบชื่อ Work ของ Part

                ' A scan equal to the part code itself carries no serial. It is rejected before
                ' the containment test, which it would otherwise pass.
                If txtPartNo.Text = lbPartcode.Text Then
                    lbStatus.Text = "Barcode ไม่ถูกต้อง!!"
                    lbSN.Text = txtPartNo.Text
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red

                    txtPartNo.Text = Nothing
                    txtJIS.Enabled = False
                    txtPartNo.Enabled = True
                    txtPartNo.Focus()

                    Exit Sub
                ElseIf containsPartCode = True Then


                    ' getBarcode looks for a sheet row that already stores this barcode, so a
                    ' serial cannot be recorded twice.
                    If getBarcode(txtPartNo.Text) = True Then


                        lbStatus.Text = "Barcode ซ้ำ!!"
                        lbSN.Text = txtPartNo.Text
                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = Color.Red

                        txtPartNo.Text = Nothing
                        txtJIS.Enabled = False
                        txtPartNo.Enabled = True
                        txtPartNo.Focus()


                        Exit Sub

                    End If


                    ' The serial must exist in TB_eDIS_FGSTOCK for cockpit parts; getOnStock
                    ' returns False when no such row is found.
                    If getOnStock(txtPartNo.Text) = False Then


                        lbStatus.Text = "ไม่มีใน STOCK"
                        lbSN.Text = txtPartNo.Text
                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = Color.Red

                        txtPartNo.Text = Nothing
                        txtJIS.Enabled = False
                        txtPartNo.Enabled = True
                        txtPartNo.Focus()


                        Exit Sub

                    End If



                    ' Preparation branch. An earlier sequence number is still undelivered, so the
                    ' sheet is only flagged as prepared with this barcode and is not marked
                    ' delivered. Later cascades, here after a delivery or in GetTable, turn
                    ' prepared rows into delivered ones.
                    If StatusPrepare = True Then

                        Dim connBook As SqlConnection
                        connBook = New SqlConnection
                        connBook.ConnectionString = connect.ConnectionString

                        connBook.Open()
                        ' The sheet row is found by the sheet number still in txtJIS together with
                        ' the start CSN and part number in the labels, so those controls must keep
                        ' their values until this update has run.
                        Dim stSqlcommand_book As String = "UPDATE TB_eDIS_JIS SET prepare_status=1,prepare_date=GETDATE(),barcode=@barcode,partcode=@partcode " & _
                                          "WHERE sheetno=@sheetno and startcsn=@startcsn and partno=@partno and parttype='COCKPIT'"

                        Dim sqlCommand_book As New SqlCommand(stSqlcommand_book, connBook)
                        sqlCommand_book.Parameters.AddWithValue("@barcode", txtPartNo.Text)
                        sqlCommand_book.Parameters.AddWithValue("@partcode", lbPartcode.Text)
                        sqlCommand_book.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                        sqlCommand_book.Parameters.AddWithValue("@startcsn", lbStartCSN.Text)
                        sqlCommand_book.Parameters.AddWithValue("@partno", lbPartNo.Text)

                        sqlCommand_book.ExecuteNonQuery()
                        connBook.Close()

                        Dim connPick As SqlConnection
                        connPick = New SqlConnection
                        connPick.ConnectionString = connect.ConnectionString

                        connPick.Open()
                        ' The stock row is marked delivered at once, even when only preparing.
                        ' getOnStock ignores status_delivery, so a repeated scan of this serial is
                        ' stopped by the duplicate-barcode check, because the barcode is now
                        ' stored on the sheet row.
                        Dim stSqlcommand_pick As String = "UPDATE TB_eDIS_FGSTOCK SET status_delivery=1,date_delivery=GETDATE() where serialno=@serialno and parttype='COCKPIT' "
                        Dim sqlCommand_pick As New SqlCommand(stSqlcommand_pick, connPick)
                        sqlCommand_pick.Parameters.AddWithValue("@serialno", txtPartNo.Text)

                        sqlCommand_pick.ExecuteNonQuery()
                        connPick.Close()


                        ' On success the form resets as the Clear button does, but with a green
                        ' saved message, and input returns to the sheet number box.
                        txtPartNo.Text = Nothing
                        txtJIS.Text = Nothing
                        lbPartName.Text = Nothing
                        lbPartNo.Text = Nothing
                        lbReqTime.Text = Nothing
                        lbSheetNo.Text = Nothing
                        lbStartCSN.Text = Nothing
                        lbPartcode.Text = Nothing
                        lbDateSys.Text = Nothing
                        lbSN.Text = Nothing
                        lbStatus.Text = "บันทึกเรียบร้อย"

                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = Color.Green
                        txtJIS.Enabled = True
                        txtPartNo.Enabled = False
                        txtJIS.Focus()


                        Exit Sub

                    End If


                    ' Delivery branch. Nothing earlier is pending, so the sheet is marked
                    ' delivered with the logged-in user, the scanned barcode and the part code.
                    Dim conn As SqlConnection
                    conn = New SqlConnection
                    conn.ConnectionString = connect.ConnectionString

                    conn.Open()
                    Dim stSqlcommand As String = "UPDATE TB_eDIS_JIS SET delivery_status=1,delivery_user=@delivery_user,delivery_date=GETDATE(),barcode=@barcode,partcode=@partcode " & _
                                                 "WHERE sheetno=@sheetno and startcsn=@startcsn and partno=@partno and parttype='COCKPIT'"

                    Dim sqlCommand As New SqlCommand(stSqlcommand, conn)
                    ' A Nothing user name is sent as an empty string.
                    sqlCommand.Parameters.AddWithValue("@delivery_user", If(connect.userLogIn, ""))
                    sqlCommand.Parameters.AddWithValue("@barcode", txtPartNo.Text)
                    sqlCommand.Parameters.AddWithValue("@partcode", lbPartcode.Text)
                    sqlCommand.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                    sqlCommand.Parameters.AddWithValue("@startcsn", lbStartCSN.Text)
                    sqlCommand.Parameters.AddWithValue("@partno", lbPartNo.Text)

                    sqlCommand.ExecuteNonQuery()
                    conn.Close()


                    Dim connPick2 As SqlConnection
                    connPick2 = New SqlConnection
                    connPick2.ConnectionString = connect.ConnectionString

                    connPick2.Open()
                    ' Same stock update as in the preparation branch.
                    Dim stSqlcommand_pick2 As String = "UPDATE TB_eDIS_FGSTOCK SET status_delivery=1,date_delivery=GETDATE() where serialno=@serialno and parttype='COCKPIT' "
                    Dim sqlCommand_pick2 As New SqlCommand(stSqlcommand_pick2, connPick2)
                    sqlCommand_pick2.Parameters.AddWithValue("@serialno", txtPartNo.Text)

                    sqlCommand_pick2.ExecuteNonQuery()
                    connPick2.Close()

                    ' When prepared rows exist above this sheet's sequence number, delivery
                    ' cascades over them in order.
                    If getNextSEQ(sCsn_no) = True Then
                        Try

                            Dim DBConnection As SqlConnection = New SqlConnection(connect.ConnectionString)
                            DBConnection.Open()

                            ' Up to 100 prepared cockpit rows after the current sequence are read
                            ' in ascending csn_no, and the connection is closed before any of them
                            ' is updated.
                            Dim DBAdapter As SqlDataAdapter = New SqlDataAdapter("SELECT top 100 * FROM TB_eDIS_JIS WHERE csn_no>@csn_no and prepare_status=1 and parttype='COCKPIT' order by csn_no asc", DBConnection)
                            DBAdapter.SelectCommand.Parameters.AddWithValue("@csn_no", If(sCsn_no, ""))
                            Dim DBDataSet As DataSet = New DataSet("Pubs")
                            DBAdapter.FillSchema(DBDataSet, SchemaType.Source, "TB_SEQ")
                            DBAdapter.Fill(DBDataSet, "TB_SEQ")
                            Dim DBTable As DataTable = DBDataSet.Tables("TB_SEQ")
                            DBConnection.Close()

                            Dim counter As Integer = 0
                            ' Each row must equal the base plus its position for the run to
                            ' continue. Example: base 100 with prepared rows 101, 102 and 104
                            ' updates 101 and 102, then stops at 104 because 103 was expected.
                            Dim baseCsnNo As Integer = CInt(sCsn_no)
                            For Each DBRow As DataRow In DBTable.Rows

                                counter += 1
                                Dim expectedCsnNo As Integer = baseCsnNo + counter
                                If DBRow("csn_no") = expectedCsnNo Then


                                    Dim connCascade As SqlConnection
                                    connCascade = New SqlConnection
                                    connCascade.ConnectionString = connect.ConnectionString

                                    connCascade.Open()
                                    ' Each cascaded row is marked delivered and its prepare flag
                                    ' is cleared, with no user or barcode written; one connection
                                    ' is opened per row.
                                    Dim stSqlcommands As String = "UPDATE TB_eDIS_JIS SET delivery_status=1,prepare_status=0,delivery_date=GETDATE() " & _
                                                                 "WHERE csn_no=@csn_no and parttype='COCKPIT'"

                                    Dim sqlCommands As New SqlCommand(stSqlcommands, connCascade)
                                    sqlCommands.Parameters.AddWithValue("@csn_no", CStr(DBRow("csn_no")))

                                    sqlCommands.ExecuteNonQuery()
                                    connCascade.Close()

                                Else
                                    Exit For
                                End If

                            Next
                        Catch ex As Exception
                            ' Any failure in the cascade, including a sequence text that CInt
                            ' cannot parse, is shown in a message box. Rows updated before the
                            ' failure stay updated, and the form still resets below.
                            MsgBox(ex.Message.ToString)
                        Finally

                        End Try
                    End If



                    ' Reached after the delivery and any cascade: reset to the sheet scan with the
                    ' green saved message.
                    txtPartNo.Text = Nothing
                    txtJIS.Text = Nothing
                    lbPartName.Text = Nothing
                    lbPartNo.Text = Nothing
                    lbReqTime.Text = Nothing
                    lbSheetNo.Text = Nothing
                    lbStartCSN.Text = Nothing
                    lbPartcode.Text = Nothing
                    lbDateSys.Text = Nothing
                    lbSN.Text = Nothing
                    lbStatus.Text = "บันทึกเรียบร้อย"

                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Green
                    txtJIS.Enabled = True
                    txtPartNo.Enabled = False
                    txtJIS.Focus()


                Else
                    ' The serial does not contain the part code: report a wrong part and wait for
                    ' another serial for the same sheet.
                    lbStatus.Text = "Part ไม่ถูกต้อง"
                    lbSN.Text = txtPartNo.Text
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red
                    txtPartNo.Text = Nothing
                    txtJIS.Enabled = False
                    txtPartNo.Enabled = True
                    txtPartNo.Focus()

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Refreshes the grid on every third tick while online. lbCount cycles 0, 1, 2, and the refresh
    ''' runs on the tick that finds 2 and resets it to 0. Offline ticks leave the counter untouched.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick


        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If


        ' lbCount holds the counter as text, which is converted for the comparison and the
        ' increment.
        If lbCount.Text < 2 Then
            lbCount.Text = CInt(lbCount.Text) + 1
        Else
            lbCount.Text = 0
            Try
                ' GetTable both builds the grid rows and may run the prepared-row cascade, so a
                ' refresh can write to the database.
                GridControl1.DataSource = GetTable()


                GridView1.Columns("sheetno").Caption = "Sheet No."
                GridView1.Columns("partno").Caption = "Part No."
                GridView1.Columns("model").Caption = "Model"
                GridView1.Columns("startcsn").Caption = "Start CSN"

                GridView1.Columns("reqarrivetime").Caption = "Req. Arrive Time"
                GridView1.Columns("bgcolor").Caption = "Color"
                GridView1.Columns("timediff").Caption = "ค้างส่งเป็นเวลา"

                GridView1.Columns("csn_no").Caption = "CSN No."
                GridView1.Columns("prepare").Caption = "สถานะเตรียมส่งงาน"
                GridView1.Columns("status").Caption = "สถานะ"
                GridView1.Columns("barcode").Caption = "Serial No."

                ' prepare stays in the data source so GridView1_RowCellStyle can read it; both
                ' columns are only hidden from view.
                GridView1.Columns("csn_no").Visible = False
                GridView1.Columns("prepare").Visible = False
                ' The footer under the first column shows a count of the grid's rows.
                GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

                ' Fixed widths are set after BestFitColumns so the fitting does not override them.
                GridView1.BestFitColumns()
                GridView1.Columns("bgcolor").Width = 50
                GridView1.Columns("status").Width = 200
            Catch ex As Exception

                ' Refresh errors are written to the status banner, prefixed with the current time,
                ' and are not raised.
                lbStatus.Text = Date.Now & "  " & ex.Message.ToString

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets up the grid's look and restores the saved font size. Focus and selection highlighting
    ''' are turned off so the colors from the style handlers also show on the focused row. Any
    ''' error, such as a stored size that does not convert to a number, is swallowed and the
    ''' remaining steps are skipped.
    ''' </summary>
    Private Sub XtraForm4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.WindowState = FormWindowState.Maximized
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False
            txtJIS.Enabled = True
            txtPartNo.Enabled = False
            txtFont.Text = My.Settings.myFontSize_4

            ' The size from txtFont is applied alike to rows, header, footer and group footer.
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()
            txtJIS.Focus()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Styles single cells. The bgcolor cell gets the color named in its own text as both
    ''' foreground and background, so it shows as a solid swatch. timediff cells are graded by
    ''' minutes waiting, partno is bold, and the status cell is highlighted for prepared rows.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim View As GridView = DirectCast(sender, GridView)

        Dim bgcolor As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("bgcolor")).ToString()
        If e.Column.FieldName = "bgcolor" Then
            If bgcolor <> "" Then
                Dim mycolorname As String = bgcolor
                ' The cell text is read as a color name through Color.FromName.
                Dim ForeColor As Color = Color.FromName(mycolorname)
                Dim BackColor As Color = Color.FromName(mycolorname)

                e.Appearance.ForeColor = ForeColor
                e.Appearance.BackColor = BackColor
            End If
        End If


        ' timediff holds the minutes since date_sys computed in GetTable; an empty value leaves
        ' the cell unstyled.
        Dim timediff As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("timediff")).ToString()
        If e.Column.FieldName = "timediff" Then
            If timediff <> "" Then
                ' Example: 95 minutes gives white on red, 75 gives black on orange, and 30 only
                ' sets black text.
                If CInt(timediff) >= 90 Then
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.Red
                ElseIf CInt(timediff) < 90 And CInt(timediff) >= 60 Then
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = Color.Orange
                Else
                    e.Appearance.ForeColor = Color.Black
                End If

            End If
        End If

        If e.Column.FieldName = "partno" Then
            e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
        End If


        ' Read from the hidden prepare column, which GetTable fills from prepare_status.
        Dim prepare As Boolean = View.GetRowCellValue(e.RowHandle, View.Columns("prepare"))
        If e.Column.FieldName = "status" Then
            If prepare = True Then
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.DarkOrange
                e.Appearance.BackColor = Color.Black

            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the font size typed in txtFont and stores it in the user settings so XtraForm4_Load
    ''' restores it. A value that Convert.ToSingle cannot read throws before the settings are
    ''' written, and the exception is swallowed, so the fonts and the saved size stay as they were.
    ''' </summary>
    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        Try
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False
            GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()
            GridView1.Columns("bgcolor").Width = 50
            ' Saved only after every font has been applied without error.
            My.Settings.myFontSize_4 = txtFont.Text
            My.Settings.Save()
            txtJIS.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the main form's connection state in lbConnect: white on red for Offline, white on
    ''' green for anything else.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If frmMain.btConnect.Caption = "Offline" Then
            lbConnect.Text = "Offline"
            lbConnect.ForeColor = Color.White
            lbConnect.BackColor = Color.Red
        Else
            lbConnect.Text = "Online"
            lbConnect.ForeColor = Color.White
            lbConnect.BackColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Enter in the font box does the same as the font button: apply, save and return focus to the
    ''' sheet box.
    ''' </summary>
    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                Try
                    GridView1.OptionsView.ShowIndicator = False
                    GridView1.FocusRectStyle = DrawFocusRectStyle.None
                    GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
                    GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
                    GridView1.OptionsSelection.EnableAppearanceHideSelection = False
                    GridView1.Appearance.Row.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
                    GridView1.Appearance.HeaderPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
                    GridView1.Appearance.FooterPanel.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
                    GridView1.Appearance.GroupFooter.Font = New Font("宋体", Convert.ToSingle(txtFont.Text))
                    GridView1.BestFitColumns()
                    GridView1.Columns("bgcolor").Width = 50
                    My.Settings.myFontSize_4 = txtFont.Text
                    My.Settings.Save()
                    txtJIS.Focus()
                Catch ex As Exception

                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Shows the current time in 24-hour form on the digital gauge.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            digitalGauge11.Text = Format(Date.Now, "HH:mm:ss")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After the grid paints itself, a one-pixel gray line is drawn over the top edge of each
    ''' visible data row.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GridControl1.Paint
        Dim grid As GridControl = DirectCast(sender, GridControl)
        Dim view As GridView = DirectCast(grid.MainView, GridView)
        UpdateLines(view)

        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds lines from the view's current layout, so the lines follow scrolling and resizing;
    ''' only data rows are taken from RowsInfo, so group rows get no line.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim rowDate As Date = Date.MinValue
        Dim dr As GridDataRowInfo
        For i As Integer = 0 To rows.Count - 1
            dr = rows(i)
            ' Each line spans the row's width, one pixel above its top bound.
            lines.Add(New Rectangle(dr.Bounds.Left, dr.Bounds.Top - 1, dr.Bounds.Width, 1))
        Next
    End Sub

    ''' <summary>
    ''' Handles the sheet number scan, the first step of each transaction. getJIS loads the sheet
    ''' into the form fields, and the branches then decide between already delivered, already
    ''' prepared, preparation mode when an earlier sequence is undelivered, and normal mode. Only
    ''' the last two enable txtPartNo, and only when getCode finds a part code. They leave txtJIS
    ''' filled and disabled so the part scan can read it.
    ''' </summary>
    Private Sub txtJIS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtJIS.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If frmMain.btConnect.Caption = "Offline" Then
                lbConnect.Text = "Offline"
                txtJIS.Text = Nothing
                txtJIS.Focus()
                Exit Sub
            End If


            If txtJIS.Text <> "" Then
                lbSN.Text = Nothing
                ' getJIS returns False both when the sheet is missing and when the lookup throws;
                ' either way the not-found message is shown.
                If getJIS(txtJIS.Text) = True Then
                    ' A sheet that is already delivered only has its details shown. txtJIS is
                    ' cleared for the next sheet and txtPartNo stays disabled.
                    If sDelivery_status = True Then


                        lbPartName.Text = sPartname
                        lbPartNo.Text = sPartno
                        lbReqTime.Text = sReqarrivetime
                        lbSheetNo.Text = sSheetno
                        lbStartCSN.Text = sStartcsn
                        lbDateSys.Text = Format(sDate_sys, "yyyy-MM-dd HH:mm:ss")
                        lbStatus.Text = "JIS ส่งแล้ว"
                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = Color.Red

                        ' getCode runs here too so the part code label is filled; when it fails,
                        ' the part number label is cleared and the missing part code message
                        ' replaces the status.
                        If getCode(lbPartNo.Text) = True Then
                            lbPartcode.Text = sPartcode
                            txtJIS.Text = Nothing
                            txtJIS.Enabled = True
                            txtPartNo.Enabled = False
                            txtJIS.Focus()
                        Else
                            lbPartNo.Text = Nothing
                            lbStatus.Text = "ไม่มี Part Code!"
                            lbStatus.ForeColor = Color.White
                            lbStatus.BackColor = Color.Red
                            txtJIS.Text = Nothing
                            txtJIS.Focus()
                        End If

                    Else

                        'Normal
                        If getPrepare(txtJIS.Text) = True Then


                            ' prepare_status is already set, so the sheet was scanned earlier in
                            ' preparation mode. Its details are shown and no part scan is allowed.
                            lbPartName.Text = sPartname
                            lbPartNo.Text = sPartno
                            lbReqTime.Text = sReqarrivetime
                            lbSheetNo.Text = sSheetno
                            lbStartCSN.Text = sStartcsn
                            lbPartcode.Text = sPartcode
                            lbDateSys.Text = Format(sDate_sys, "yyyy-MM-dd HH:mm:ss")
                            lbStatus.Text = "เตรียมงานแล้ว"
                            lbStatus.ForeColor = Color.White
                            lbStatus.BackColor = Color.Red

                            txtJIS.Text = Nothing
                            txtJIS.Enabled = True
                            txtPartNo.Enabled = False
                            txtJIS.Focus()


                            Exit Sub
                        End If


                        ' getBackSEQ checks for an undelivered cockpit row with a lower sequence
                        ' number; when one exists, the part scan will only prepare this sheet.
                        If getBackSEQ(sCsn_no) = True Then

                            'CALL Loop
                            StatusPrepare = True

                            ' Preparation mode is shown in black on dark orange, set apart from
                            ' the green of a normal scan.
                            lbPartName.Text = sPartname
                            lbPartNo.Text = sPartno
                            lbReqTime.Text = sReqarrivetime
                            lbSheetNo.Text = sSheetno
                            lbStartCSN.Text = sStartcsn
                            lbDateSys.Text = Format(sDate_sys, "yyyy-MM-dd HH:mm:ss")
                            lbStatus.Text = "เตรียมงานส่ง JIS"
                            lbStatus.ForeColor = Color.Black
                            lbStatus.BackColor = Color.DarkOrange

                            If getCode(lbPartNo.Text) = True Then
                                lbPartcode.Text = sPartcode
                                txtJIS.Enabled = False
                                txtPartNo.Text = Nothing
                                txtPartNo.Enabled = True
                                txtPartNo.Focus()
                            Else
                                lbPartNo.Text = Nothing
                                lbStatus.Text = "ไม่มี Part Code!"
                                lbStatus.ForeColor = Color.White
                                lbStatus.BackColor = Color.Red
                                txtJIS.Text = Nothing
                                txtJIS.Focus()
                            End If
                        Else

                            'CALL Normal
                            StatusPrepare = False

                            ' Normal mode: nothing earlier is pending, so the part scan will
                            ' record a delivery.
                            lbPartName.Text = sPartname
                            lbPartNo.Text = sPartno
                            lbReqTime.Text = sReqarrivetime
                            lbSheetNo.Text = sSheetno
                            lbStartCSN.Text = sStartcsn
                            lbDateSys.Text = Format(sDate_sys, "yyyy-MM-dd HH:mm:ss")
                            lbStatus.Text = "JIS OK"
                            lbStatus.ForeColor = Color.White
                            lbStatus.BackColor = Color.Green


                            ' The part box is enabled only when a part code is found, since
                            ' txtPartNo_KeyPress matches the serial against lbPartcode.
                            If getCode(lbPartNo.Text) = True Then
                                lbPartcode.Text = sPartcode
                                txtJIS.Enabled = False
                                txtPartNo.Text = Nothing
                                txtPartNo.Enabled = True
                                txtPartNo.Focus()
                            Else
                                lbPartNo.Text = Nothing
                                lbStatus.Text = "ไม่มี Part Code!"
                                lbStatus.ForeColor = Color.White
                                lbStatus.BackColor = Color.Red
                                txtJIS.Text = Nothing
                                txtJIS.Focus()
                            End If

                        End If
                    End If

                Else

                    'No JIS
                    StatusPrepare = False
                    ' The unknown sheet number stays visible in the sheet label while every other
                    ' detail is cleared.
                    lbSheetNo.Text = txtJIS.Text
                    lbPartcode.Text = Nothing
                    lbDateSys.Text = Nothing
                    lbPartName.Text = Nothing
                    lbPartNo.Text = Nothing
                    lbReqTime.Text = Nothing
                    lbStartCSN.Text = Nothing
                    lbStatus.Text = "ไม่มี JIS นี้"
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red
                    txtJIS.Enabled = True
                    txtJIS.Text = Nothing
                    txtPartNo.Text = Nothing
                    txtPartNo.Enabled = False

                    txtJIS.Focus()
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Existence check on stored barcodes. ExecuteScalar returns the first column of the first
    ''' matching row, or Nothing when no row matches, and Nothing converts to False, so no match
    ''' means the serial is not a duplicate.
    ''' </summary>
    Private Function getBarcode(ByVal Barcode As String) As Boolean

        Dim connection As SqlConnection = New SqlConnection(connect.ConnectionString)
        Dim cmdText As String = "SELECT * FROM TB_eDIS_JIS WHERE barcode=@barcode and parttype='COCKPIT'"
        Dim sqlCom As SqlCommand
        sqlCom = New SqlCommand(cmdText, connection)
        sqlCom.Parameters.AddWithValue("@barcode", If(Barcode, ""))
        Dim Result As Boolean
        connection.Open()
        Result = sqlCom.ExecuteScalar()
        connection.Close()
        connection = Nothing

        getBarcode = Result

    End Function


    ''' <summary>
    ''' Highlights in orange the grid row whose sheet number equals the text in txtJIS. After a
    ''' normal or preparation scan, that text still holds the sheet waiting for its part.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim sheetNo As String = Convert.ToString(GridView1.GetRowCellValue(e.RowHandle, "sheetno"))

        If sheetNo = txtJIS.Text Then
            e.Appearance.ForeColor = Color.Black
            e.Appearance.BackColor = Color.Orange
        End If
        e.HighPriority = True


    End Sub

    ''' <summary>
    ''' Existence check on the finished-goods stock by serial number, using the same
    ''' ExecuteScalar-to-Boolean conversion as getBarcode; the stock row's delivery status is not
    ''' considered.
    ''' </summary>
    Private Function getOnStock(ByVal Barcode As String) As Boolean

        Dim connection As SqlConnection = New SqlConnection(connect.ConnectionString)
        Dim cmdText As String = "SELECT * FROM TB_eDIS_FGSTOCK WHERE serialno=@serialno and parttype='COCKPIT'"
        Dim sqlCom As SqlCommand
        sqlCom = New SqlCommand(cmdText, connection)
        sqlCom.Parameters.AddWithValue("@serialno", If(Barcode, ""))
        Dim Result As Boolean
        connection.Open()
        Result = sqlCom.ExecuteScalar()
        connection.Close()
        connection = Nothing

        getOnStock = Result

    End Function

    ''' <summary>
    ''' Reads prepare_status from the first matching cockpit row for the sheet; a missing sheet
    ''' yields Nothing and so False.
    ''' </summary>
    Private Function getPrepare(JISNo As String) As Boolean

        Dim connection As SqlConnection = New SqlConnection(connect.ConnectionString)
        Dim cmdText As String = "SELECT prepare_status FROM TB_eDIS_JIS WHERE sheetno=@sheetno and parttype='COCKPIT'"
        Dim sqlCom As SqlCommand
        sqlCom = New SqlCommand(cmdText, connection)
        sqlCom.Parameters.AddWithValue("@sheetno", If(JISNo, ""))
        Dim Result As Boolean
        connection.Open()
        Result = sqlCom.ExecuteScalar()
        connection.Close()
        connection = Nothing

        getPrepare = Result

    End Function


    ''' <summary>
    ''' Looks for an undelivered cockpit row with a lower csn_no. The Boolean comes from the first
    ''' column of the first such row, and no row yields Nothing and so False. A Nothing sequence
    ''' number is sent as an empty string.
    ''' </summary>
    Private Function getBackSEQ(csn_no As String) As Boolean
        Dim connection As SqlConnection = New SqlConnection(connect.ConnectionString)
        Dim cmdText As String = "SELECT top 100 * FROM TB_eDIS_JIS WHERE csn_no<@csn_no and delivery_status=0 and parttype='COCKPIT'"

        Dim sqlCom As SqlCommand
        sqlCom = New SqlCommand(cmdText, connection)
        sqlCom.Parameters.AddWithValue("@csn_no", If(csn_no, ""))
        Dim Result As Boolean
        connection.Open()
        Result = sqlCom.ExecuteScalar()
        connection.Close()
        connection = Nothing

        getBackSEQ = Result

    End Function

    ''' <summary>
    ''' Same pattern as getBackSEQ, but looks upward for rows already prepared. Its result only
    ''' decides whether the delivery cascade in txtPartNo_KeyPress runs.
    ''' </summary>
    Private Function getNextSEQ(csn_no As String) As Boolean
        Dim connection As SqlConnection = New SqlConnection(connect.ConnectionString)
        Dim cmdText As String = "SELECT top 100 * FROM TB_eDIS_JIS WHERE csn_no>@csn_no and prepare_status=1 and parttype='COCKPIT' "

        Dim sqlCom As SqlCommand
        sqlCom = New SqlCommand(cmdText, connection)
        sqlCom.Parameters.AddWithValue("@csn_no", If(csn_no, ""))
        Dim Result As Boolean
        connection.Open()
        Result = sqlCom.ExecuteScalar()
        connection.Close()
        connection = Nothing

        getNextSEQ = Result

    End Function

    ''' <summary>
    ''' Loads the first matching cockpit row for the sheet into the form fields and returns True.
    ''' When nothing matches, the fields are reset and False is returned. Any exception is swallowed
    ''' and the function ends without a Return, which in VB gives the default False.
    ''' </summary>
    Private Function getJIS(Sheetno As String) As Boolean



        Try
            Dim mySqlDataReader As SqlDataReader
            Dim conn As New SqlConnection
            conn.ConnectionString = connect.ConnectionString
            conn.Open()
            Dim strSql As String = "SELECT carriers,sheetno,pullcode,rackno,startcsn,endcsn,reqarrivetime,partno,partname,delivery_status,date_sys,csn_no FROM TB_eDIS_JIS " & _
                                    " WHERE sheetno= @sheetno and parttype='COCKPIT'"


            Dim mySqlCommand As New SqlCommand(strSql, conn)
            mySqlCommand.Parameters.AddWithValue("@sheetno", If(Sheetno, ""))
            mySqlDataReader = mySqlCommand.ExecuteReader()

            If mySqlDataReader.HasRows Then
                While (mySqlDataReader.Read())


                    ' The column's text form is converted to Boolean on assignment.
                    sDelivery_status = mySqlDataReader.Item("delivery_status").ToString
                    sCarriers = mySqlDataReader.Item("carriers").ToString
                    sSheetno = mySqlDataReader.Item("sheetno").ToString
                    sPullcode = mySqlDataReader.Item("pullcode").ToString
                    sRackno = mySqlDataReader.Item("rackno").ToString
                    sStartcsn = mySqlDataReader.Item("startcsn").ToString
                    sEndcsn = mySqlDataReader.Item("endcsn").ToString
                    sReqarrivetime = mySqlDataReader.Item("reqarrivetime").ToString
                    sPartno = mySqlDataReader.Item("partno").ToString
                    sPartname = mySqlDataReader.Item("partname").ToString

                    sDelivery_status = mySqlDataReader.Item("delivery_status").ToString

                    ' date_sys is assigned directly to the Date field.
                    sDate_sys = mySqlDataReader.Item("date_sys")
                    sCsn_no = mySqlDataReader.Item("csn_no").ToString


                    mySqlDataReader.Close()
                    conn.Close()
                    ' Only the first row is used: the reader and connection are closed and the
                    ' function returns during the first pass of the loop.
                    Return True
                End While
            Else
                ' Clearing the fields keeps a failed lookup from leaving the previous sheet's
                ' values for later steps.
                sDelivery_status = Nothing
                sCarriers = Nothing
                sSheetno = Nothing
                sPullcode = Nothing
                sRackno = Nothing
                sStartcsn = Nothing
                sEndcsn = Nothing
                sReqarrivetime = Nothing
                sPartno = Nothing
                sPartname = Nothing

                sDelivery_status = Nothing

                sDate_sys = Nothing
                sCsn_no = Nothing


                mySqlDataReader.Close()
                conn.Close()
                Return False
            End If

            mySqlDataReader.Close()
            conn.Close()

        Catch ex As Exception

        Finally

        End Try


    End Function

    ''' <summary>
    ''' Looks up the part code for a part number in TB_eDIS_MASTER, with no part type filter. A
    ''' match sets sPartcode and returns True. No match clears sPartcode and returns False. An
    ''' exception falls through to the default False.
    ''' </summary>
    Private Function getCode(partno As String) As Boolean



        Try
            Dim mySqlDataReader As SqlDataReader
            Dim conn As New SqlConnection
            conn.ConnectionString = connect.ConnectionString
            conn.Open()
            Dim strSql As String = "SELECT partcode FROM TB_eDIS_MASTER " & _
                                    " WHERE partno= @partno"


            Dim mySqlCommand As New SqlCommand(strSql, conn)
            mySqlCommand.Parameters.AddWithValue("@partno", If(partno, ""))
            mySqlDataReader = mySqlCommand.ExecuteReader()

            If mySqlDataReader.HasRows Then
                While (mySqlDataReader.Read())


                    sPartcode = mySqlDataReader.Item("partcode").ToString


                    mySqlDataReader.Close()
                    conn.Close()
                    Return True
                End While
            Else

                sPartcode = Nothing

                mySqlDataReader.Close()
                conn.Close()
                Return False
            End If

            mySqlDataReader.Close()
            conn.Close()

        Catch ex As Exception

        Finally

        End Try


    End Function

    ''' <summary>
    ''' Reads the undelivered row with the lowest csn_no in TB_eDIS_JIS, across all part types, into
    ''' topCSN and topPrepare. Returns False when there is none; an exception falls through to the
    ''' default False.
    ''' </summary>
    Private Function getTopOne() As Boolean
        Try
            Dim mySqlDataReader As SqlDataReader
            Dim conn As New SqlConnection
            conn.ConnectionString = connect.ConnectionString
            conn.Open()
            Dim strSql As String = "SELECT TOP 1 * FROM TB_eDIS_JIS " & _
                                    " WHERE delivery_status=0 order by csn_no asc"


            Dim mySqlCommand As New SqlCommand(strSql, conn)
            mySqlDataReader = mySqlCommand.ExecuteReader()

            If mySqlDataReader.HasRows Then
                While (mySqlDataReader.Read())

                    ' Both values pass through text: csn_no is converted back to Integer and
                    ' prepare_status to Boolean.
                    topCSN = mySqlDataReader.Item("csn_no").ToString
                    topPrepare = mySqlDataReader.Item("prepare_status").ToString


                    mySqlDataReader.Close()
                    conn.Close()
                    Return True
                End While
            End If

            mySqlDataReader.Close()
            conn.Close()
            Return False
        Catch ex As Exception

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Stops the refresh timer so GetTable is not called again while the form closes.
    ''' </summary>
    Private Sub XtraForm4_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Builds the grid's data and may write to the database. Undelivered cockpit rows are read in
    ''' startcsn order and copied into a fresh table, with minutes waiting and a prepared label
    ''' computed per row, and the undelivered count goes to lbCountStock. Then, if the first row
    ''' read is prepared, a cascade marks prepared rows delivered. The returned rows predate that
    ''' cascade, so its changes appear on the next refresh.
    ''' </summary>
    Private Function GetTable() As DataTable

        Dim Count As Integer
        Dim DBDataSet As DataSet = New DataSet("AddPubs")
        Dim DBTable As DataTable = DBDataSet.Tables("TB_SEQ")

        DBTable = New DataTable()
        ' The column order here must match the value order in the Rows.Add call below, because
        ' rows are added by position.
        DBTable.Columns.Add("sheetno", GetType(String))
        DBTable.Columns.Add("startcsn", GetType(String))
        DBTable.Columns.Add("model", GetType(String))
        DBTable.Columns.Add("bgcolor", GetType(String))
        DBTable.Columns.Add("partno", GetType(String))
        DBTable.Columns.Add("reqarrivetime", GetType(String))
        DBTable.Columns.Add("timediff", GetType(String))
        DBTable.Columns.Add("csn_no", GetType(String))
        DBTable.Columns.Add("prepare", GetType(Boolean))
        DBTable.Columns.Add("status", GetType(String))
        DBTable.Columns.Add("barcode", GetType(String))


        Dim DBConnection As SqlConnection = New SqlConnection(connect.ConnectionString)
        DBConnection.Open()

        Dim DBAdapter As SqlDataAdapter = New SqlDataAdapter("SELECT id,delivery_status,sheetno,startcsn,model,bgcolor,partno,reqarrivetime,date_sys,barcode,csn_no,prepare_status,barcode FROM TB_eDIS_JIS where parttype='COCKPIT' and delivery_status<>1 order by startcsn ASC", DBConnection)
        Dim DBDataSet2 As DataSet = New DataSet("Pubs")
        DBAdapter.FillSchema(DBDataSet2, SchemaType.Source, "TB_SEQ")
        DBAdapter.Fill(DBDataSet2, "TB_SEQ")
        Dim DBTable2 As DataTable = DBDataSet2.Tables("TB_SEQ")
        DBConnection.Close()

        Dim DBRow2 As DataRow
        Dim prepare As Boolean
        Dim timediff As Object
        Dim status As String
        Dim barcode As String
        Dim temseq As Integer = 0

        For Each DBRow2 In DBTable2.Rows
            temseq += 1
            ' prepare is taken only from the first row in startcsn order; it later decides whether
            ' the cascade runs.
            If temseq = 1 Then
                prepare = DBRow2("prepare_status")
            End If

            ' A row whose delivery_status is False gets the minutes since date_sys and is counted;
            ' any other row gets an empty timediff. Example: a date_sys 75 minutes ago gives 75,
            ' which RowCellStyle shows in orange.
            If DBRow2("delivery_status") = False Then
                Count += 1
                timediff = DateDiff(DateInterval.Minute, DBRow2("date_sys"), Date.Now)
            Else
                timediff = ""
            End If

            ' A prepared row gets the prepared status label and its stored barcode; any other row
            ' gets Nothing in both columns.
            If DBRow2("prepare_status") = True Then
                status = "เตรียมส่ง"
                barcode = DBRow2("barcode")

            Else
                status = Nothing
                barcode = Nothing
            End If

            DBTable.Rows.Add(DBRow2("sheetno"), DBRow2("startcsn"), DBRow2("model"), DBRow2("bgcolor"), DBRow2("partno"), DBRow2("reqarrivetime"), timediff, DBRow2("csn_no"), DBRow2("prepare_status"), status, barcode)


        Next


        'Clear Count
        lbCountStock.Text = Count
        Count = 0

        ' Cascade at the front of the queue: when the earliest undelivered row by startcsn is
        ' prepared, all prepared cockpit rows are walked in csn_no order.
        If prepare = True Then

            Dim DBConnection2 As SqlConnection = New SqlConnection(connect.ConnectionString)
            DBConnection2.Open()

            Dim DBAdapter2 As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM TB_eDIS_JIS WHERE prepare_status=1 and parttype='COCKPIT' order by csn_no asc ", DBConnection2)
            Dim DBDataSet3 As DataSet = New DataSet("Pubs2")
            DBAdapter2.FillSchema(DBDataSet3, SchemaType.Source, "TB_SEQ2")
            DBAdapter2.Fill(DBDataSet3, "TB_SEQ2")
            Dim DBTable3 As DataTable = DBDataSet3.Tables("TB_SEQ2")
            DBConnection2.Close()

            Dim counter As Integer = 0
            Dim expectedCsnNo As Integer
            For Each DBRow3 As DataRow In DBTable3.Rows

                counter += 1
                ' The first prepared row sets the expected value, so it always matches, and each
                ' later row must be exactly one more. Example: prepared rows 205, 206 and 208
                ' deliver 205 and 206, and the walk stops at 208.
                If counter = 1 Then
                    expectedCsnNo = DBRow3("csn_no")
                Else
                    expectedCsnNo += 1
                End If


                If DBRow3("csn_no") = expectedCsnNo Then


                    Dim connCascade As SqlConnection
                    connCascade = New SqlConnection
                    connCascade.ConnectionString = connect.ConnectionString

                    connCascade.Open()
                    ' Same update as the cascade in txtPartNo_KeyPress: marked delivered with the
                    ' prepare flag cleared, one connection per row.
                    Dim stSqlcommands As String = "UPDATE TB_eDIS_JIS SET delivery_status=1,prepare_status=0,delivery_date=GETDATE() " & _
                                                 "WHERE csn_no=@csn_no and parttype='COCKPIT'"

                    Dim sqlCommands As New SqlCommand(stSqlcommands, connCascade)
                    sqlCommands.Parameters.AddWithValue("@csn_no", CStr(DBRow3("csn_no")))

                    sqlCommands.ExecuteNonQuery()
                    connCascade.Close()

                Else
                    Exit For
                End If

            Next

        End If


        ' Returned after the cascade, but built from rows read before it ran.
        Return DBTable

    End Function
End Class
