' Lets the user pick an Excel workbook, starts that file as a process and waits for it to exit,
' lists its sheets, and loads the first sheet into the grid through OLE DB. Import then checks
' that grid row 0 is the PLANT heading and that every later row has pull code JIS-EC. For each row
' it looks the part up in TB_eDIS_MASTER and then updates or inserts a TB_eDIS_JIS row.
' getPartMaster writes the form-level Temp fields that the import loop reads right after it, so
' each row's lookup must run before that row's SQL is built. Grid display options are copied from
' toggles on frmMain when the form loads.
Imports System.Data.OleDb
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.Utils
Imports DevExpress.XtraSplashScreen
Public Class XtraForm52

    ''' <summary>
    ''' Part master values for the row being imported, set by getPartMaster and read by
    ''' sbImport_Click. After each imported row only TempMasterPartNo and TempMasterPartName are
    ''' reset. The rest keep their values until the next lookup overwrites or clears them.
    ''' </summary>
    Dim TempFontColor, TempBgColor, TempModel, TempMasterPartNo, TempMasterPartName, TempPartType As String

    ''' <summary>
    ''' Each GridView1 display option copies the Checked state of the matching menu toggle on
    ''' frmMain, so the grid opens with the user's chosen layout.
    ''' </summary>
    Private Sub XtraForm52_Load(sender As Object, e As EventArgs) Handles Me.Load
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
    ''' <summary>
    ''' Scans the running processes and kills the first one whose Id equals pid, then returns. If no
    ''' process matches, nothing happens.
    ''' </summary>
    Public Sub KillProcess(ByVal pid As Integer)
        Dim PROCS() As Process = Process.GetProcesses()

        For Each p As Process In PROCS
            If p.Id = pid Then
                p.Kill()

                Return
            End If
        Next p

    End Sub

    ''' <summary>
    ''' The sheet list and combo text are cleared before the dialog opens, so cancelling leaves both
    ''' empty and clears the path box as well.
    ''' </summary>
    Private Sub sbOpen_Click(sender As Object, e As EventArgs) Handles sbOpen.Click
        ComboBox1.Text = ""
        ComboBox1.Properties.Items.Clear()

        Try
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Filter and RestoreDirectory are set only after the dialog has returned, so they
                ' apply from the next time it is shown.
                OpenFileDialog1.Filter = "Excel XLS (*.xls)|*.xls|Excel XLSX (*.xlsx)|*.xlsx"
                OpenFileDialog1.RestoreDirectory = True

                Dim ext As String = OpenFileDialog1.FileName.ToUpper
                Dim oledbConn As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder With {.DataSource = ext}
                Dim fnamehash As String
                fnamehash = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)

                Textbox1.Text = OpenFileDialog1.FileName
                Try
                    Dim myProcess As Process
                    ' Blocks the form until the started process exits. Any exception from starting
                    ' or waiting is caught and ignored, so the sheet list and grid still load.
                    myProcess = Process.Start(OpenFileDialog1.FileName)
                    myProcess.WaitForExit()
                    myProcess.Close()
                Catch ex As Exception

                End Try
                ' The extension is compared in upper case, so ".xlsx" in any casing takes the ACE
                ' provider. Every other extension, including ".xls", goes through Jet.
                Dim fileName As String = OpenFileDialog1.FileName.ToUpper
                Dim fileExtension As String = Path.GetExtension(fileName)

                If fileExtension = ".XLSX" Then
                    GetExcelSheetNamesXLSX(Textbox1.Text)
                Else
                    GetExcelSheetNamesXLS(Textbox1.Text)

                End If
                ' The first name the provider listed becomes the sheet read below through
                ' ComboBox1.Text.
                ComboBox1.SelectedIndex = 0

                ' Old columns are removed so the new table's F1..F11 columns are generated fresh.
                Cleargrid()

                Try
                    Dim oledbConnGrid As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder With {.DataSource = fileName}
                    Dim sheet_name As String
                    sheet_name = ComboBox1.Text

                    If fileExtension = ".XLSX" Then
                        oledbConnGrid.Provider = "Microsoft.ACE.OLEDB.12.0"
                        ' HDR=NO makes the provider name the columns F1..F11 and return the
                        ' heading line as data, which is why import expects row 0 to hold "PLANT".
                        ' IMEX=1 reads mixed-type columns as text.
                        oledbConnGrid.Add("Extended Properties", "Excel 12.0;HDR=NO;IMEX=1")
                    Else
                        oledbConnGrid.Provider = "Microsoft.Jet.OLEDB.4.0"
                        oledbConnGrid.Add("Extended Properties", "Excel 8.0;HDR=NO;IMEX=1")
                    End If

                    Using cnn As OleDbConnection = New OleDbConnection With {.ConnectionString = oledbConnGrid.ConnectionString}
                        ' The heading row survives the WHERE clause only when its F5 reads
                        ' PULL_CODE. Data rows are kept when F5 is JIS-EC. Rows with an empty F1
                        ' are dropped here.
                        Dim cmd As OleDbCommand = New OleDbCommand With {
                                .CommandText = "SELECT F1,F2,F3,F4,F5,F6,F7,F8,F9,F10,F11 FROM [" & sheet_name & "] WHERE F1 IS NOT NULL AND F5 IN('PULL_CODE','JIS-EC')",
                                .Connection = cnn
                            }
                        cnn.Open()

                        Dim table As DataTable = New DataTable
                        table.Load(cmd.ExecuteReader)
                        GridControl1.DataSource = table
                        ' The footer count on the first column includes the heading row, so it is
                        ' one more than the number of data rows.
                        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                    End Using
                    GridView1.BestFitColumns()
                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message.ToString)
                    GridControl1.DataSource = Nothing
                End Try
            Else
                Textbox1.Text = ""
                Textbox1.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' BeginUpdate and EndUpdate suspend grid redraws while the columns and data source are
    ''' removed. EndUpdate sits in Finally, so the grid leaves update mode even if clearing throws.
    ''' </summary>
    Private Sub Cleargrid()

        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the .xlsx file with the ACE provider and reads the Tables schema. It appends each
    ''' TABLE_NAME to ComboBox1 in the order the provider returns them. HDR=YES here does not matter
    ''' because only names are read.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLSX(ByVal fileName As String)
        Dim cnStr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties=""Excel 12.0 Xml;HDR=YES"";"
        Dim cn As New System.Data.OleDb.OleDbConnection(cnStr)
        cn.Open()
        Dim schemaTable As System.Data.DataTable = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
        Dim sheetNames As New List(Of String)
        For Each row As System.Data.DataRow In schemaTable.Rows


            sheetNames.Add(row("TABLE_NAME").ToString())

        Next

        For Each sheetName As String In sheetNames

            ComboBox1.Properties.Items.Add(sheetName)

        Next

        cn.Close()

    End Sub

    ''' <summary>
    ''' Same as the .xlsx variant, but uses the Jet provider and Excel 8.0 for .xls files.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLS(ByVal fileName As String)
        Dim cnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=YES"";"
        Dim cn As New System.Data.OleDb.OleDbConnection(cnStr)
        cn.Open()
        Dim schemaTable As System.Data.DataTable = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
        Dim sheetNames As New List(Of String)
        For Each row As System.Data.DataRow In schemaTable.Rows
            sheetNames.Add(row("TABLE_NAME").ToString())
        Next

        For Each sheetName As String In sheetNames
            ComboBox1.Properties.Items.Add(sheetName)
        Next

        cn.Close()

    End Sub

    ''' <summary>
    ''' Nothing is written while frmMain's connect button caption reads "Offline".
    ''' </summary>
    Private Sub sbImport_Click(sender As Object, e As EventArgs) Handles sbImport.Click
        If frmMain.btConnect.Caption = "Offline" Then
            XtraMessageBox.Show("Disconnect To Server!")
        Else
            Try


                ' DataRowCount is checked first, so reading row 0 cannot run on an empty grid. Any
                ' other first cell gives "Format Error!".
                If (GridView1.DataRowCount > 0) AndAlso (GridView1.GetRowCellValue(0, "F1").ToString.ToUpper = "PLANT") Then
                    Dim chkpullcode As Short = 0
                    ' Starts at 1 to skip the heading row. Any later row whose F5 is not exactly
                    ' JIS-EC, including PULL_CODE, adds one. For example, F5 values JIS-EC,
                    ' JIS-EC, PULL_CODE give a count of 1, and the import stops before any
                    ' database write.
                    For irow As Integer = 1 To GridView1.RowCount - 1


                        Dim Pull_Code As String = GridView1.GetRowCellValue(irow, "F5").ToString

                        If Pull_Code = "JIS-EC" Then
                            chkpullcode = chkpullcode


                        Else
                            chkpullcode = chkpullcode + 1
                        End If

                    Next irow

                    If chkpullcode <> 0 Then
                        XtraMessageBox.Show("มี PullCode ไม่ตรงกับ 'JIS-EC' " & vbNewLine & "กรุณาตรวจสอบ")
                        Exit Sub

                    End If
                    Dim col As Integer = GridView1.Columns.Count
                    Dim filename As String = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                    Dim importBy As String = Environment.UserDomainName & "\" & Environment.UserName
                    Dim sqlCon As New SqlConnection
                    Dim row As Integer = 0

                    ' Shows the wait form whose description is used as the progress readout below.
                    SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)


                    sqlCon.ConnectionString = Connect.ConnectionString
                    sqlCon.Open()
                    Dim pdType As String = ComboBox1.Text.Replace("'", "").Replace("$", "")


                    For row = 1 To GridView1.RowCount - 1

                        Dim plant As String = GridView1.GetRowCellValue(row, "F1").ToString
                        ' Rows whose F1 reads as an empty string are skipped without a message or
                        ' a progress update.
                        If plant = "" Then

                        Else

                            Dim carr As String = GridView1.GetRowCellValue(row, "F2").ToString
                            Dim sheetno As String = GridView1.GetRowCellValue(row, "F3").ToString
                            Dim status As String = GridView1.GetRowCellValue(row, "F4").ToString
                            Dim pullcode As String = GridView1.GetRowCellValue(row, "F5").ToString
                            Dim rackno As String = GridView1.GetRowCellValue(row, "F6").ToString
                            Dim totalqty As String = GridView1.GetRowCellValue(row, "F7").ToString

                            Dim startcsn As String = GridView1.GetRowCellValue(row, "F8").ToString

                            ' Drops the first two characters of F8 and converts the rest to
                            ' Integer. For example, "AB0123" gives "0123", which becomes 123. Text
                            ' that is not numeric, or shorter than two characters, throws. The
                            ' outer Catch then ends the import, and rows already written stay in
                            ' the table.
                            Dim csnNo As Integer = Mid(startcsn, 3, startcsn.Length - 2)

                            Dim endcsn As String = GridView1.GetRowCellValue(row, "F9").ToString

                            Dim reqarrivetime As String = GridView1.GetRowCellValue(row, "F10").ToString

                            Dim partfullname As String = GridView1.GetRowCellValue(row, "F11").ToString


                            ' On a master miss the user is told the 1-based line number (row + 1),
                            ' the row is skipped and the loop continues.
                            If getPartMaster(partfullname) = False Then
                                XtraMessageBox.Show("Line : " & row + 1 & vbNewLine & partfullname & vbNewLine & "ไม่มีใน Master Part")
                            Else
                                ' Removes every "partno-" occurrence from the full name. For
                                ' example, part number "12345" and full name "12345-ABC" give the
                                ' part name "ABC".
                                Dim partno As String = TempMasterPartNo & "-"
                                Dim partname As String = partfullname.Replace(partno, "")


                                ' Chooses update or insert for this row. The UPDATE below is keyed
                                ' on sheetno, partfullname and the master's parttype.
                                If getSheetNo(sheetno, partfullname) = True Then

                                    Dim sqlcon_Edit As New SqlConnection
                                    Dim sqlCmd_Edit As New SqlCommand
                                    Dim sqlAdt_Edit As New SqlDataAdapter
                                    Dim DS_Edit As New DataSet
                                    sqlcon_Edit.ConnectionString = Connect.ConnectionString
                                    sqlcon_Edit.Open()

                                    sqlCmd_Edit.Connection = sqlcon_Edit

                                    ' The UPDATE leaves csn_no, partno, partname, user_sys and
                                    ' date_sys as they are, and stamps update_date with the server
                                    ' clock. Each & "" turns a Nothing value into "" before it
                                    ' reaches AddWithValue.
                                    Dim sqlupdate As String = "" & _
                                   "update TB_eDIS_JIS set plant=@plant,carriers=@carriers,status=@status,pullcode=@pullcode,rackno=@rackno,totalqty=@totalqty,startcsn=@startcsn,endcsn=@endcsn,reqarrivetime=@reqarrivetime,partfullname=@partfullname,update_user=@update_user,update_date =getdate(),model=@model,fontcolor=@fontcolor,bgcolor=@bgcolor where sheetno=@sheetno and partfullname=@partfullname and parttype=@parttype"
                                    sqlCmd_Edit.CommandText = sqlupdate
                                    sqlCmd_Edit.Parameters.AddWithValue("@plant", plant)
                                    sqlCmd_Edit.Parameters.AddWithValue("@carriers", carr)
                                    sqlCmd_Edit.Parameters.AddWithValue("@status", status)
                                    sqlCmd_Edit.Parameters.AddWithValue("@pullcode", pullcode)
                                    sqlCmd_Edit.Parameters.AddWithValue("@rackno", rackno)
                                    sqlCmd_Edit.Parameters.AddWithValue("@totalqty", totalqty)
                                    sqlCmd_Edit.Parameters.AddWithValue("@startcsn", startcsn)
                                    sqlCmd_Edit.Parameters.AddWithValue("@endcsn", endcsn)
                                    sqlCmd_Edit.Parameters.AddWithValue("@reqarrivetime", reqarrivetime)
                                    sqlCmd_Edit.Parameters.AddWithValue("@partfullname", partfullname)
                                    sqlCmd_Edit.Parameters.AddWithValue("@update_user", Connect.userLogIn & "")
                                    sqlCmd_Edit.Parameters.AddWithValue("@model", TempModel & "")
                                    sqlCmd_Edit.Parameters.AddWithValue("@fontcolor", TempFontColor & "")
                                    sqlCmd_Edit.Parameters.AddWithValue("@bgcolor", TempBgColor & "")
                                    sqlCmd_Edit.Parameters.AddWithValue("@sheetno", sheetno)
                                    sqlCmd_Edit.Parameters.AddWithValue("@parttype", TempPartType & "")
                                    sqlCmd_Edit.ExecuteNonQuery()
                                    sqlcon_Edit.Close()

                                Else

                                    Dim sqlcon_New As New SqlConnection
                                    Dim sqlCmd_New As New SqlCommand
                                    Dim sqlAdt_New As New SqlDataAdapter
                                    Dim DS_New As New DataSet
                                    sqlcon_New.ConnectionString = Connect.ConnectionString
                                    sqlcon_New.Open()
                                    sqlCmd_New.Connection = sqlcon_New
                                    ' New rows store csn_no as the text of csnNo and partno from
                                    ' the master lookup. date_sys comes from the server's
                                    ' getdate().
                                    Dim sqlinsert As String = "" & _
                                    "insert into TB_eDIS_JIS (plant,carriers,sheetno,status,pullcode,rackno,totalqty,startcsn,csn_no,endcsn,reqarrivetime,partfullname,partno,partname,model,fontcolor,bgcolor,user_sys,date_sys,parttype) values (@plant,@carriers,@sheetno,@status,@pullcode,@rackno,@totalqty,@startcsn,@csn_no,@endcsn,@reqarrivetime,@partfullname,@partno,@partname,@model,@fontcolor,@bgcolor,@user_sys,getdate(),@parttype)"
                                    sqlCmd_New.CommandText = sqlinsert
                                    sqlCmd_New.Parameters.AddWithValue("@plant", plant)
                                    sqlCmd_New.Parameters.AddWithValue("@carriers", carr)
                                    sqlCmd_New.Parameters.AddWithValue("@sheetno", sheetno)
                                    sqlCmd_New.Parameters.AddWithValue("@status", status)
                                    sqlCmd_New.Parameters.AddWithValue("@pullcode", pullcode)
                                    sqlCmd_New.Parameters.AddWithValue("@rackno", rackno)
                                    sqlCmd_New.Parameters.AddWithValue("@totalqty", totalqty)
                                    sqlCmd_New.Parameters.AddWithValue("@startcsn", startcsn)
                                    sqlCmd_New.Parameters.AddWithValue("@csn_no", CStr(csnNo))
                                    sqlCmd_New.Parameters.AddWithValue("@endcsn", endcsn)
                                    sqlCmd_New.Parameters.AddWithValue("@reqarrivetime", reqarrivetime)
                                    sqlCmd_New.Parameters.AddWithValue("@partfullname", partfullname)
                                    sqlCmd_New.Parameters.AddWithValue("@partno", TempMasterPartNo & "")
                                    sqlCmd_New.Parameters.AddWithValue("@partname", partname)
                                    sqlCmd_New.Parameters.AddWithValue("@model", TempModel & "")
                                    sqlCmd_New.Parameters.AddWithValue("@fontcolor", TempFontColor & "")
                                    sqlCmd_New.Parameters.AddWithValue("@bgcolor", TempBgColor & "")
                                    sqlCmd_New.Parameters.AddWithValue("@user_sys", Connect.userLogIn & "")
                                    sqlCmd_New.Parameters.AddWithValue("@parttype", TempPartType & "")
                                    sqlCmd_New.ExecuteNonQuery()
                                    sqlcon_New.Close()


                                End If

                                ' Progress is the current row over the data-row count, with the
                                ' heading excluded. For example, row 5 of RowCount 11 gives
                                ' 5*100/10 = 50. The result is assigned to Integer, so the later
                                ' Math.Round only formats it.
                                Dim fProgress As Integer = row * 100 / (GridView1.RowCount - 1)
                                SplashScreenManager.Default.SetWaitFormDescription(Math.Round(fProgress, 2, MidpointRounding.AwayFromZero).ToString() + "%")
                                ' Clears the part number and name so they cannot carry into the
                                ' next row's values.
                                TempMasterPartNo = Nothing
                                TempMasterPartName = Nothing
                                ' A short pause per row, giving the wait form time to show the new
                                ' percentage.
                                System.Threading.Thread.Sleep(2)
                            End If
                        End If

                    Next row


                    ' Closes the shared Connect.Connection before the wait form is closed and
                    ' success is reported.
                    Connect.Connection.Close()
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Import Success..")
                Else

                    XtraMessageBox.Show("Format Error!", "Error")


                End If

            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString)
                ' The wait form is closed on the error path too. Each row was written on its own
                ' connection without a transaction, so rows processed before the failure remain.
                SplashScreenManager.CloseForm(False)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Returns True when TB_eDIS_JIS has at least one row with this sheetno and partfullname. It
    ''' returns False when there is none or when any exception occurs, so a database error sends the
    ''' caller down the insert path.
    ''' </summary>
    Private Function getSheetNo(sheetno As String, partfullname As String) As Boolean
        Try
            Using sqlcon As New SqlConnection
                sqlcon.ConnectionString = Connect.ConnectionString
                sqlcon.Open()
                Dim strfindSNo = "select * from TB_eDIS_JIS where  sheetno=@sheetno and partfullname=@partfullname"
                Dim sqlCmdfindSNo = New SqlCommand(strfindSNo, sqlcon)
                sqlCmdfindSNo.Parameters.AddWithValue("@sheetno", sheetno & "")
                sqlCmdfindSNo.Parameters.AddWithValue("@partfullname", partfullname & "")
                Dim dr As SqlDataReader
                dr = sqlCmdfindSNo.ExecuteReader()

                If dr.HasRows Then
                    While dr.Read()
                        Return True '--Sheetno Dup, Update Kub
                    End While
                Else
                    Return False '-- Sheetno not found , add new
                End If

                dr.Close()
                sqlcon.Close()
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first TB_eDIS_MASTER row whose partjis matches fills the Temp fields, and the function
    ''' returns True. No match clears all six fields and returns False. A DBNull column fails the
    ''' String assignment, and the Catch then returns False with the fields set before it still
    ''' holding new values.
    ''' </summary>
    Private Function getPartMaster(partjis As String) As Boolean
        Try
            Using sqlcon As New SqlConnection
                sqlcon.ConnectionString = Connect.ConnectionString
                sqlcon.Open()
                Dim strFindPart = "select * from TB_eDIS_MASTER where  partjis=@partjis"
                Dim sqlCmdFindPart = New SqlCommand(strFindPart, sqlcon)
                sqlCmdFindPart.Parameters.AddWithValue("@partjis", partjis & "")
                Dim dr As SqlDataReader
                dr = sqlCmdFindPart.ExecuteReader()

                If dr.HasRows Then
                    While dr.Read()
                        TempMasterPartNo = dr("partno")
                        TempMasterPartName = dr("detail")
                        TempFontColor = dr("fontcolor")
                        TempBgColor = dr("bgcolor")
                        TempModel = dr("model")
                        TempPartType = dr("parttype")
                        Return True
                    End While
                Else
                    TempMasterPartNo = Nothing
                    TempMasterPartName = Nothing
                    TempFontColor = Nothing
                    TempBgColor = Nothing
                    TempModel = Nothing
                    TempPartType = Nothing
                    Return False
                End If

                dr.Close()
                sqlcon.Close()
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resets the grid, the file path and the sheet list, so a new workbook must be opened before
    ''' the next import.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Cleargrid()
        Textbox1.Text = vbNullString
        ComboBox1.Properties.Items.Clear()

    End Sub

End Class
