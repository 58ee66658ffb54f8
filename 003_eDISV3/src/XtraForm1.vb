' Loads one sheet of an Excel order-plan workbook into a DevExpress grid and writes its quantities
' into TB_eDIS_ORDER_PLAN. Opening a file or picking a sheet lists the workbook's sheets through
' OLE DB, reads the chosen sheet with HDR=NO and rewrites the date headers in row 0 to the
' day-Mon-year form via GenMonth. Import reads row 0 for dates, column 3 for part numbers and
' columns 4 onward for quantities. The en-GB culture set on Load must be in force, because Import
' parses those rewritten headers with Convert.ToDateTime.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Globalization
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports System.Data.OleDb

Public Class XtraForm1
    ''' <summary>
    ''' Hold the partno, detail, fontcolor, bgcolor and model values of the last TB_eDIS_MASTER row
    ''' found by getPartMaster; they are set to Nothing when no row matches.
    ''' </summary>
    Dim TempFontColor As String
    Dim TempBgColor As String
    Dim TempModel As String
    Dim TempMasterPartNo As String
    Dim TempMasterPartName As String
    ''' <summary>
    ''' Bound to GridView1 in the constructor; Import uses it to paint cells red when they do not
    ''' hold a number.
    ''' </summary>
    Private _CellColorHelper As CellColorHelper

    Public Sub New()
        InitializeComponent()
        ' Created after InitializeComponent, because GridView1 does not exist before that call.
        _CellColorHelper = New CellColorHelper(GridView1)
    End Sub

    ''' <summary>
    ''' Copies each grid display toggle from frmMain onto GridView1, so the grid opens with the same
    ''' options the main form has checked.
    ''' </summary>
    Private Sub XtraForm2_Load(sender As Object, e As EventArgs) Handles Me.Load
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
        ' Day-first British parsing is required later: Convert.ToDateTime in Import reads headers
        ' such as "05-Mar-2024" with this culture.
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-GB")
        Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture
    End Sub

    ''' <summary>
    ''' Scans all running processes and kills the first one whose Id equals pid; it does nothing if
    ''' no process has that Id.
    ''' </summary>
    Sub KillProcess(ByVal pid As Integer)
        Dim p As Process()
        p = Process.GetProcesses
        For Each proc As Process In p
            If (proc.Id = pid) Then
                proc.Kill()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets the user pick an .xls or .xlsx file, fills ComboBox1 with its sheet names, loads the
    ''' first sheet into the grid and normalises the date headers; on Cancel it only clears and
    ''' focuses the path box.
    ''' </summary>
    Private Sub sbOpen_Click(sender As Object, e As EventArgs) Handles sbOpen.Click

        ComboBox1.Text = ""
        ComboBox1.Properties.Items.Clear()

        Try
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Excel XLS (*.xls)|*.xls|Excel XLSX (*.xlsx)|*.xlsx"
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim pathfile1 As String
                pathfile1 = OpenFileDialog1.FileName.ToUpper()
                Dim builder As New OleDbConnectionStringBuilder() With {
               .DataSource = pathfile1
             }


                Dim filer As String

                filer = System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)

                Textbox1.Text = OpenFileDialog1.FileName
                Dim pathfile11 As String
                pathfile11 = OpenFileDialog1.FileName.ToUpper()
                ' The upper-cased extension decides the driver: ACE 12.0 for .XLSX, Jet 4.0 for
                ' anything else.
                If (System.IO.Path.GetExtension(pathfile11) = ".XLSX") Then
                    GetExcelSheetNamesXLSX(Textbox1.Text)
                Else
                    GetExcelSheetNamesXLS(Textbox1.Text)
                End If

                ' Selects the first listed sheet so that ComboBox1.Text names the table queried
                ' below; this throws if the workbook listed no sheets, which the outer Catch
                ' reports.
                ComboBox1.SelectedIndex = 0

                ' Drops the old columns so the grid rebuilds its columns from the new sheet's
                ' DataTable.
                Cleargrid()
                Try

                    Dim builder1 As New OleDbConnectionStringBuilder() With {
               .DataSource = pathfile11
             }
                    Dim sheet_name = ComboBox1.Text

                    ' HDR=NO keeps the sheet's first line as data row 0, so the date headers stay
                    ' editable cells; IMEX=1 makes the driver read mixed columns as text.
                    If (System.IO.Path.GetExtension(pathfile11) = ".XLSX") Then
                        builder1.Provider = "Microsoft.ACE.OLEDB.12.0"
                        builder1.Add("Extended Properties", "Excel 12.0;HDR=NO;IMEX=1")
                    Else
                        builder1.Provider = "Microsoft.Jet.OLEDB.4.0"
                        builder1.Add("Extended Properties", "Excel 8.0;HDR=NO;IMEX=1")
                    End If

                    Using connection As New System.Data.OleDb.OleDbConnection With {
                    .ConnectionString = builder1.ConnectionString
                    }

                        Dim command As OleDbCommand = New OleDbCommand With {
                        .CommandText = "SELECT * FROM [" & sheet_name & "] ",
                        .Connection = connection
                        }

                        connection.Open()

                        Dim table As New DataTable()
                        table.Load(command.ExecuteReader())
                        GridControl1.DataSource = table
                        ' Puts a row count in the footer under the first column; it only shows
                        ' when ShowFooter was enabled on Load.
                        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                    End Using
                    ' Columns 4 onward carry one order date each in row 0. Each is split on "-"
                    ' and its month token is swapped for an English abbreviation, e.g.
                    ' "15-03-2024" gives "15", "03", "2024" and is stored as "15-Mar-2024".
                    Try
                        Try

                            For col = 4 To GridView1.Columns.Count - 1
                                Dim dateString = GridView1.GetRowCellValue(0, GridView1.Columns(col)).ToString()
                                Dim dateArray() As String = dateString.Split("-")
                                Dim monthstring As String = GenMonth(dateArray(1))
                                Dim newdateString = dateArray(0) + "-" + monthstring + "-" + dateArray(2)
                                GridView1.SetRowCellValue(0, GridView1.Columns(col), newdateString)
                            Next
                        Catch ex As Exception
                            For col = 4 To GridView1.Columns.Count - 1
                                Dim dateString = GridView1.GetRowCellValue(0, GridView1.Columns(col)).ToString()
                                Dim dateArray() As String = dateString.Split("/")
                                Dim monthstring As String = GenMonth(dateArray(1))
                                Dim newdateString = dateArray(0) + "-" + monthstring + "-" + dateArray(2)
                                GridView1.SetRowCellValue(0, GridView1.Columns(col), newdateString)
                            Next
                        End Try
                    Catch ex2 As Exception
                        XtraMessageBox.Show(ex2.Message.ToString())
                    End Try

                    GridView1.BestFitColumns()

                Catch ex1 As Exception
                    XtraMessageBox.Show(ex1.Message.ToString() & " 1")
                    GridControl1.DataSource = Nothing
                End Try

            Else
                Textbox1.Text = ""
                Textbox1.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate make the grid redraw once; Finally runs EndUpdate even if clearing
    ''' throws, so the grid is not left locked.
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
    ''' Opens the .xlsx file through ACE and adds every TABLE_NAME from the OLE DB tables schema to
    ''' ComboBox1, after whatever items it already holds.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLSX(fileName As String)
        Dim con As System.Data.OleDb.OleDbConnection
        Dim dt As System.Data.DataTable = Nothing

        Dim connstring As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + fileName + ";" + "Extended Properties=""Excel 12.0 Xml;HDR=YES"";"
        con = New System.Data.OleDb.OleDbConnection(connstring)
        con.Open()
        ' With the Excel drivers, each worksheet appears as a table named like Sheet1$, which is
        ' the same form used inside the brackets of the SELECT.
        dt = con.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
        Dim excelSheets As New List(Of String)()
        Dim row As System.Data.DataRow
        For Each row In dt.Rows
            excelSheets.Add(row("TABLE_NAME").ToString())
        Next

        For Each sheet As String In excelSheets
            ComboBox1.Properties.Items.Add(sheet)
        Next
        con.Close()

    End Sub

    ''' <summary>
    ''' The .xls counterpart of GetExcelSheetNamesXLSX, using the Jet 4.0 provider and Excel 8.0
    ''' properties.
    ''' </summary>
    Private Sub GetExcelSheetNamesXLS(fileName As String)
        Dim con As System.Data.OleDb.OleDbConnection
        Dim dt As System.Data.DataTable = Nothing

        Dim connstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + fileName + ";" + "Extended Properties=""Excel 8.0;HDR=YES"";"
        con = New System.Data.OleDb.OleDbConnection(connstring)
        con.Open()
        dt = con.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
        Dim excelSheets As New List(Of String)()
        Dim row As System.Data.DataRow
        For Each row In dt.Rows
            excelSheets.Add(row("TABLE_NAME").ToString())
        Next

        For Each sheet As String In excelSheets
            ComboBox1.Properties.Items.Add(sheet)
        Next
        con.Close()

    End Sub

    ''' <summary>
    ''' Replaces the whole TB_eDIS_ORDER_PLAN table with the grid contents: one row for each part
    ''' and date cell with a positive quantity.
    ''' </summary>
    Private Sub sbImport_Click(sender As Object, e As EventArgs) Handles sbImport.Click
        ' The main form's connect button caption doubles as the connection state; while it reads
        ' "Offline" nothing is written.
        If frmMain.btConnect.Caption = "Offline" Then
            XtraMessageBox.Show("Disconnect To Server!")
        Else
            Try
                If GridView1.DataRowCount > 0 Then
                    Dim colCount As Integer
                    colCount = GridView1.Columns.Count

                    Dim fileSendString As String = Path.GetFileName(OpenFileDialog1.FileName)
                    Dim domainUser As String
                    domainUser = System.Environment.UserDomainName & "\" & System.Environment.UserName
                    Dim conn As New SqlConnection
                    Dim rows As Integer = 0
                    ' Shows the wait form that later displays the percentage; every exit path
                    ' below closes it.
                    SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
                    conn.ConnectionString = Connect.ConnectionString


                    conn.Open()
                    Dim sheetname = ComboBox1.Text.Replace("'", "").Replace("$", "")

                    Dim partno As String = Nothing
                    Dim orderdate As String = Nothing
                    Dim qty As String = Nothing
                    Dim orderdate1 As DateTime
                    Dim conn1 As New SqlConnection
                    Dim comm1 As New SqlCommand
                    Dim da1 As New SqlDataAdapter
                    Dim ds1 As New DataSet
                    conn1.ConnectionString = Connect.ConnectionString
                    conn1.Open()
                    comm1.Connection = conn1
                    ' Every existing plan row is deleted before any new row is checked, so an
                    ' import that stops partway leaves the table only partly filled.
                    Dim sql As String = "delete from TB_eDIS_ORDER_PLAN"
                    comm1.CommandText = sql
                    comm1.ExecuteNonQuery()
                    conn1.Close()


                    ' Starts at 1 because row 0 holds the date headers, not data.
                    For rows = 1 To GridView1.RowCount - 1
                        ' Column 3 holds the part number; columns 0 to 2 are not read.
                        partno = GridView1.GetRowCellValue(rows, GridView1.Columns(3)).ToString()

                        For col = 4 To GridView1.Columns.Count - 1

                            ' The date comes from the header cell of the same column, which sbOpen
                            ' or the sheet change already rewrote to day-Mon-year.
                            orderdate = GridView1.GetRowCellValue(0, GridView1.Columns(col)).ToString()
                            Try
                                ' A header that still cannot be parsed ends the whole import at
                                ' once, after the delete above has run.
                                orderdate1 = Convert.ToDateTime(orderdate)
                            Catch ex As Exception
                                XtraMessageBox.Show(ex.Message.ToString() & " " & orderdate)
                                SplashScreenManager.CloseForm(False)
                                Exit Sub
                            End Try
                            qty = GridView1.GetRowCellValue(rows, GridView1.Columns(col)).ToString()
                            ' Blank cells count as zero and are skipped by the quantity test
                            ' below.
                            If qty = "" Then
                                qty = 0
                            Else
                                qty = GridView1.GetRowCellValue(rows, GridView1.Columns(col)).ToString()
                            End If
                            ' A non-numeric cell is painted red and reported, and only that cell
                            ' is skipped; the import goes on.
                            If Not IsNumeric(qty) Then
                                _CellColorHelper.SetCellColor(rows, GridView1.Columns(col), Color.Red)
                                XtraMessageBox.Show(GridView1.GetRowCellValue(rows, GridView1.Columns(col)).ToString() + "  ไม่ใช่ตัวเลข!!")
                                Continue For
                            End If
                            ' Only positive quantities with a part number are stored, so zeros and
                            ' rows without a part add no records.
                            If CInt(qty) > 0 And partno <> "" Then


                                Dim conn11 As New SqlConnection
                                Dim comm11 As New SqlCommand
                                Dim da11 As New SqlDataAdapter
                                Dim ds11 As New DataSet
                                conn11.ConnectionString = Connect.ConnectionString
                                conn11.Open()
                                comm11.Connection = conn11
                                ' Each insert opens and closes its own connection, and
                                ' date_created takes the server's clock through getdate().
                                Dim sql1 As String = "insert into TB_eDIS_ORDER_PLAN (partno,orderdate,orderdate1,qty,date_created) values (@partno,@orderdate,@orderdate1,@qty,getdate())"
                                comm11.CommandText = sql1
                                comm11.Parameters.AddWithValue("@partno", partno)
                                comm11.Parameters.AddWithValue("@orderdate", orderdate)
                                ' orderdate keeps the header text, while orderdate1 stores the
                                ' parsed date as yyyy-MM-dd, e.g. "15-Mar-2024" becomes
                                ' "2024-03-15".
                                comm11.Parameters.AddWithValue("@orderdate1", Format(orderdate1, "yyyy-MM-dd"))
                                comm11.Parameters.AddWithValue("@qty", qty)
                                comm11.ExecuteNonQuery()
                                conn11.Close()
                            End If

                        Next
                        ' Progress is the share of data rows done: with RowCount 5, row 2 gives
                        ' 2*100/4 = 50; assigning to Integer rounds any fraction.
                        Dim p As Integer = rows * 100 / (GridView1.RowCount - 1)

                        SplashScreenManager.Default.SetWaitFormDescription(Math.Round(p, 2, MidpointRounding.AwayFromZero).ToString() & "%")
                        partno = Nothing
                        orderdate = Nothing
                        qty = Nothing
                        orderdate1 = Nothing
                        Thread.Sleep(2)
                    Next
                    Connect.Connection.Close()
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Import Success..")
                Else
                    XtraMessageBox.Show("Format Error!", "Error")
                    SplashScreenManager.CloseForm(False)
                End If
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString())
                SplashScreenManager.CloseForm(False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Turns a month token into a three-letter English abbreviation. It accepts 1 to 12, 01 to 09,
    ''' Thai short forms and Thai full names; any other token returns an empty string.
    ''' </summary>
    Public Function GenMonth(ByVal monthToken As String)
        Dim monthAbbr As String = String.Empty
        Select Case monthToken.ToString()
            Case "1"
                monthAbbr = "Jan"
            Case "2"
                monthAbbr = "Feb"
            Case "3"
                monthAbbr = "Mar"
            Case "4"
                monthAbbr = "Apr"
            Case "5"
                monthAbbr = "May"
            Case "6"
                monthAbbr = "Jun"
            Case "7"
                monthAbbr = "Jul"
            Case "8"
                monthAbbr = "Aug"
            Case "9"
                monthAbbr = "Sep"
            Case "10"
                monthAbbr = "Oct"
            Case "11"
                monthAbbr = "Nov"
            Case "12"
                monthAbbr = "Dec"

            ' Zero-padded forms cover headers written as 05; "10" to "12" are already matched
            ' above.
            Case "01"
                monthAbbr = "Jan"
            Case "02"
                monthAbbr = "Feb"
            Case "03"
                monthAbbr = "Mar"
            Case "04"
                monthAbbr = "Apr"
            Case "05"
                monthAbbr = "May"
            Case "06"
                monthAbbr = "Jun"
            Case "07"
                monthAbbr = "Jul"
            Case "08"
                monthAbbr = "Aug"
            Case "09"
                monthAbbr = "Sep"


            ' Thai abbreviated and full month names are matched exactly, dots included, so a
            ' header written in Thai still becomes an English date.
            Case "ม.ค."
                monthAbbr = "Jan"
            Case "ก.พ."
                monthAbbr = "Feb"
            Case "มี.ค."
                monthAbbr = "Mar"
            Case "เม.ย."
                monthAbbr = "Apr"
            Case "พ.ค."
                monthAbbr = "May"
            Case "มิ.ย."
                monthAbbr = "Jun"
            Case "ก.ค."
                monthAbbr = "Jul"
            Case "ส.ค."
                monthAbbr = "Aug"
            Case "ก.ย."
                monthAbbr = "Sep"
            Case "ต.ค."
                monthAbbr = "Oct"
            Case "พ.ย."
                monthAbbr = "Nov"
            Case "ธ.ค."
                monthAbbr = "Dec"



            Case "มกราคม"
                monthAbbr = "Jan"
            Case "กุมภาพันธ์"
                monthAbbr = "Feb"
            Case "มีนาคม"
                monthAbbr = "Mar"
            Case "เมษายน"
                monthAbbr = "Apr"
            Case "พฤษภาคม"
                monthAbbr = "May"
            Case "มิถุนายน"
                monthAbbr = "Jun"
            Case "กรกฎาคม"
                monthAbbr = "Jul"
            Case "สิงหาคม"
                monthAbbr = "Aug"
            Case "กันยายน"
                monthAbbr = "Sep"
            Case "ตุลาคม"
                monthAbbr = "Oct"
            Case "พฤศจิกายน"
                monthAbbr = "Nov"
            Case "ธันวาคม"
                monthAbbr = "Dec"
        End Select
        Return monthAbbr
    End Function

    ''' <summary>
    ''' Reports whether TB_eDIS_ORDER_PLAN already has a row with this partno and orderdate; a null
    ''' argument is matched as an empty string, and any database error gives False.
    ''' </summary>
    Private Function getPart(ByVal part As String, ByVal orderdate As String) As Boolean
        Try
            Dim reader As SqlDataReader
            Dim thisConnection As New SqlConnection
            thisConnection.ConnectionString = Connect.ConnectionString
            thisConnection.Open()
            Dim sql As String = "select * from TB_eDIS_ORDER_PLAN where  partno=@partno and orderdate=@orderdate"
            Dim thisCommand As New SqlCommand(sql, thisConnection)
            thisCommand.Parameters.AddWithValue("@partno", If(part, ""))
            thisCommand.Parameters.AddWithValue("@orderdate", If(orderdate, ""))
            reader = thisCommand.ExecuteReader()
            ' The first row read returns True after closing the reader and the connection; no row
            ' gives False.
            If reader.HasRows Then
                While reader.Read
                    reader.Close()
                    thisConnection.Close()
                    Return True
                End While
            Else
                reader.Close()
                thisConnection.Close()
                Return False


            End If
            reader.Close()

            thisConnection.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up partjis in TB_eDIS_MASTER and copies the first match into the Temp fields,
    ''' returning True; with no match it clears those fields and returns False.
    ''' </summary>
    Private Function getPartMaster(ByVal partjis As String) As Boolean
        Try
            Dim reader As SqlDataReader
            Dim thisConnection As New SqlConnection
            thisConnection.ConnectionString = Connect.ConnectionString
            thisConnection.Open()
            Dim sql As String = "select * from TB_eDIS_MASTER where  partjis=@partjis"
            Dim thisCommand As New SqlCommand(sql, thisConnection)
            thisCommand.Parameters.AddWithValue("@partjis", If(partjis, ""))
            reader = thisCommand.ExecuteReader()
            ' A DBNull in any copied column makes the assignment throw, and the Catch then returns
            ' False with the fields before it already set.
            If reader.HasRows Then
                While reader.Read
                    TempMasterPartNo = reader("partno")
                    TempMasterPartName = reader("detail")
                    TempFontColor = reader("fontcolor")
                    TempBgColor = reader("bgcolor")
                    TempModel = reader("model")
                    Return True
                End While
            Else
                TempMasterPartNo = Nothing
                TempMasterPartName = Nothing
                TempFontColor = Nothing
                TempBgColor = Nothing
                TempModel = Nothing
                Return False


            End If
            reader.Close()

            thisConnection.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empties the grid, the path box and the sheet list, leaving the form as it was before a file
    ''' was opened.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Cleargrid()
        Textbox1.Text = Nothing
        ComboBox1.Properties.Items.Clear()
    End Sub

    ''' <summary>
    ''' Reloads the sheet list from the current file, then loads the sheet named in ComboBox1.Text
    ''' with the same HDR=NO read and header rewrite as sbOpen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Clearing and refilling the items rebuilds the list from the file each time the selection
        ' changes.
        ComboBox1.Properties.Items.Clear()
        Dim pathfile11 As String
        pathfile11 = OpenFileDialog1.FileName.ToUpper()
        If (System.IO.Path.GetExtension(pathfile11) = ".XLSX") Then
            GetExcelSheetNamesXLSX(Textbox1.Text)
        Else
            GetExcelSheetNamesXLS(Textbox1.Text)
        End If
        Cleargrid()
        Try

            Dim builder1 As New OleDbConnectionStringBuilder() With {
                .DataSource = pathfile11
              }
            Dim sheet_name = ComboBox1.Text

            If (System.IO.Path.GetExtension(pathfile11) = ".XLSX") Then
                builder1.Provider = "Microsoft.ACE.OLEDB.12.0"
                builder1.Add("Extended Properties", "Excel 12.0;HDR=NO;IMEX=1")
            Else
                builder1.Provider = "Microsoft.Jet.OLEDB.4.0"
                builder1.Add("Extended Properties", "Excel 8.0;HDR=NO;IMEX=1")
            End If

            Using connection As New System.Data.OleDb.OleDbConnection With {
                    .ConnectionString = builder1.ConnectionString
                    }

                Dim command As OleDbCommand = New OleDbCommand With {
                        .CommandText = "SELECT * FROM [" & sheet_name & "] ",
                        .Connection = connection
                        }

                connection.Open()

                Dim table As New DataTable()
                table.Load(command.ExecuteReader())
                GridControl1.DataSource = table
                GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            End Using
            ' Same two-pass date rewrite as in sbOpen: split on "-" first, and on "/" if that
            ' fails.
            Try
                Try

                    For col = 4 To GridView1.Columns.Count - 1
                        Dim dateString = GridView1.GetRowCellValue(0, GridView1.Columns(col)).ToString()
                        Dim dateArray() As String = dateString.Split("-")
                        Dim monthstring As String = GenMonth(dateArray(1))
                        Dim newdateString = dateArray(0) + "-" + monthstring + "-" + dateArray(2)
                        GridView1.SetRowCellValue(0, GridView1.Columns(col), newdateString)
                    Next
                Catch ex As Exception
                    For col = 4 To GridView1.Columns.Count - 1
                        Dim dateString = GridView1.GetRowCellValue(0, GridView1.Columns(col)).ToString()
                        Dim dateArray() As String = dateString.Split("/")
                        Dim monthstring As String = GenMonth(dateArray(1))
                        Dim newdateString = dateArray(0) + "-" + monthstring + "-" + dateArray(2)
                        GridView1.SetRowCellValue(0, GridView1.Columns(col), newdateString)
                    Next
                End Try
            Catch ex2 As Exception
                XtraMessageBox.Show(ex2.Message.ToString())
            End Try

            GridView1.BestFitColumns()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
            GridControl1.DataSource = Nothing
        End Try


    End Sub
End Class
