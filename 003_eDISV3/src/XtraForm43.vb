' Drives a two-scan dispatch station for console parts. The operator scans a JIS sheet number,
' then a product serial, and the form checks both against TB_eDIS_JIS, TB_eDIS_MASTER and
' TB_eDIS_FGSTOCK before recording the match. txtJIS_KeyPress loads the sheet into form fields
' through getJIS and getCode. It also decides, by whether any lower csn_no is still undelivered,
' whether the serial will only prepare the sheet or deliver it; txtPartNo_KeyPress then reads
' those fields and labels to write the update. Prepared sheets are delivered later in unbroken
' csn_no runs, either right after a direct delivery or during the timed grid reload in GetTable,
' and both scan handlers refuse to act while frmMain shows Offline.
Imports System.Data.SqlClient
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.PivotGridField
Imports DevExpress.Export
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports System.Security.Cryptography
Imports System.Text
Imports System.Math
Imports DevExpress.XtraEditors.Repository

Public Class XtraForm43
    ''' <summary>
    ''' Sheet fields written by getJIS for the most recently scanned sheet and read by
    ''' txtJIS_KeyPress to fill the labels. sCsn_no is also the anchor for the sequence checks in
    ''' both key handlers, so it must still belong to the sheet on screen when the serial is
    ''' scanned.
    ''' </summary>
    Dim sCarriers, sSheetno, sPullcode, sRackno, sStartcsn, sEndcsn, sReqarrivetime, sPartno, sPartname As String
    ''' <summary>
    ''' sDelivery_status receives the delivery_status column as text, which VB converts to Boolean
    ''' on assignment; the other two are not assigned in this form.
    ''' </summary>
    Dim sDelivery_status, sPrepare_status, bDelivery_status As Boolean
    Dim sDate_sys As DateTime
    ''' <summary>
    ''' Partcode from TB_eDIS_MASTER, set by getCode on a hit and reset to Nothing on a miss.
    ''' </summary>
    Dim sPartcode As String
    Dim sCsn_no As String
    ''' <summary>
    ''' Chosen in txtJIS_KeyPress. True when getBackSEQ finds an undelivered sheet with a lower
    ''' csn_no, so the next serial scan only marks this sheet prepared; False sends the serial scan
    ''' down the direct delivery branch. It is reset to False when the sheet is not found.
    ''' </summary>
    Dim StatusPrepare As Boolean
    ''' <summary>
    ''' topPrepare and topCSN are written only by getTopOne.
    ''' </summary>
    Dim topPrepare As Boolean
    Dim topCSN As Integer

    ''' <summary>
    ''' Resets the form to its first step: both inputs and every sheet label are emptied, the status
    ''' goes back to black on white, the sheet box is reopened and the serial box locked.
    ''' txtPartNo_KeyPress also triggers this when CLEAR is typed.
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
    ''' Handles the serial scan on Enter, and the branch order matters. An exact partcode match is
    ''' rejected first. A value that contains the partcode is then checked for reuse on a JIS row
    ''' (getBarcode), then for presence in stock (getOnStock), and only then written. Each rejection
    ''' shows a red status, keeps the sheet loaded and returns focus to the serial box for another
    ''' try. The write uses txtJIS.Text, lbStartCSN, lbPartNo and lbPartcode left by the sheet scan,
    ''' so those must still be intact here.
    ''' </summary>
    Private Sub txtPartNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartNo.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then

            ' The connection state is read from the caption of the main form's button, the same
            ' test Timer2 uses for the indicator.
            If frmMain.btConnect.Caption = "Offline" Then
                lbConnect.Text = "Offline"
                txtPartNo.Text = Nothing
                txtPartNo.Focus()
                Return
            End If

            If txtPartNo.Text <> "" Then

                '1.เหลือแค่ serial no ที่ได้ SO มาแล้ว
                '2.ถ้าพิมพ์ Clear จะเป็นการ clear หน้าจอ
                '3.ต้อง clear เพื่อที่จะทำ JIS ใหม่
                If txtPartNo.Text.ToUpper = "CLEAR" Then
                    sbClear.PerformClick()
                    Return
                End If

                '1.เช็ค Barcode ก่อนแล้ว ถ้าผิด ให้แจ้ง Barcode ยังไม่ถูก
                '2.เช็คว่า Barcode ตรงกับใน JIS หรือเปล่า
                '3.เช็คว่า Barcode เคยผ่านเข้า Stock มา ถ้าไม่เคย ให้แจ้งว่าไม่มี Barcode นี้ใน Stock
                '4.เช็คว่า Barcode ไม่ update hand scan

                Dim containsPartCode As Boolean = txtPartNo.Text.Contains(lbPartcode.Text)

                ' A scan equal to the bare partcode is a part label rather than a serial, so it is
                ' refused here even though it would also pass the Contains test; this check must
                ' stay ahead of the containsPartCode branch.
                If txtPartNo.Text = lbPartcode.Text Then
                    lbStatus.Text = "Barcode ไม่ถูกต้อง!!"
                    lbSN.Text = txtPartNo.Text

                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red

                    txtPartNo.Text = Nothing
                    txtJIS.Enabled = False
                    txtPartNo.Enabled = True
                    txtPartNo.Focus()
                ElseIf containsPartCode Then
                    If getBarcode(txtPartNo.Text) = True Then
                        lbStatus.Text = "Barcode ซ้ำ!!"
                        lbSN.Text = txtPartNo.Text

                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = Color.Red

                        txtPartNo.Text = Nothing
                        txtJIS.Enabled = False
                        txtPartNo.Enabled = True
                        txtPartNo.Focus()

                    Else
                        If getOnStock(txtPartNo.Text) = False Then
                            lbStatus.Text = "ไม่มีใน STOCK"
                            lbSN.Text = txtPartNo.Text

                            lbStatus.ForeColor = Color.White
                            lbStatus.BackColor = Color.Red

                            txtPartNo.Text = Nothing
                            txtJIS.Enabled = False
                            txtPartNo.Enabled = True
                            txtPartNo.Focus()

                        Else
                            ' Prepare branch: an earlier sheet is still open, so this sheet is not
                            ' delivered yet. The serial and partcode are stored with
                            ' prepare_status=1 so that a later sequence pass can deliver it.
                            If StatusPrepare = True Then

                                Dim myConnection As SqlConnection = New SqlConnection
                                myConnection.ConnectionString = Connect.ConnectionString
                                myConnection.Open()

                                ' The sheet row is matched on sheetno, startcsn and partno taken
                                ' from the input box and labels. These still hold the scanned
                                ' sheet because txtJIS was only disabled, not cleared, after the
                                ' sheet scan.
                                Dim strSQL As String = "UPDATE TB_eDIS_JIS SET prepare_status=1,prepare_date=GETDATE(),barcode=@barcode,partcode=@partcode WHERE sheetno=@sheetno and startcsn=@startcsn and partno=@partno and parttype='CONSOLE'"
                                Dim cmdRender As SqlCommand = New SqlCommand(strSQL, myConnection)
                                cmdRender.Parameters.AddWithValue("@barcode", txtPartNo.Text)
                                cmdRender.Parameters.AddWithValue("@partcode", lbPartcode.Text)
                                cmdRender.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                                cmdRender.Parameters.AddWithValue("@startcsn", lbStartCSN.Text)
                                cmdRender.Parameters.AddWithValue("@partno", lbPartNo.Text)
                                cmdRender.ExecuteNonQuery()
                                myConnection.Close()

                                Dim myConnectionStock As SqlConnection = New SqlConnection
                                myConnectionStock.ConnectionString = Connect.ConnectionString
                                myConnectionStock.Open()

                                ' The stock row is marked delivered at once, even though the sheet
                                ' is only prepared. A second scan of the same serial is then
                                ' stopped by getBarcode, which finds it on the JIS row.
                                Dim strSQLStock As String = "UPDATE TB_eDIS_FGSTOCK SET status_delivery=1,date_delivery=GETDATE() where serialno=@serialno and parttype='CONSOLE' "
                                Dim cmdRenderStock As SqlCommand = New SqlCommand(strSQLStock, myConnectionStock)
                                cmdRenderStock.Parameters.AddWithValue("@serialno", txtPartNo.Text)
                                cmdRenderStock.ExecuteNonQuery()
                                myConnectionStock.Close()

                                ' After a successful write, the screen returns to the sheet step
                                ' like sbClear, but with a green status.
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
                                ' Delivery branch: no earlier sheet is pending, so this sheet is
                                ' delivered directly and stamped with the logged-in user, or an
                                ' empty string when none is set.
                                Dim myConnection As SqlConnection = New SqlConnection
                                myConnection.ConnectionString = Connect.ConnectionString
                                myConnection.Open()

                                Dim strSQL As String = "UPDATE TB_eDIS_JIS SET delivery_status=1,delivery_user=@user,delivery_date=GETDATE(),barcode=@barcode,partcode=@partcode WHERE sheetno=@sheetno and startcsn=@startcsn and partno=@partno and parttype='CONSOLE'"
                                Dim cmdRender As SqlCommand = New SqlCommand(strSQL, myConnection)
                                cmdRender.Parameters.AddWithValue("@user", If(Connect.userLogIn, ""))
                                cmdRender.Parameters.AddWithValue("@barcode", txtPartNo.Text)
                                cmdRender.Parameters.AddWithValue("@partcode", lbPartcode.Text)
                                cmdRender.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                                cmdRender.Parameters.AddWithValue("@startcsn", lbStartCSN.Text)
                                cmdRender.Parameters.AddWithValue("@partno", lbPartNo.Text)
                                cmdRender.ExecuteNonQuery()
                                myConnection.Close()

                                Dim myConnectionStock As SqlConnection = New SqlConnection
                                myConnectionStock.ConnectionString = Connect.ConnectionString
                                myConnectionStock.Open()

                                Dim strSQLStock As String = "UPDATE TB_eDIS_FGSTOCK SET status_delivery=1,date_delivery=GETDATE() where serialno=@serialno and parttype='CONSOLE' "
                                Dim cmdRenderStock As SqlCommand = New SqlCommand(strSQLStock, myConnectionStock)
                                cmdRenderStock.Parameters.AddWithValue("@serialno", txtPartNo.Text)
                                cmdRenderStock.ExecuteNonQuery()
                                myConnectionStock.Close()

                                ' getNextSEQ only reports whether any prepared sheet with a higher
                                ' csn_no exists; the loop below decides which of them are actually
                                ' next in line.
                                If getNextSEQ(sCsn_no) = True Then
                                    Try

                                        Using myCn As New SqlConnection(Connect.ConnectionString)
                                        myCn.Open()
                                        ' Takes up to 100 prepared rows after the scanned csn_no
                                        ' in ascending order, so the consecutive run can be walked
                                        ' from its front.
                                        Dim myCm As New SqlDataAdapter("SELECT top 100 * FROM TB_eDIS_JIS WHERE csn_no>@csn_no and prepare_status=1 and parttype='CONSOLE' order by csn_no asc", myCn)
                                        myCm.SelectCommand.Parameters.AddWithValue("@csn_no", If(sCsn_no, ""))
                                        Dim myDs As New DataSet("Pubs")
                                        myCm.FillSchema(myDs, SchemaType.Source, "TB_SEQ")
                                        myCm.Fill(myDs, "TB_SEQ")

                                        Dim myTbl2 As DataTable = myDs.Tables("TB_SEQ")

                                        ' Example: scanned csn_no 100 with prepared rows 101, 102
                                        ' and 105. Rows one and two match 101 and 102 and are
                                        ' delivered; the third expects 103, sees 105 and stops,
                                        ' leaving 105 prepared until 103 and 104 are done.
                                        Dim nRec As Integer = 0
                                        ' sCsn_no is a string from getJIS and is converted to
                                        ' Integer here. A non-numeric value raises and is reported
                                        ' by the Catch below, after the scan itself has already
                                        ' been saved.
                                        Dim scannedCsn As Integer = sCsn_no
                                        For Each myRow2 As DataRow In myTbl2.Rows
                                            nRec += 1
                                            ' expectedCsn is the number expected at this position: the
                                            ' scanned csn_no plus the row's one-based position.
                                            ' Any gap ends the chain.
                                            Dim expectedCsn As Integer = scannedCsn + nRec
                                            If myRow2("csn_no") = expectedCsn Then

                                                Dim myConnectionaa As SqlConnection = New SqlConnection
                                                myConnectionaa.ConnectionString = Connect.ConnectionString
                                                myConnectionaa.Open()
                                                ' Each chained sheet is switched from prepared to
                                                ' delivered; this update sets only the two status
                                                ' flags and delivery_date.
                                                Dim aaSQL As String = "UPDATE TB_eDIS_JIS SET delivery_status=1,prepare_status=0,delivery_date=GETDATE() WHERE csn_no=@csn_no and parttype='CONSOLE'"
                                                Dim cmdRenderaa As SqlCommand = New SqlCommand(aaSQL, myConnectionaa)
                                                cmdRenderaa.Parameters.AddWithValue("@csn_no", myRow2("csn_no"))
                                                cmdRenderaa.ExecuteNonQuery()
                                                myConnectionaa.Close()

                                            Else
                                                Exit For
                                            End If
                                        Next myRow2
                                        End Using

                                    Catch ex As Exception
                                        ' Errors in the chain are only shown in a message box; the
                                        ' sheet and stock updates above have already been executed
                                        ' and stay in place.
                                        MsgBox(ex.Message.ToString)
                                    End Try
                                End If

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

                            End If

                        End If

                    End If
                Else
                    ' A scan that does not contain the sheet's partcode belongs to a different
                    ' part.
                    lbStatus.Text = "Part ไม่ถูกต้อง"
                    lbSN.Text = txtPartNo.Text

                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.Red

                    txtPartNo.Text = Nothing
                    txtJIS.Enabled = False
                    txtPartNo.Enabled = True
                    txtPartNo.Focus()
                End If


            Else
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid on every third tick. lbCount doubles as the counter: it goes 0, 1, 2, then
    ''' back to 0 with a reload. Nothing runs while the main form shows Offline.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If frmMain.btConnect.Caption = "Offline" Then
            Return
        Else
            If CInt(lbCount.Text) < 2 Then
                lbCount.Text = CInt(lbCount.Text) + 1
            Else
                lbCount.Text = 0
                Try
                    ' GetTable may also deliver prepared sheets in the database as a side effect
                    ' before the grid is rebound.
                    GridControl1.DataSource = GetTable()

                    ' Columns are addressed by the names GetTable gives them. Renaming one there
                    ' needs the same change here and in the style handlers, or the lookup fails
                    ' and the refresh ends in the Catch.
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

                    ' csn_no and prepare stay in the data so RowCellStyle can read prepare, but
                    ' they are hidden from the operator.
                    GridView1.Columns("csn_no").Visible = False
                    GridView1.Columns("prepare").Visible = False

                    ' Column 0 is sheetno, so its footer shows the count of pending sheets.
                    GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                    GridView1.BestFitColumns()
                    GridView1.Columns("bgcolor").Width = 50
                    GridView1.Columns("status").Width = 200
                Catch ex As Exception
                    ' Refresh errors go to the status label with a timestamp instead of a dialog;
                    ' the next scan result overwrites the text.
                    lbStatus.Text = DateTime.Now & "  " & ex.Message.ToString
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens maximized with the sheet box active. It applies the saved font size from
    ''' My.Settings.myFontSize_4 to the grid rows, header and footers; if the size fails
    ''' Convert.ToSingle, the exception is swallowed and the default fonts remain.
    ''' </summary>
    Private Sub XtraForm43_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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

            GridView1.Appearance.Row.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()

            txtJIS.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs for every cell. The row's bgcolor, timediff and prepare values are read each time, but
    ''' each is applied only to its own column.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim view As GridView = sender
        Dim bgColorName As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("bgcolor")).ToString()

        ' The bgcolor cell holds a color name. Using it for both the fore and back color turns the
        ' cell into a plain swatch with its text hidden.
        If e.Column.FieldName = "bgcolor" Then
            If bgColorName <> "" Then
                Dim clr As String = bgColorName
                Dim ForeColor As System.Drawing.Color = System.Drawing.Color.FromName(clr)
                Dim BackColor As System.Drawing.Color = System.Drawing.Color.FromName(clr)

                e.Appearance.ForeColor = ForeColor
                e.Appearance.BackColor = BackColor
            End If
        End If

        Dim diff As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("timediff")).ToString()

        ' timediff is the count of minutes since date_sys, computed in GetTable. A value of 90 or
        ' more is red, 60 to 89 is orange, and anything lower only gets black text; for example,
        ' 95 is red, 75 orange and 30 plain.
        If e.Column.FieldName = "timediff" Then
            If diff <> "" Then
                If CInt(diff) >= 90 Then
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.Red
                ElseIf CInt(diff) < 90 And CInt(diff) >= 60 Then
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = Color.Orange
                Else
                    e.Appearance.ForeColor = Color.Black
                End If
            End If
        End If

        If e.Column.FieldName = "partno" Then
            e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font, FontStyle.Bold)
        End If

        ' prepare is converted with CBool for every cell. When it is True, the status column is
        ' drawn bold dark orange on black, marking sheets that wait in the prepare queue.
        Dim status As Boolean = CBool(view.GetRowCellValue(e.RowHandle, view.Columns("prepare")))
        If e.Column.FieldName = "status" Then
            If status = True Then
                e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.DarkOrange
                e.Appearance.BackColor = Color.Black
            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies the font size typed in txtFont to the grid and saves it. If the text is not a
    ''' number, the exception is swallowed before the setting is written, so the stored size is
    ''' unchanged.
    ''' </summary>
    Private Sub sbFont_Click(sender As Object, e As EventArgs) Handles sbFont.Click
        Try
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False

            GridView1.Appearance.Row.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.FooterPanel.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.Appearance.GroupFooter.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
            GridView1.BestFitColumns()
            GridView1.Columns("bgcolor").Width = 50

            My.Settings.myFontSize_4 = txtFont.Text
            My.Settings.Save()

            txtJIS.Focus()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the main form's connection caption into the indicator label on each tick, green for
    ''' Online and red for Offline.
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
    ''' Does the same work as sbFont_Click when Enter is pressed in the font box.
    ''' </summary>
    Private Sub txtFont_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFont.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Try

                GridView1.OptionsView.ShowIndicator = False
                GridView1.FocusRectStyle = DrawFocusRectStyle.None
                GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
                GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
                GridView1.OptionsSelection.EnableAppearanceHideSelection = False

                GridView1.Appearance.Row.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
                GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
                GridView1.Appearance.FooterPanel.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
                GridView1.Appearance.GroupFooter.Font = New System.Drawing.Font("宋体", Convert.ToSingle(txtFont.Text))
                GridView1.BestFitColumns()
                GridView1.Columns("bgcolor").Width = 50

                My.Settings.myFontSize_4 = txtFont.Text
                My.Settings.Save()
                txtJIS.Focus()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            ' Clock display in 24-hour hours, minutes and seconds.
            digitalGauge11.Text = Format(Date.Now, "HH:mm:ss")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' After the grid paints itself, draws a one-pixel gray separator above each visible data row.
    ''' UpdateLines recomputes the rectangles from the current view info on every paint, so
    ''' scrolling and resizing are reflected.
    ''' </summary>
    Private Sub gridControl1_Paint(sender As Object, e As PaintEventArgs) Handles GridControl1.Paint
        Dim control As GridControl = CType(sender, GridControl)
        Dim view As GridView = control.MainView
        UpdateLines(view)
        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line
    End Sub
    ''' <summary>
    ''' Rebuilds lines from scratch on each call. Only GridDataRowInfo entries are used, so group
    ''' rows get no separator.
    ''' </summary>
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()

        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)

        Dim visibleRows As List(Of GridDataRowInfo) = vi.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim date1 As DateTime = DateTime.MinValue
        Dim ri As GridDataRowInfo
        For i As Integer = 0 To visibleRows.Count - 1
            ri = visibleRows(i)
            ' The rectangle is one pixel high, starts one pixel above the row's top edge and spans
            ' the row's full width.
            lines.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))

        Next i
    End Sub
    ''' <summary>
    ''' Filled by UpdateLines and drawn by the Paint handler.
    ''' </summary>
    Private lines As New List(Of Rectangle)()

    ''' <summary>
    ''' Handles the sheet scan on Enter. getJIS fills the s* fields; a delivered sheet is only
    ''' displayed, and a sheet that is already prepared is refused. Otherwise getBackSEQ sets
    ''' StatusPrepare before getCode fetches the partcode the serial scan will need. The serial box
    ''' is enabled only after getCode succeeds on one of the two open branches.
    ''' </summary>
    Private Sub txtJIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJIS.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then

            If frmMain.btConnect.Caption = "Offline" Then
                lbConnect.Text = "Offline"
                txtJIS.Text = Nothing
                txtJIS.Focus()
                Return
            End If

            If txtJIS.Text <> "" Then
                lbSN.Text = Nothing

                'เช็ค JIS ใน ฐานข้อมูล เพื่อเช็ค Status JIS
                If getJIS(txtJIS.Text) = True Then
                    'เช็ค Status
                    If sDelivery_status = True Then

                        ' A delivered sheet is shown for reference only; the serial box stays
                        ' locked and the sheet box is cleared for the next scan.
                        lbPartName.Text = sPartname
                        lbPartNo.Text = sPartno
                        lbReqTime.Text = sReqarrivetime
                        lbSheetNo.Text = sSheetno
                        lbStartCSN.Text = sStartcsn
                        lbDateSys.Text = Format(sDate_sys, "yyyy-MM-dd HH:mm:ss")

                        lbStatus.Text = "JIS ส่งแล้ว"
                        lbStatus.ForeColor = Color.White
                        lbStatus.BackColor = Color.Red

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


                        ' getPrepare reads prepare_status of the first row for this sheet. A
                        ' prepared sheet already carries its serial, so it is shown and left
                        ' alone.
                        If getPrepare(txtJIS.Text) = True Then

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

                            Return
                        End If


                        ' Any undelivered sheet with a lower csn_no means this one is ahead of its
                        ' turn, so it goes to the prepare queue. For example, scanning csn_no 105
                        ' while 103 is still undelivered sets StatusPrepare to True.
                        If getBackSEQ(sCsn_no) = True Then

                            StatusPrepare = True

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

                                ' The sheet box is locked rather than cleared, because the serial
                                ' handler reads the sheet number from txtJIS.Text.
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
                            StatusPrepare = False

                            lbPartName.Text = sPartname
                            lbPartNo.Text = sPartno
                            lbReqTime.Text = sReqarrivetime
                            lbSheetNo.Text = sSheetno
                            lbStartCSN.Text = sStartcsn
                            lbDateSys.Text = Format(sDate_sys, "yyyy-MM-dd HH:mm:ss")

                            lbStatus.Text = "JIS OK"
                            lbStatus.ForeColor = Color.White
                            lbStatus.BackColor = Color.Green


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
                    ' Unknown sheet: the typed value is echoed in the sheet label, the other
                    ' labels are emptied and the form returns to the sheet step.
                    StatusPrepare = False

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
            Else
                Return
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the serial is already recorded on a console JIS row. ExecuteScalar gives
    ''' Nothing when no row matches, which converts to False; otherwise the first column of the
    ''' first matching row is converted to Boolean.
    ''' </summary>
    Private Function getBarcode(ByVal Barcode As String) As Boolean
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim strSQL As String = "SELECT * FROM TB_eDIS_JIS WHERE barcode=@barcode and parttype='CONSOLE'"
        Dim mySQLCommand As New SqlCommand(strSQL, myConnection)
        mySQLCommand.Parameters.AddWithValue("@barcode", If(Barcode, ""))
        myConnection.Open()
        getBarcode = mySQLCommand.ExecuteScalar()
        myConnection.Close()
    End Function

    ''' <summary>
    ''' Highlights each grid row whose sheet number equals the text now in the sheet box, which is
    ''' the sheet held between the two scans.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle

        ' Every row gets HighPriority, so the row appearance set here takes precedence over the
        ' view's other appearance settings.
        Dim sheetno = System.Convert.ToString(GridView1.GetRowCellValue(e.RowHandle, "sheetno"))

        If sheetno = txtJIS.Text Then
            e.Appearance.ForeColor = Color.Black
            e.Appearance.BackColor = Color.Orange
        End If
        e.HighPriority = True

    End Sub
    ''' <summary>
    ''' Checks only that the serial exists in the console finished-goods stock; status_delivery is
    ''' not part of the condition. The result comes from ExecuteScalar's first column, as in
    ''' getBarcode.
    ''' </summary>
    Private Function getOnStock(ByVal Barcode As String) As Boolean
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim strSQL As String = "SELECT * FROM TB_eDIS_FGSTOCK WHERE serialno=@serialno and parttype='CONSOLE'"
        Dim mySQLCommand As New SqlCommand(strSQL, myConnection)
        mySQLCommand.Parameters.AddWithValue("@serialno", If(Barcode, ""))
        myConnection.Open()
        getOnStock = mySQLCommand.ExecuteScalar()
        myConnection.Close()
    End Function

    ''' <summary>
    ''' Converts prepare_status of the first row for the sheet to Boolean; when no row matches,
    ''' ExecuteScalar yields Nothing, which reads as False.
    ''' </summary>
    Private Function getPrepare(ByVal JISNo As String) As Boolean
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim strSQL As String = "SELECT prepare_status FROM TB_eDIS_JIS WHERE sheetno=@sheetno and parttype='CONSOLE'"
        Dim mySQLCommand As New SqlCommand(strSQL, myConnection)
        mySQLCommand.Parameters.AddWithValue("@sheetno", If(JISNo, ""))
        myConnection.Open()
        getPrepare = mySQLCommand.ExecuteScalar()
        myConnection.Close()
    End Function

    ''' <summary>
    ''' Returns True when at least one console sheet with a lower csn_no is still undelivered,
    ''' judged by the first column of the first such row as in getBarcode. TOP 100 does not change
    ''' the answer, since only that first value is read.
    ''' </summary>
    Private Function getBackSEQ(ByVal csn_no As String) As Boolean
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim strSQL As String = "SELECT top 100 * FROM TB_eDIS_JIS WHERE csn_no<@csn_no and delivery_status=0 and parttype='CONSOLE'"
        Dim mySQLCommand As New SqlCommand(strSQL, myConnection)
        mySQLCommand.Parameters.AddWithValue("@csn_no", If(csn_no, ""))
        myConnection.Open()
        getBackSEQ = mySQLCommand.ExecuteScalar()
        myConnection.Close()
    End Function

    ''' <summary>
    ''' Runs the same kind of check as getBackSEQ in the other direction: any prepared console sheet
    ''' with a higher csn_no. Its only use is deciding whether txtPartNo_KeyPress runs the chain
    ''' loop.
    ''' </summary>
    Private Function getNextSEQ(ByVal csn_no As String) As Boolean
        Dim myConnection As New SqlConnection(Connect.ConnectionString)
        Dim strSQL As String = "SELECT top 100 * FROM TB_eDIS_JIS WHERE csn_no>@csn_no and prepare_status=1 and parttype='CONSOLE' "
        Dim mySQLCommand As New SqlCommand(strSQL, myConnection)
        mySQLCommand.Parameters.AddWithValue("@csn_no", If(csn_no, ""))
        myConnection.Open()
        getNextSEQ = mySQLCommand.ExecuteScalar()
        myConnection.Close()
    End Function
    ''' <summary>
    ''' Loads the first console row for the sheet into the s* fields and returns True. When no row
    ''' matches, it resets those fields to Nothing and returns False. On an exception it shows a
    ''' message box and returns its default value, False.
    ''' </summary>
    Private Function getJIS(ByVal Sheetno As String) As Boolean

        Try
            Using myConnection As SqlConnection = New SqlConnection
            myConnection.ConnectionString = Connect.ConnectionString
            myConnection.Open()
            Dim strSQL As String = "SELECT carriers,sheetno,pullcode,rackno,startcsn,endcsn,reqarrivetime,partno,partname,delivery_status,date_sys,csn_no FROM TB_eDIS_JIS WHERE sheetno= @sheetno and parttype='CONSOLE'"
            Dim cmdRender As SqlCommand = New SqlCommand(strSQL, myConnection)
            cmdRender.Parameters.AddWithValue("@sheetno", If(Sheetno, ""))
            Dim myReader As SqlDataReader
            myReader = cmdRender.ExecuteReader
            If myReader.HasRows = True Then
                ' Returns from inside the loop, so only the first matching row is used; the reader
                ' and connection are closed before leaving.
                Do While myReader.Read()
                    sDelivery_status = myReader("delivery_status").ToString
                    sCarriers = myReader("carriers").ToString
                    sSheetno = myReader("sheetno").ToString
                    sPullcode = myReader("pullcode").ToString
                    sRackno = myReader("rackno").ToString
                    sStartcsn = myReader("startcsn").ToString
                    sEndcsn = myReader("endcsn").ToString
                    sReqarrivetime = myReader("reqarrivetime").ToString
                    sPartno = myReader("partno").ToString
                    sPartname = myReader("partname").ToString
                    sDelivery_status = myReader("delivery_status").ToString
                    ' date_sys is assigned directly to a DateTime, so a NULL in that column raises
                    ' and ends in the Catch.
                    sDate_sys = myReader("date_sys")
                    sCsn_no = myReader("csn_no").ToString

                    myReader.Close()
                    myConnection.Close()
                    Return True
                Loop
            Else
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
                myReader.Close()
                myConnection.Close()
                Return False
            End If
            myReader.Close()
            myConnection.Close()
            End Using

        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Looks up the partcode for a part number in TB_eDIS_MASTER, with no parttype filter. The
    ''' first match is stored in sPartcode and returns True. No match clears sPartcode and returns
    ''' False, and any swallowed exception also leaves the result False.
    ''' </summary>
    Private Function getCode(ByVal partno As String) As Boolean

        Try
            Dim myConnection As SqlConnection = New SqlConnection
            myConnection.ConnectionString = Connect.ConnectionString
            myConnection.Open()
            Dim strSQL As String = "SELECT partcode FROM TB_eDIS_MASTER " & " WHERE partno= @partno"
            Dim cmdRender As SqlCommand = New SqlCommand(strSQL, myConnection)
            cmdRender.Parameters.AddWithValue("@partno", If(partno, ""))
            Dim myReader As SqlDataReader
            myReader = cmdRender.ExecuteReader
            If myReader.HasRows = True Then
                Do While myReader.Read()
                    sPartcode = myReader("partcode").ToString

                    myReader.Close()
                    myConnection.Close()
                    Return True
                Loop
            Else
                sPartcode = Nothing
                myReader.Close()
                myConnection.Close()
                Return False
            End If
            myReader.Close()
            myConnection.Close()

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reads the undelivered row with the lowest csn_no, across all part types, into topCSN and
    ''' topPrepare.
    ''' </summary>
    Private Function getTopOne() As Boolean
        Try
            Dim myConnection As SqlConnection = New SqlConnection
            myConnection.ConnectionString = Connect.ConnectionString
            myConnection.Open()
            Dim strSQL As String = "SELECT TOP 1 * FROM TB_eDIS_JIS " & " WHERE delivery_status=0 order by csn_no asc"
            Dim cmdRender As SqlCommand = New SqlCommand(strSQL, myConnection)
            Dim myReader As SqlDataReader
            myReader = cmdRender.ExecuteReader
            If myReader.HasRows = True Then
                Do While myReader.Read()
                    topCSN = myReader("csn_no").ToString
                    topPrepare = myReader("prepare_status").ToString
                    myReader.Close()
                    myConnection.Close()
                Loop
                getTopOne = True
            Else
                myReader.Close()
                myConnection.Close()
                getTopOne = False
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Stops the grid refresh timer when the form closes.
    ''' </summary>
    Private Sub XtraForm4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
    End Sub

    '// ของ LOAD GRID โดยใช้ DATATABLE และ ตั้งชื่อ คอลัมน์ ใหม่
    Private Function GetTable() As DataTable
        ' Builds the grid's DataTable from every console sheet not yet delivered, ordered by
        ' startcsn, with minutes waiting, a status text and the serial for prepared rows. It also
        ' has a side effect: when the first listed sheet is prepared, it delivers the consecutive
        ' run of prepared sheets in the database. Those rows are already in the returned table and
        ' drop out on the next reload.
        Dim myDt As New DataSet("AddPubs")
        Dim myCounts As Integer = Nothing
        Dim myTable As DataTable = myDt.Tables("TB_SEQ")

        myTable = New DataTable
        ' Column order must match the values passed to Rows.Add below, and the names are the keys
        ' used by Timer1_Tick and the style handlers.
        myTable.Columns.Add("sheetno", GetType(String))
        myTable.Columns.Add("startcsn", GetType(String))
        myTable.Columns.Add("model", GetType(String))
        myTable.Columns.Add("bgcolor", GetType(String))
        myTable.Columns.Add("partno", GetType(String))
        myTable.Columns.Add("reqarrivetime", GetType(String))
        myTable.Columns.Add("timediff", GetType(String))
        myTable.Columns.Add("csn_no", GetType(String))
        myTable.Columns.Add("prepare", GetType(Boolean))
        myTable.Columns.Add("status", GetType(String))
        myTable.Columns.Add("barcode", GetType(String))

        Dim myCn As New SqlConnection(Connect.ConnectionString)
        myCn.Open()

        ' delivery_status<>1 keeps only pending rows, so the minute count below is computed for
        ' each of them and myCounts ends up equal to the number of rows listed.
        Dim myCm As New SqlDataAdapter("SELECT id,delivery_status,sheetno,startcsn,model,bgcolor,partno,reqarrivetime,date_sys,barcode,csn_no,prepare_status,barcode FROM TB_eDIS_JIS where parttype='CONSOLE' and delivery_status<>1 order by startcsn ASC", myCn)
        Dim myDs As New DataSet("Pubs")
        myCm.FillSchema(myDs, SchemaType.Source, "TB_SEQ")
        myCm.Fill(myDs, "TB_SEQ")
        myCn.Close()

        Dim myTbl As DataTable = myDs.Tables("TB_SEQ")

        Dim firstRowPrepared As Boolean

        Dim nRec As Integer = 0
        For Each myRow As DataRow In myTbl.Rows
            nRec += 1
            If nRec = 1 Then
                ' Only the first row by startcsn decides whether the auto-delivery pass at the end
                ' runs; with no rows the flag stays False.
                firstRowPrepared = myRow("prepare_status")
            End If

            Dim diff As Object
            If myRow("delivery_status") = False Then
                myCounts += 1
                ' Whole minutes from date_sys to now. For example, date_sys 08:00 with the clock
                ' at 09:35 gives 95, which RowCellStyle colors red.
                diff = DateDiff(DateInterval.Minute, CDate(myRow("date_sys")), System.DateTime.Now)
            Else
                diff = ""
            End If

            Dim status As String
            Dim preparedBarcode As String
            ' Prepared rows get a status text and show their stored serial; other rows leave both
            ' empty.
            If myRow("prepare_status") = True Then
                status = "เตรียมส่ง"
                preparedBarcode = myRow("barcode")
            Else
                status = Nothing
                preparedBarcode = Nothing
            End If

            myTable.Rows.Add(myRow("sheetno"), myRow("startcsn"), myRow("model"), myRow("bgcolor"), myRow("partno"), myRow("reqarrivetime"), diff, myRow("csn_no"), myRow("prepare_status"), status, preparedBarcode)
        Next myRow

        ' The pending-sheet count is shown in lbCountStock.
        lbCountStock.Text = myCounts

        myCounts = Nothing

        ' Auto-delivery pass: when the head of the queue is itself prepared, all prepared console
        ' sheets are walked by csn_no from the lowest. Each one that continues an unbroken run is
        ' marked delivered; for example, prepared 210, 211 and 213 delivers 210 and 211 and stops
        ' at 213.
        If firstRowPrepared = True Then
            Dim conItem As New SqlConnection(Connect.ConnectionString)
            conItem.Open()
            Dim adapterItem As New SqlDataAdapter("SELECT * FROM TB_eDIS_JIS WHERE prepare_status=1 and parttype='CONSOLE' order by csn_no asc ", conItem)
            Dim DaSetItem As New DataSet("Pubs2")

            adapterItem.FillSchema(DaSetItem, SchemaType.Source, "TB_SEQ2")
            adapterItem.Fill(DaSetItem, "TB_SEQ2")
            conItem.Close()

            Dim MyTable2 As DataTable = DaSetItem.Tables("TB_SEQ2")

            Dim RowSeq As Integer = 0
            Dim expectedCsn As Integer

            For Each myRow2 As DataRow In MyTable2.Rows
                RowSeq = RowSeq + 1
                If RowSeq = 1 Then

                    ' The first prepared row sets the starting number, so it matches itself and is
                    ' delivered.
                    expectedCsn = myRow2("csn_no")
                Else

                    expectedCsn = expectedCsn + 1

                End If

                If myRow2("csn_no") = expectedCsn Then

                    Dim myConnectionxx As SqlConnection = New SqlConnection
                    myConnectionxx.ConnectionString = Connect.ConnectionString
                    myConnectionxx.Open()
                    ' Applies the same status change as the chain loop in txtPartNo_KeyPress.
                    Dim strSQLxx As String = "UPDATE TB_eDIS_JIS SET delivery_status=1,prepare_status=0,delivery_date=GETDATE() WHERE csn_no=@csn_no and parttype='CONSOLE'"
                    Dim cmdRenderxx As SqlCommand = New SqlCommand(strSQLxx, myConnectionxx)
                    cmdRenderxx.Parameters.AddWithValue("@csn_no", myRow2("csn_no"))
                    cmdRenderxx.ExecuteNonQuery()
                    myConnectionxx.Close()

                Else
                    Exit For
                End If
            Next myRow2
        End If

        Return myTable
    End Function

End Class
