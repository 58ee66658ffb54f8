' Loads one worksheet of a chosen Excel workbook into a grid through OLE DB, then writes each of
' its JIS-EP rows to the TB_eDIS_JIS table in SQL Server. Opening a file first launches it in its
' associated application and waits for that process to exit, then fills the sheet list and reads
' the first sheet with columns named F1 to F11. Import relies on the grid as that load leaves it:
' row 0 must be a header line whose first cell is PLANT. For each data row, getPartMaster fills
' the form's Temp fields from TB_eDIS_MASTER, and getSheetNo chooses between an update and an
' insert, both of which read those fields.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSplashScreen
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class XtraForm51
    ''' <summary>
    ''' Set by getPartMaster for the row being imported and read by the update or insert that
    ''' follows it.
    ''' </summary>
    Dim TempFontColor As String
    Dim TempBgColor As String
    Dim TempModel As String

    ''' <summary>
    ''' Master part number and detail of the current row; sbImport_Click clears both after each row.
    ''' </summary>
    Dim TempMasterPartNo As String
    Dim TempMasterPartName As String
    Dim TempPartType As String


    ''' <summary>
    ''' Copies each grid view toggle from the matching checked item on frmMain, so the grid opens
    ''' with the settings the main form currently has.
    ''' </summary>
    Private Sub XtraForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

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

    End Sub

    ''' <summary>
    ''' Walks every running process and kills the first whose Id matches; if none matches, nothing
    ''' happens.
    ''' </summary>
    Public Sub KillProcess(ByVal pid As Integer)

        Dim proc() As System.Diagnostics.Process

        proc = System.Diagnostics.Process.GetProcesses()

        For Each p As System.Diagnostics.Process In proc
            If p.Id = pid Then
                p.Kill()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the sheet list first, because both sheet-name readers append to it rather than
    ''' replace it.
    ''' </summary>
    Private Sub sbOpen_Click(sender As Object, e As EventArgs) Handles sbOpen.Click
        Me.ComboBox1.Text = ""
        Me.ComboBox1.Properties.Items.Clear()

        Try
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The filter is assigned after ShowDialog has returned, so it takes effect the
                ' next time the dialog opens.
                OpenFileDialog1.Filter = "Excel XLS (*.xls)|*.xls|Excel XLSX (*.xlsx)|*.xlsx"
                OpenFileDialog1.RestoreDirectory = True

                Dim fileName As String
                fileName = OpenFileDialog1.FileName.ToUpper()

                Dim xcsb As New OleDbConnectionStringBuilder
                xcsb.DataSource = fileName

                Dim FileNameOrg As String
                FileNameOrg = IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
                Me.Textbox1.Text = OpenFileDialog1.FileName

                Try
                    ' Blocks until the launched application exits. Process.Start returns Nothing
                    ' when no new process is started; the exception that follows, like any start
                    ' failure, is swallowed, and loading goes on at once.
                    Dim myProcess As Process = System.Diagnostics.Process.Start(OpenFileDialog1.FileName)
                    myProcess.WaitForExit()
                    myProcess.Close()
                Catch ex As Exception
                End Try
                Dim str As String
                str = OpenFileDialog1.FileName.ToUpper()
                ' The path was upper-cased, so .xlsx in any letter case goes through ACE and every
                ' other extension through Jet.
                If IO.Path.GetExtension(str) = ".XLSX" Then
                    GetExcelSheetNamesXLSX(Me.Textbox1.Text)
                Else
                    GetExcelSheetNamesXLS(Me.Textbox1.Text)
                End If
                ' Picks the first name the schema listed; the query below reads whichever sheet
                ' ComboBox1 then shows.
                Me.ComboBox1.SelectedIndex = 0
                ' Dropping the old columns lets the grid build new ones from the table it is about
                ' to receive.
                Cleargrid()

                Try
                    Dim xcsb2 As New OleDbConnectionStringBuilder
                    xcsb2.DataSource = str
                    Dim sheetsel As String
                    sheetsel = ComboBox1.Text
                    If IO.Path.GetExtension(str) = ".XLSX" Then
                        xcsb2.Provider = "Microsoft.ACE.OLEDB.12.0"
                        ' HDR=NO makes the provider name the columns F1, F2 and so on and return
                        ' the header line as data; IMEX=1 reads mixed-type columns as text.
                        xcsb2.Add("Extended Properties", "Excel 12.0;HDR=NO;IMEX=1")
                    Else
                        xcsb2.Provider = "Microsoft.Jet.OLEDB.4.0"
                        xcsb2.Add("Extended Properties", "Excel 8.0;HDR=NO;IMEX=1")
                    End If
                    Using cn = New OleDbConnection() With {.ConnectionString = xcsb2.ConnectionString}
                        ' Only rows with a first cell and an F5 of PULL_CODE or JIS-EP reach the
                        ' grid. PULL_CODE lets a header line through, and the import then expects
                        ' it as row 0 with PLANT in F1.
                        Dim cmd = New OleDbCommand() With {
                            .CommandText = "SELECT F1,F2,F3,F4,F5,F6,F7,F8,F9,F10,F11 FROM [" & sheetsel & "] WHERE F1 IS NOT NULL AND F5 IN('PULL_CODE','JIS-EP')",
                            .Connection = cn
                        }
                        cn.Open()

                        Dim dt As DataTable = New DataTable()
                        dt.Load(cmd.ExecuteReader())


                        Me.GridControl1.DataSource = dt
                        ' Counts rows in the first column; the footer shows it only when
                        ' ShowFooter is on.
                        Me.GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count


                    End Using
                    Me.GridView1.BestFitColumns()


                Catch em As Exception
                    XtraMessageBox.Show(em.Message.ToString)
                    ' An empty grid makes the import's DataRowCount check fail, so it reports
                    ' Format Error instead of writing anything.
                    Me.GridControl1.DataSource = Nothing
                End Try

            Else
                Me.Textbox1.Text = ""
                Me.Textbox1.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' BeginUpdate defers redrawing while columns and source are cleared; Finally runs EndUpdate
    ''' even if clearing throws, so the grid does not stay frozen.
    ''' </summary>
    Private Sub Cleargrid()
        Me.GridControl1.BeginUpdate()
        Try
            Me.GridView1.Columns.Clear()
            Me.GridControl1.DataSource = Nothing
        Finally
            Me.GridControl1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Reads worksheet names from the OLE DB table schema. Excel providers report sheet names with
    ''' a trailing $ and put names that contain spaces in single quotes, so the stored text is the
    ''' form that must go inside the query's brackets.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLSX(fileName As String)
        Dim strConn As String
        ' HDR only matters for the schema read here; the data query builds its own connection
        ' string.
        strConn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties=""Excel 12.0 Xml;HDR=YES"";"

        Dim cnn As OleDbConnection
        cnn = New OleDbConnection(strConn)
        cnn.Open()
        Dim dt As DataTable
        dt = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

        Dim tables As List(Of String)
        tables = New List(Of String)

        For Each row As DataRow In dt.Rows
            tables.Add(row("TABLE_NAME").ToString())
        Next

        For Each tbl As String In tables
            ComboBox1.Properties.Items.Add(tbl)
        Next

        cnn.Close()

    End Sub

    ''' <summary>
    ''' Same as the .xlsx reader but through the Jet provider for .xls files.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLS(fileName As String)
        Dim strConn As String
        strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=YES"";"

        Dim cnn As OleDbConnection
        cnn = New OleDbConnection(strConn)
        cnn.Open()
        Dim dt As DataTable
        dt = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

        Dim tables As List(Of String)
        tables = New List(Of String)

        For Each row As DataRow In dt.Rows
            tables.Add(row("TABLE_NAME").ToString())
        Next

        For Each tbl As String In tables

            ComboBox1.Properties.Items.Add(tbl)
        Next

        cnn.Close()

    End Sub

    Private Sub sbImport_Click(sender As Object, e As EventArgs) Handles sbImport.Click
        ' Import is refused whenever the main form's connect button caption reads Offline.
        If frmMain.btConnect.Caption = "Offline" Then
            XtraMessageBox.Show("Disconnect To Server!")
            Exit Sub
        End If

        Try
            ' DataRowCount > 0 keeps row 0 from being read on an empty grid; row 0 must be the
            ' header line with PLANT in F1.
            If Me.GridView1.DataRowCount > 0 AndAlso Me.GridView1.GetRowCellValue(0, "F1").ToString.ToUpper = "PLANT" Then

                Dim pullCodeMismatchCount As Int16 = 0
                ' Every row after the header must carry exactly JIS-EP in F5. A second PULL_CODE
                ' line also counts as a mismatch, and any mismatch stops the import before
                ' anything is written.
                For jx = 1 To GridView1.RowCount - 1
                    Dim tempCheckPullCode As String = Me.GridView1.GetRowCellValue(jx, "F5").ToString
                    If tempCheckPullCode = "JIS-EP" Then

                    Else
                        pullCodeMismatchCount += 1
                    End If
                Next

                If pullCodeMismatchCount <> 0 Then
                    XtraMessageBox.Show("มี PullCode ไม่ตรงกับ 'JIS-EP' " & vbNewLine & "กรุณาตรวจสอบ")
                    Exit Sub
                End If

                Dim iColumnCount As Integer = Me.GridView1.Columns.Count     'Get the Count of Columns
                Dim FileNameOrg As String
                FileNameOrg = IO.Path.GetFileName(OpenFileDialog1.FileName)

                Dim userDomainName As String = System.Environment.UserDomainName & "\" & System.Environment.UserName

                Dim dbConnection As New SqlConnection
                Dim lines As Integer = 0
                ' The wait form stays up through the loop and is closed either after it or in the
                ' Catch.
                SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
                dbConnection.ConnectionString = Connect.ConnectionString
                dbConnection.Open()


                Dim sheetn As String
                sheetn = Me.ComboBox1.Text.Replace("'", "").Replace("$", "")

                ' Starts at 1 to skip the header. Each row uses its own connection and command,
                ' with no transaction, so an exception partway through leaves the earlier rows in
                ' the database.
                For i As Integer = 1 To Me.GridView1.RowCount - 1

                    Dim tempPlant As String = Me.GridView1.GetRowCellValue(i, "F1").ToString
                    ' Guards against a first cell that comes back as empty text.
                    If tempPlant = "" Then
                        Continue For
                    End If

                    Dim tempCarriers As String = Me.GridView1.GetRowCellValue(i, "F2").ToString
                    Dim tempSheetNo As String = Me.GridView1.GetRowCellValue(i, "F3").ToString
                    Dim tempStatus As String = Me.GridView1.GetRowCellValue(i, "F4").ToString
                    Dim tempPullCode As String = Me.GridView1.GetRowCellValue(i, "F5").ToString
                    Dim tempRackNo As String = Me.GridView1.GetRowCellValue(i, "F6").ToString
                    Dim tempTotalQty As String = Me.GridView1.GetRowCellValue(i, "F7").ToString
                    Dim tempStartCSN As String = Me.GridView1.GetRowCellValue(i, "F8").ToString
                    ' Drops the first two characters of the start CSN and converts the rest, e.g.
                    ' "AB00123" gives "00123" and then 123. Non-numeric text, or a value of two
                    ' characters or fewer, throws here and ends the whole import through the
                    ' Catch.
                    Dim tempCSN_No As Integer = Mid(tempStartCSN, 3, tempStartCSN.Length - 2)
                    Dim tempEndCSN As String = Me.GridView1.GetRowCellValue(i, "F9").ToString
                    Dim tempReqArrivetime As String = Me.GridView1.GetRowCellValue(i, "F10").ToString
                    Dim tempPartFullName As String = Me.GridView1.GetRowCellValue(i, "F11").ToString

                    ' On success this fills the Temp fields that the update or insert below reads.
                    Dim PartMaster As Boolean = getPartMaster(tempPartFullName)
                    If PartMaster = False Then
                        ' i + 1 is the 1-based position of the row in the grid, header included.
                        ' It equals the worksheet row only when the query filtered out nothing
                        ' above it. The row is skipped and the loop continues.
                        XtraMessageBox.Show("Line : " & i + 1 & vbNewLine & tempPartFullName & vbNewLine & "ไม่มีใน Master Part")
                        Continue For
                    End If

                    Dim tempPartNo As String
                    Dim TempMasterPartNo2 As String = TempMasterPartNo & "-"
                    ' Removes the master part number and its dash from the full name, e.g. master
                    ' "ABC" and full name "ABC-123" give "123", which is stored as partname.
                    tempPartNo = tempPartFullName.Replace(TempMasterPartNo2, "")

                    Dim SheetNoAvailable As Boolean
                    ' An existing row is matched on sheet number plus full part name; getSheetNo
                    ' returns False on any error, so a failed lookup leads to an insert.
                    SheetNoAvailable = getSheetNo(tempSheetNo, tempPartFullName)
                    If SheetNoAvailable = True Then
                        Dim cnsql As New SqlConnection
                        Dim com2 As New SqlCommand
                        Dim adp2 As New SqlDataAdapter
                        Dim Ds2 As New DataSet
                        cnsql.ConnectionString = Connect.ConnectionString
                        cnsql.Open()
                        com2.Connection = cnsql
                        ' The WHERE also requires the stored parttype to equal the master's. When
                        ' the row was found but its parttype differs, zero rows change and nothing
                        ' is inserted. csn_no, partno, partname, user_sys and date_sys are never
                        ' changed by an update.
                        Dim str As String = "update TB_eDIS_JIS set plant=@plant,carriers=@carriers,status=@status,pullcode=@pullcode,rackno=@rackno,totalqty=@totalqty,startcsn=@startcsn,endcsn=@endcsn,reqarrivetime=@reqarrivetime,partfullname=@partfullname,update_user=@update_user,update_date =getdate(),model=@model,fontcolor=@fontcolor,bgcolor=@bgcolor where sheetno=@sheetno and partfullname=@partfullname and parttype=@parttype"
                        com2.CommandText = str
                        com2.Parameters.AddWithValue("@plant", tempPlant)
                        com2.Parameters.AddWithValue("@carriers", tempCarriers)
                        com2.Parameters.AddWithValue("@status", tempStatus)
                        com2.Parameters.AddWithValue("@pullcode", tempPullCode)
                        com2.Parameters.AddWithValue("@rackno", tempRackNo)
                        com2.Parameters.AddWithValue("@totalqty", tempTotalQty)
                        com2.Parameters.AddWithValue("@startcsn", tempStartCSN)
                        com2.Parameters.AddWithValue("@endcsn", tempEndCSN)
                        com2.Parameters.AddWithValue("@reqarrivetime", tempReqArrivetime)
                        com2.Parameters.AddWithValue("@partfullname", tempPartFullName)
                        ' If(x, "") keeps a Nothing value from becoming a parameter that SqlClient
                        ' reports as not supplied.
                        com2.Parameters.AddWithValue("@update_user", If(Connect.userLogIn, ""))
                        com2.Parameters.AddWithValue("@model", If(TempModel, ""))
                        com2.Parameters.AddWithValue("@fontcolor", If(TempFontColor, ""))
                        com2.Parameters.AddWithValue("@bgcolor", If(TempBgColor, ""))
                        com2.Parameters.AddWithValue("@sheetno", tempSheetNo)
                        com2.Parameters.AddWithValue("@parttype", If(TempPartType, ""))
                        com2.ExecuteNonQuery()
                        cnsql.Close()
                    Else
                        Dim cnsql As New SqlConnection
                        Dim com2 As New SqlCommand
                        Dim adp2 As New SqlDataAdapter
                        Dim Ds2 As New DataSet
                        cnsql.ConnectionString = Connect.ConnectionString
                        cnsql.Open()
                        com2.Connection = cnsql
                        ' Only an insert records csn_no, the master part number, the stripped part
                        ' name, the creating user and the server time.
                        Dim str As String = "insert into TB_eDIS_JIS (plant,carriers,sheetno,status,pullcode,rackno,totalqty,startcsn,csn_no,endcsn,reqarrivetime,partfullname,partno,partname,model,fontcolor,bgcolor,user_sys,date_sys,parttype) values (@plant,@carriers,@sheetno,@status,@pullcode,@rackno,@totalqty,@startcsn,@csn_no,@endcsn,@reqarrivetime,@partfullname,@partno,@partname,@model,@fontcolor,@bgcolor,@user_sys,getdate(),@parttype)"

                        com2.CommandText = str
                        com2.Parameters.AddWithValue("@plant", tempPlant)
                        com2.Parameters.AddWithValue("@carriers", tempCarriers)
                        com2.Parameters.AddWithValue("@sheetno", tempSheetNo)
                        com2.Parameters.AddWithValue("@status", tempStatus)
                        com2.Parameters.AddWithValue("@pullcode", tempPullCode)
                        com2.Parameters.AddWithValue("@rackno", tempRackNo)
                        com2.Parameters.AddWithValue("@totalqty", tempTotalQty)
                        com2.Parameters.AddWithValue("@startcsn", tempStartCSN)
                        com2.Parameters.AddWithValue("@csn_no", CStr(tempCSN_No))
                        com2.Parameters.AddWithValue("@endcsn", tempEndCSN)
                        com2.Parameters.AddWithValue("@reqarrivetime", tempReqArrivetime)
                        com2.Parameters.AddWithValue("@partfullname", tempPartFullName)
                        com2.Parameters.AddWithValue("@partno", If(TempMasterPartNo, ""))
                        com2.Parameters.AddWithValue("@partname", tempPartNo)
                        com2.Parameters.AddWithValue("@model", If(TempModel, ""))
                        com2.Parameters.AddWithValue("@fontcolor", If(TempFontColor, ""))
                        com2.Parameters.AddWithValue("@bgcolor", If(TempBgColor, ""))
                        com2.Parameters.AddWithValue("@user_sys", If(Connect.userLogIn, ""))
                        com2.Parameters.AddWithValue("@parttype", If(TempPartType, ""))
                        com2.ExecuteNonQuery()
                        cnsql.Close()

                    End If

                    ' Progress counts data rows, e.g. RowCount 11 gives 10 data rows, so i = 5
                    ' shows 50%. With only a header row the loop never runs, so the divisor is
                    ' never zero here.
                    Dim position As Integer = CInt((i * 100) / (Me.GridView1.RowCount - 1))

                    Dim percentage = Math.Round(CDec(position), 2, MidpointRounding.AwayFromZero)
                    SplashScreenManager.Default.SetWaitFormDescription([percentage].ToString() & "%")


                    ' The other Temp fields keep their values, but getPartMaster overwrites all of
                    ' them before the next row uses them.
                    TempMasterPartNo = Nothing
                    TempMasterPartName = Nothing
                    Threading.Thread.Sleep(2)
                Next
                ' Closes the shared connection held by Connect; each row's own connection was
                ' already closed after its statement.
                Connect.Connection.Close()

                SplashScreenManager.CloseForm(False) '--- Call this to close the Splash Screen.

                ' Shown even when rows were skipped for a missing master part, after their own
                ' messages.
                XtraMessageBox.Show("Import Success..")

            Else
                XtraMessageBox.Show("Format Error!", "Error")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)

            ' Any error, including the CSN conversion, lands here; rows written before it stay
            ' written.
            SplashScreenManager.CloseForm(False) '--- Call this to close the Splash Screen.
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one TB_eDIS_JIS row matches the sheet number and full part name.
    ''' Returns False when none matches or when any step throws.
    ''' </summary>
    Private Function getSheetNo(ByVal sheetno As String, ByVal partno As String) As Boolean
        Try
            Dim conData As New SqlConnection
            conData.ConnectionString = Connect.ConnectionString
            conData.Open()

            Dim sql As String = "select * from TB_eDIS_JIS where  sheetno=@sheetno and partfullname=@partfullname"
            Dim cmd As SqlCommand = New SqlCommand(sql, conData)
            cmd.Parameters.AddWithValue("@sheetno", If(sheetno, ""))
            cmd.Parameters.AddWithValue("@partfullname", If(partno, ""))
            Dim rd As SqlDataReader
            rd = cmd.ExecuteReader
            If rd.HasRows Then
                While rd.Read
                    conData.Close()
                    Return True
                End While
            Else
                conData.Close()
                Return False
            End If
            rd.Close()
            conData.Close()
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks the JIS part name up in TB_eDIS_MASTER and loads the first matching row into the form
    ''' fields. If no row matches, all six fields are set to Nothing. A DBNull in any copied column
    ''' makes its assignment throw, which returns False, so the part is then reported as missing
    ''' from the master.
    ''' </summary>
    Private Function getPartMaster(ByVal partjis As String) As Boolean
        Try
            Dim conData As New SqlConnection
            conData.ConnectionString = Connect.ConnectionString
            conData.Open()

            Dim sql As String = "select * from TB_eDIS_MASTER where  partjis=@partjis"
            Dim cmd As SqlCommand = New SqlCommand(sql, conData)
            cmd.Parameters.AddWithValue("@partjis", If(partjis, ""))
            Dim rd As SqlDataReader
            rd = cmd.ExecuteReader
            If rd.HasRows Then
                While rd.Read
                    TempMasterPartNo = rd("partno")
                    TempMasterPartName = rd("detail")
                    TempFontColor = rd("fontcolor")
                    TempBgColor = rd("bgcolor")
                    TempModel = rd("model")
                    TempPartType = rd("parttype")

                    conData.Close()
                    Return True
                End While
            Else
                TempMasterPartNo = Nothing
                TempMasterPartName = Nothing
                TempFontColor = Nothing
                TempBgColor = Nothing
                TempModel = Nothing
                TempPartType = Nothing
                conData.Close()
                Return False
            End If
            rd.Close()
            conData.Close()

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resets the grid, the path box and the sheet list; the next import then fails its header
    ''' check until a file is opened again.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Cleargrid()
        Me.Textbox1.Text = Nothing
        Me.ComboBox1.Properties.Items.Clear()
    End Sub
End Class
