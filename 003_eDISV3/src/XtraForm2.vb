' Loads one worksheet of an Excel workbook into a DevExpress grid and writes its rows into the SQL
' Server table TB_eDIS_JIS. Opening a file first launches it with its associated program and waits
' for that process to end. It then lists the sheet names through the OLE DB schema and reads
' columns F1 to F11 of the first sheet into a DataTable bound to the grid. Import checks that grid
' row 0 is the "PLANT" header, then hands each later row to getPartMaster. getPartMaster reads
' TB_eDIS_MASTER into the Temp fields, and getSheetNo decides whether the row is updated or
' inserted.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen

Public Class XtraForm2
    ''' <summary>
    ''' The Temp fields are shared between getPartMaster, which fills them from the master row, and
    ''' the update or insert that follows in the same call. The import loop resets only
    ''' TempMasterPartNo and TempMasterPartName after each row it handles.
    ''' </summary>
    Dim TempFontColor As String
    Dim TempBgColor As String
    Dim TempModel As String
    Dim TempMasterPartNo As String
    Dim TempMasterPartName As String
    Dim TempPartType As String
    Dim TempSourceSheetno As String

    ''' <summary>
    ''' Grid options are copied from frmMain's toggles once, when the form loads, so later changes
    ''' to those toggles are not picked up until the form is opened again.
    ''' </summary>
    Private Sub XtraForm2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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

    End Sub
    ''' <summary>
    ''' Scans every running process and kills the first one whose Id matches. If no process has that
    ''' id, nothing happens.
    ''' </summary>
    Sub KillProcess(pid As Integer)
        Dim MyProcess As System.Diagnostics.Process
        Dim ProcessAry() As System.Diagnostics.Process
        ProcessAry = System.Diagnostics.Process.GetProcesses()

        For Each MyProcess In ProcessAry
            If MyProcess.Id = pid Then
                MyProcess.Kill()
                Exit Sub
            End If
        Next MyProcess
    End Sub
    Private Sub sbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbOpen.Click
        ' Clearing the sheet list first keeps the names of a previously opened workbook out of the
        ' list.
        Me.ComboBox1.Text = ""
        Me.ComboBox1.Properties.Items.Clear()
        Try
            OpenFileDialog1.FileName = ""
            If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

                ' The dialog has already been shown at this point, so this filter only applies the
                ' next time it opens.
                OpenFileDialog1.Filter = "Excel XLS (*.xls)|*.xls|Excel XLSX (*.xlsx)|*.xlsx"
                OpenFileDialog1.RestoreDirectory = True

                Dim FName As String = OpenFileDialog1.FileName.ToUpper
                Dim connBuilder1 As New OleDb.OleDbConnectionStringBuilder()
                connBuilder1.DataSource = FName
                Dim mycombox = System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)

                Textbox1.Text = OpenFileDialog1.FileName
                Try

                    ' The workbook is opened in its associated program, and the UI thread blocks
                    ' until that process exits. Any failure here is swallowed so that loading
                    ' still goes on, including a Nothing result from Process.Start when an
                    ' existing process is reused.
                    Dim proc1 As Process = Process.Start(OpenFileDialog1.FileName)
                    proc1.WaitForExit()
                    proc1.Close()

                Catch ex As Exception

                End Try

                Dim FNameX = OpenFileDialog1.FileName.ToUpper
                ' FNameX is upper-cased, so ".xlsx" in any case selects the ACE path. Every other
                ' extension goes to the Jet path.
                If System.IO.Path.GetExtension(FNameX) = ".XLSX" Then
                    getExcelSheetNamesXLSX(Textbox1.Text)
                Else
                    getExcelSheetNamesXLS(Textbox1.Text)
                End If

                ' The first sheet name the schema returned is selected and read right away. The
                ' user does not choose a sheet first.
                Me.ComboBox1.SelectedIndex = 0
                Cleargrid()
                Try

                    Dim connBuilder As New OleDb.OleDbConnectionStringBuilder()
                    connBuilder.DataSource = FNameX

                    Dim sheetName As String = Me.ComboBox1.Text
                    If System.IO.Path.GetExtension(FNameX) = ".XLSX" Then
                        connBuilder.Provider = "Microsoft.ACE.OLEDB.12.0"
                        ' With HDR=NO the provider names the columns F1, F2 and so on, and treats
                        ' the first row as data, so the header row lands at grid row 0 for the
                        ' import check. IMEX=1 reads mixed-type columns as text. A sheet with
                        ' fewer used columns than F11 makes the query fail and ends in the Catch
                        ' below.
                        connBuilder.Add("Extended Properties", "Excel 12.0;HDR=NO;IMEX=1")
                    Else
                        connBuilder.Provider = "Microsoft.Jet.OLEDB.4.0"
                        connBuilder.Add("Extended Properties", "Excel 8.0;HDR=NO;IMEX=1")
                    End If
                    Dim connection As New OleDb.OleDbConnection()
                    connection.ConnectionString = connBuilder.ConnectionString

                    ' Using closes the connection even when the reader or Load throws.
                    Using conn As OleDb.OleDbConnection = connection

                        Dim cmd As New OleDb.OleDbCommand()
                        cmd.CommandText = "SELECT F1,F2,F3,F4,F5,F6,F7,F8,F9,F10,F11 FROM [" & sheetName & "] "
                        cmd.Connection = conn

                        conn.Open()
                        Dim dt As New DataTable()

                        dt.Load(cmd.ExecuteReader())
                        Me.GridControl1.DataSource = dt
                        Dim column As DevExpress.XtraGrid.Columns.GridColumn = Me.GridView1.Columns(0)
                        ' A count summary on the first column shows the row count in the footer
                        ' when ShowFooter is on.
                        column.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                    End Using
                    Me.GridView1.BestFitColumns()

                Catch ex As Exception
                    ' A failed read leaves the grid empty rather than showing data from the
                    ' previous file.
                    XtraMessageBox.Show(ex.Message.ToString())
                    GridControl1.DataSource = Nothing
                    Exit Sub
                End Try

            Else
                Me.Textbox1.Text = ""
                Me.Textbox1.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Columns are cleared along with the data source so that the grid builds its columns from the
    ''' next DataTable. EndUpdate sits in Finally so the grid is never left locked if clearing
    ''' throws.
    ''' </summary>
    Private Sub Cleargrid()
        gridControl1.BeginUpdate()
        Try
            Me.GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            gridControl1.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' The schema table lists each worksheet as TABLE_NAME, for example Sheet1$, and that name is
    ''' used unchanged in the FROM clause of sbOpen_Click. HDR=YES has no effect on the schema
    ''' query.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLSX(ByVal fileName As String)
        Dim connectionString As String = "Provider=Microsoft.ACE.OLEDB.12.0" & _
                    ";Data Source=" & fileName & _
                    ";Extended Properties=""Excel 12.0 Xml;HDR=YES"";"
        Dim objConn As New OleDb.OleDbConnection(connectionString)

        'Open connection Excel file
        objConn.Open()

        ' Get the data table containg the schema
        Dim dt As DataTable = objConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)

        ' Initialize a list of sheet names.
        Dim SheetList As New List(Of String)()

        ' Add the sheet name to the list.
        For Each dr As DataRow In dt.Rows
            SheetList.Add(dr("TABLE_NAME").ToString())

        Next
        For Each sheetName As String In SheetList
            ComboBox1.Properties.Items.Add(sheetName)
        Next
        ' Close connection.
        objConn.Close()
    End Sub
    ''' <summary>
    ''' Same as GetExcelSheetNamesXLSX, but it uses the Jet provider and Excel 8.0 for .xls files.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLS(ByVal fileName As String)
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0" & _
                    ";Data Source=" & fileName & _
                    ";Extended Properties=""Excel 8.0;HDR=YES"";"
        Dim objConn As New OleDb.OleDbConnection(connectionString)

        ' Open connection Excel file
        objConn.Open()

        ' Get the data table containg the schema
        Dim dt As DataTable = objConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)

        ' Initialize a list of sheet names.
        Dim SheetList As New List(Of String)()
        ' Add the sheet name to the list.
        For Each dr As DataRow In dt.Rows
            SheetList.Add(dr("TABLE_NAME").ToString())

        Next

        For Each sheetName As String In SheetList
            ComboBox1.Properties.Items.Add(sheetName)
        Next
        ' Close connection.
        objConn.Close()

    End Sub
    Private Sub sbImport_Click(sender As Object, e As EventArgs) Handles sbImport.Click
        ' The online state is read from the caption text of frmMain's connect button.
        If frmMain.btConnect.Caption = "Offline" Then
            XtraMessageBox.Show("Disconnect To Server!")
        Else

            Try

                ' Row 0 must hold "PLANT" in F1, compared case-insensitively. Otherwise nothing is
                ' written and "Format Error!" is shown.
                If (Me.GridView1.DataRowCount > 0 AndAlso GridView1.GetRowCellValue(0, "F1").ToString.ToUpper = "PLANT") Then
                    Dim columnCount As Integer = Me.GridView1.Columns.Count

                    Dim FNAME As String = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                    Dim UserDomain As String = Environment.UserDomainName & "\" & Environment.UserName
                    Dim Connection = New SqlClient.SqlConnection()

                    Dim i As Integer = 0
                    SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)


                    Connection.ConnectionString = Connect.ConnectionString
                    Connection.Open()
                    Dim SheetNo As String = Me.ComboBox1.Text.Replace("'", "").Replace("$", "")
                    ' Starting at 1 skips the header row. Rows with an empty F1 are passed over
                    ' without a message.
                    For i = 1 To Me.GridView1.RowCount - 1

                        Dim F1 As String = GridView1.GetRowCellValue(i, "F1").ToString
                        If F1 = "" Then Continue For


                        Dim F2 As String = GridView1.GetRowCellValue(i, "F2").ToString ' CARRIER
                        Dim F3 As String = GridView1.GetRowCellValue(i, "F3").ToString ' SHEETNO
                        Dim F4 As String = GridView1.GetRowCellValue(i, "F4").ToString ' STATUS
                        Dim F5 As String = GridView1.GetRowCellValue(i, "F5").ToString ' PULLCODE
                        Dim F6 As String = GridView1.GetRowCellValue(i, "F6").ToString ' Rackno
                        Dim F7 As String = GridView1.GetRowCellValue(i, "F7").ToString ' Totalqty
                        Dim F8 As String = GridView1.GetRowCellValue(i, "F8").ToString ' StartCSN
                        ' Drops the first two characters of StartCSN and converts the rest to
                        ' Integer, for example "AB001234" gives "001234" and then 1234. A
                        ' non-numeric rest, or an F8 shorter than three characters, throws and
                        ' goes to the outer Catch.
                        Dim F8_1 As Integer = Mid(F8, 3, F8.Length - 2)
                        Dim F9 As String = GridView1.GetRowCellValue(i, "F9").ToString ' EndCSN
                        Dim F10 As String = GridView1.GetRowCellValue(i, "F10").ToString ' REQARRIVETIME
                        Dim F11 As String = GridView1.GetRowCellValue(i, "F11").ToString ' PARTNAME_JIS


                        '**** ถ้าไม่มีใน Master PART ให้แจ้ง User 
                        If get_MASTER_PART_JIS(F11) = False Then

                            XtraMessageBox.Show("ไม่มีใน Master Part")
                        Else

                            getPartMaster(F1, F2, F3, F4, F5, F6, F7, F8, F8_1, F9, F10, F11)
                            ' The division gives a Double, which is rounded into the Integer. For
                            ' example, i=1 with RowCount=4 gives 100/3=33.33, stored as 33.
                            ' Rounding to two places then leaves the integer unchanged.
                            Dim percent As Integer = ((i) * 100) / (Me.GridView1.RowCount - 1)
                            SplashScreenManager.Default.SetWaitFormDescription(System.Math.Round(percent, 2, MidpointRounding.AwayFromZero).ToString & "%")
                            TempMasterPartNo = Nothing
                            TempMasterPartName = Nothing
                            Threading.Thread.Sleep(2)
                        End If

                    Next
                    Connect.Connection.Close()
                    ' The success message appears even when some rows were skipped for a missing
                    ' master part.
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Import Success..")
                Else
                    XtraMessageBox.Show("Format Error!", "Error")
                    Exit Sub
                End If

            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString())
                ' Each row is written by its own statement with no transaction, so rows saved
                ' before the error stay in the table.
                SplashScreenManager.CloseForm(False)
            End Try
        End If
    End Sub
    '***************** เช็ค EC Final เพราะ ข้อมูลจะเจอเป็น สีแดง และ สีน้ำเงิน CHECK ว่าเป็นของ EC ไหน
    Private Function getSheetNo(ByVal sheetno As String, ByVal partno As String, ByVal parttype As String) As Boolean
        ' Returns True when TB_eDIS_JIS already has a row for this sheet number, part full name
        ' and part type. A CONSOLE sheet number is converted first, in the same way getPartMaster
        ' converts it before writing, so the lookup matches the stored key. Any exception returns
        ' False, which makes the caller insert.
        Try

            Dim dr As SqlClient.SqlDataReader
            Dim Connection1 = New SqlClient.SqlConnection()
            Connection1.ConnectionString = Connect.ConnectionString
            Connection1.Open()
            Dim selectSql As String
            Dim selectCmd As SqlClient.SqlCommand

            '** เช็คก่อนว่าเป็น Console
            If parttype = "CONSOLE" Then
                '*** ถ้าเป็น console  เช็คและแยก EC
                sheetno = sheetno.Replace("P", "C")
                ' Worked example: "P01-EC0000000125" becomes "C01-EC0000000125". ROW(1)
                ' "EC0000000125" becomes "0000000125", then 125, minus 1 gives 124, padded to
                ' "0000000124", giving "C01-EC0000000124". Every "P" in the string is replaced. A
                ' value with no "-" throws on ROW(1), which returns False.
                Dim ROW As String() = sheetno.Split("-")
                Dim TempX = ROW(1).Replace("EC", "")
                Dim TempScan As Long = TempX - 1
                Dim TempZERO As String = TempScan.ToString("0000000000")
                sheetno = ROW(0) & "-EC" & TempZERO
            Else
                sheetno = sheetno
            End If
            selectSql = "select * from TB_eDIS_JIS where  sheetno=@sheetno and partfullname=@partfullname and parttype=@parttype"
            selectCmd = New SqlClient.SqlCommand(selectSql, Connection1)
            selectCmd.Parameters.AddWithValue("@sheetno", sheetno)
            selectCmd.Parameters.AddWithValue("@partfullname", partno)
            selectCmd.Parameters.AddWithValue("@parttype", parttype)
            dr = selectCmd.ExecuteReader

            ' The first Read is enough, and the method returns True on it.
            If dr.HasRows Then
                While dr.Read
                    dr.Close()
                    Connection1.Close()
                    Return True
                End While
            Else
                dr.Close()
                Connection1.Close()
                Return False
            End If
            dr.Close()
            Connection1.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' An error is passed on to the import, which shows it and stops, as for a bad StartCSN. No
    ''' value is returned.
    ''' </summary>
    Private Function getPartMaster(ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F8_1 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String)
        ' Reads every master row for F11 and copies its values into the Temp fields. For each such
        ' row it then updates or inserts into TB_eDIS_JIS. If no master row matches, nothing is
        ' written.
        Try

            ' When TempMasterPartNo is Nothing, as the import loop leaves it after each handled
            ' row, Temp is "-". PartNo is then F11 with every hyphen removed, for example
            ' "AB-12-C" gives "AB12C".
            Dim Temp As String = TempMasterPartNo & "-"
            Dim PartNo = F11.Replace(Temp, "")

            Dim read_sheetno As Boolean

            Dim dr As SqlClient.SqlDataReader
            Dim Connection1 = New SqlClient.SqlConnection()
            Connection1.ConnectionString = Connect.ConnectionString
            ' The reader keeps this connection busy while it is open, so each write below opens
            ' its own ConnectionX.
            Connection1.Open()
            Dim selectSql As String
            Dim selectCmd As SqlClient.SqlCommand
            selectSql = "select * from TB_eDIS_MASTER where  partjis=@partjis"
            selectCmd = New SqlClient.SqlCommand(selectSql, Connection1)
            selectCmd.Parameters.AddWithValue("@partjis", F11)
            dr = selectCmd.ExecuteReader

            ' If several master rows share the same partjis, each one writes to TB_eDIS_JIS. The
            ' Temp fields end up with the last row's values.
            If dr.HasRows Then
                While dr.Read
                    ' Assigning a NULL master column to these String fields throws, and the Catch
                    ' rethrows it to the import.
                    TempMasterPartNo = dr("partno")
                    TempMasterPartName = dr("detail")
                    TempFontColor = dr("fontcolor")
                    TempBgColor = dr("bgcolor")
                    TempModel = dr("model")
                    TempPartType = dr("parttype")
                    ' Keeps the sheet number as it appears in the file, before any CONSOLE
                    ' rewrite. Only the insert stores it, in sheetno_source.
                    TempSourceSheetno = F3


                    ' The unconverted F3 is passed because getSheetNo applies the CONSOLE
                    ' conversion itself. Its lookup key therefore equals the F3 written below.
                    If getSheetNo(F3, F11, TempPartType) = True Then
                        If TempPartType = "CONSOLE" Then
                            '*** ถ้าเป็น console  เช็คและแยก EC
                            F3 = F3.Replace("P", "C")
                            Dim ROW As String() = F3.Split("-")
                            Dim TempX = ROW(1).Replace("EC", "")
                            Dim TempScan As Long = TempX - 1
                            Dim TempZERO As String = TempScan.ToString("0000000000")
                            F3 = ROW(0) & "-EC" & TempZERO
                            ' For CONSOLE parts, every "P" in the pull code also becomes "C".
                            F5 = F5.Replace("P", "C")
                        Else
                            F3 = F3
                            F5 = F5
                        End If

                        Dim ConnectionX = New SqlClient.SqlConnection()
                        Dim CmdFirst As New SqlClient.SqlCommand()
                        ConnectionX.ConnectionString = Connect.ConnectionString
                        ConnectionX.Open()
                        CmdFirst.Connection = ConnectionX
                        Dim updateSql As String
                        ' The update matches on the converted sheet number, part full name and
                        ' part type. It leaves partno, partname, csn_no, sheetno_source and
                        ' user_sys as they were, and only stamps update_user and the server's
                        ' getdate().
                        updateSql = "update TB_eDIS_JIS set plant=@plant,carriers=@carriers,status=@status,pullcode=@pullcode,rackno=@rackno,totalqty=@totalqty,startcsn=@startcsn,endcsn=@endcsn,reqarrivetime=@reqarrivetime,partfullname=@partfullname,update_user=@update_user,update_date =getdate(),model=@model,fontcolor=@fontcolor,bgcolor=@bgcolor where sheetno=@sheetno and partfullname=@partfullname and parttype=@parttype"
                        CmdFirst.CommandText = updateSql
                        CmdFirst.Parameters.AddWithValue("@plant", F1)
                        CmdFirst.Parameters.AddWithValue("@carriers", F2)
                        CmdFirst.Parameters.AddWithValue("@status", F4)
                        CmdFirst.Parameters.AddWithValue("@pullcode", F5)
                        CmdFirst.Parameters.AddWithValue("@rackno", F6)
                        CmdFirst.Parameters.AddWithValue("@totalqty", F7)
                        CmdFirst.Parameters.AddWithValue("@startcsn", F8)
                        CmdFirst.Parameters.AddWithValue("@endcsn", F9)
                        CmdFirst.Parameters.AddWithValue("@reqarrivetime", F10)
                        CmdFirst.Parameters.AddWithValue("@partfullname", F11)
                        ' Appending "" turns a Nothing login into an empty string, so the
                        ' parameter always carries a value.
                        CmdFirst.Parameters.AddWithValue("@update_user", Connect.userLogIn & "")
                        CmdFirst.Parameters.AddWithValue("@model", TempModel)
                        CmdFirst.Parameters.AddWithValue("@fontcolor", TempFontColor)
                        CmdFirst.Parameters.AddWithValue("@bgcolor", TempBgColor)
                        CmdFirst.Parameters.AddWithValue("@sheetno", F3)
                        CmdFirst.Parameters.AddWithValue("@parttype", TempPartType)
                        CmdFirst.ExecuteNonQuery()
                        ConnectionX.Close()
                    Else     '********** Insert  *****************

                        If TempPartType = "CONSOLE" Then
                            '*** ถ้าเป็น console  เช็คและแยก EC
                            F3 = F3.Replace("P", "C")
                            Dim ROW As String() = F3.Split("-")
                            Dim TempX = ROW(1).Replace("EC", "")
                            Dim TempScan As Long = TempX - 1
                            Dim TempZERO As String = TempScan.ToString("0000000000")
                            F3 = ROW(0) & "-EC" & TempZERO
                            F5 = F5.Replace("P", "C")
                        Else
                            F3 = F3
                            F5 = F5
                        End If

                        Dim ConnectionX = New SqlClient.SqlConnection()
                        Dim CmdFirst As New SqlClient.SqlCommand()
                        ConnectionX.ConnectionString = Connect.ConnectionString
                        ConnectionX.Open()
                        CmdFirst.Connection = ConnectionX
                        Dim SQLInsertCN As String
                        ' On insert, csn_no takes the numeric part of StartCSN, partno comes from
                        ' the master, and partname takes PartNo. date_sys is set by the server.
                        SQLInsertCN = "insert into TB_eDIS_JIS (plant,carriers,sheetno,status,pullcode,rackno,totalqty,startcsn,csn_no,endcsn,reqarrivetime,partfullname,partno,partname,model,fontcolor,bgcolor,user_sys,date_sys,parttype,sheetno_source) values (@plant,@carriers,@sheetno,@status,@pullcode,@rackno,@totalqty,@startcsn,@csn_no,@endcsn,@reqarrivetime,@partfullname,@partno,@partname,@model,@fontcolor,@bgcolor,@user_sys,getdate(),@parttype,@sheetno_source)"
                        CmdFirst.CommandText = SQLInsertCN
                        CmdFirst.Parameters.AddWithValue("@plant", F1)
                        CmdFirst.Parameters.AddWithValue("@carriers", F2)
                        CmdFirst.Parameters.AddWithValue("@sheetno", F3)
                        CmdFirst.Parameters.AddWithValue("@status", F4)
                        CmdFirst.Parameters.AddWithValue("@pullcode", F5)
                        CmdFirst.Parameters.AddWithValue("@rackno", F6)
                        CmdFirst.Parameters.AddWithValue("@totalqty", F7)
                        CmdFirst.Parameters.AddWithValue("@startcsn", F8)
                        CmdFirst.Parameters.AddWithValue("@csn_no", F8_1)
                        CmdFirst.Parameters.AddWithValue("@endcsn", F9)
                        CmdFirst.Parameters.AddWithValue("@reqarrivetime", F10)
                        CmdFirst.Parameters.AddWithValue("@partfullname", F11)
                        CmdFirst.Parameters.AddWithValue("@partno", TempMasterPartNo)
                        CmdFirst.Parameters.AddWithValue("@partname", PartNo)
                        CmdFirst.Parameters.AddWithValue("@model", TempModel)
                        CmdFirst.Parameters.AddWithValue("@fontcolor", TempFontColor)
                        CmdFirst.Parameters.AddWithValue("@bgcolor", TempBgColor)
                        CmdFirst.Parameters.AddWithValue("@user_sys", Connect.userLogIn & "")
                        CmdFirst.Parameters.AddWithValue("@parttype", TempPartType)
                        CmdFirst.Parameters.AddWithValue("@sheetno_source", TempSourceSheetno)
                        CmdFirst.ExecuteNonQuery()
                        ConnectionX.Close()

                    End If

                End While

            End If
            dr.Close()
            Connection1.Close()
        Catch ex As Exception
            ' Throw without an argument passes the exception on to sbImport_Click with its stack
            ' intact.
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Clears the grid, the path box and the sheet list, so a new file must be opened before the
    ''' next import.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Cleargrid()
        Textbox1.Text = Nothing
        Me.ComboBox1.Properties.Items.Clear()
    End Sub
    Private Function get_MASTER_PART_JIS(ByVal partjis As String) As Boolean
        Try

            Dim sqlSelect As String = "SELECT * FROM TB_eDIS_MASTER WHERE partjis=@partjis  "

            Using sqlConnection1 As New SqlClient.SqlConnection(Connect.ConnectionString)
                Dim cmd As New SqlClient.SqlCommand
                Dim returnValue As Boolean

                cmd.Connection = sqlConnection1
                cmd.CommandText = sqlSelect
                cmd.Parameters.AddWithValue("@partjis", partjis)

                sqlConnection1.Open()
                ' ExecuteScalar gives the first column of the first matching row, or Nothing when
                ' no row matches, which Convert.ToBoolean turns into False. A match counts as True
                ' only when that first value converts to True, for example a nonzero number.
                returnValue = Convert.ToBoolean(cmd.ExecuteScalar())
                sqlConnection1.Close()
                Return returnValue
            End Using

        Catch ex As Exception
            ' After the message the function ends without a Return, so the import sees False and
            ' reports the part as missing.
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Function

End Class
