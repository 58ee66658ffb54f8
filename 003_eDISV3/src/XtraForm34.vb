' Loads one worksheet of an Excel workbook into a DevExpress grid and upserts its rows into the
' TB_eDIS_VC_MASTER table in SQL Server. sbOpen_Click picks the file, and GetExcelSheetNames fills
' ComboBox1 with the workbook's sheet names. sbLoad_Click then reads the chosen sheet without a
' header row, so columns are named F1, F2, … and the sheet's own header line becomes grid row 0.
' sbImport_Click checks that row 0 carries the expected headers, then asks getVCCode whether each
' later row's vc_code exists and updates or inserts it. Cleargrid empties the grid before each
' load and on Clear, and the load handler copies view options from frmMain.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Public Class XtraForm34
    Private Sub XtraForm34_Load(ByVal sender As System.Object,
ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' Each grid view option mirrors the matching check item on frmMain, read once when the
        ' form loads, so later changes there do not reach an open form.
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

    Private Sub sbOpen_Click(sender As System.Object, e As System.EventArgs) Handles sbOpen.Click
        ' The old sheet list is emptied before the dialog opens, so a cancelled dialog leaves no
        ' sheets to pick.
        ComboBox1.Text = ""
        ComboBox1.Properties.Items.Clear()
        Try
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                OpenFileDialog1.Filter = "Excel XLS (*.xls)|*.xls|Excel XLSX (*.xlsx)|*.xlsx"
                OpenFileDialog1.RestoreDirectory = True

                Dim fileName As String = OpenFileDialog1.FileName.ToUpper
                Dim builder As New OleDb.OleDbConnectionStringBuilder With {.DataSource = fileName}
                Dim uploadFileName As String = Path.GetFileName(OpenFileDialog1.FileName)

                ' Textbox1 holds the full chosen path, and GetExcelSheetNames reads it from there;
                ' sbLoad_Click and sbImport_Click read OpenFileDialog1.FileName instead.
                Textbox1.Text = OpenFileDialog1.FileName

                GetExcelSheetNames(Textbox1.Text)
            Else
                Textbox1.Text = ""
                Textbox1.Focus()
            End If

        Catch ex As Exception
            ' Any failure here, including a missing OLE DB provider or an unreadable workbook
            ' raised inside GetExcelSheetNames, is shown as a message box.
            Call XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    Private Sub Cleargrid()

        ' BeginUpdate and EndUpdate bracket the reset so the grid redraws once, and the Finally
        ' runs EndUpdate even if clearing throws.
        GridControl1.BeginUpdate()

        Try
            Me.GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the workbook with HDR=YES only to read its schema, and adds each TABLE_NAME to
    ''' ComboBox1; the provider usually reports worksheet names with a trailing "$", as in Sheet1$,
    ''' and these exact strings are later placed inside brackets in sbLoad_Click's query.
    ''' </summary>
    Private Sub GetExcelSheetNames(ByVal fileName As String)
        Dim excelConnectionString As String = (("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" _
                        + (fileName + ";Extended Properties=""Excel 12.0 Xml;HDR=YES"";")))
        ' An .xls workbook is listed through the Jet provider, as sbLoad_Click loads it.
        If Path.GetExtension(fileName).ToUpper <> ".XLSX" Then excelConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=YES"";"
        Dim MyConnection As OleDbConnection = New OleDbConnection(excelConnectionString)
        MyConnection.Open()
        ' The Tables schema can also list named ranges, so ComboBox1 may offer entries that are
        ' not whole sheets.
        Dim schemaTable As DataTable = MyConnection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
        Dim result As List(Of String) = New List(Of String)
        For Each dr As DataRow In schemaTable.Rows

            result.Add(dr.Item("TABLE_NAME").ToString)
        Next

        For Each item As String In result

            ComboBox1.Properties.Items.Add(item)
        Next

        MyConnection.Close()

    End Sub

    Private Sub sbLoad_Click(sender As System.Object, e As System.EventArgs) Handles sbLoad.Click
        ' Columns are cleared first because the new sheet may have a different column count than
        ' the previous one.
        Cleargrid()
        Try


            Dim fileName As String = OpenFileDialog1.FileName.ToUpper
            Dim builder As New OleDb.OleDbConnectionStringBuilder With {.DataSource = fileName}
            Dim strSheetname As String = ComboBox1.Text
            Dim fileExtension As String = Path.GetExtension(fileName)
            ' The extension is compared in upper case because fileName was upper-cased above;
            ' .xlsx uses ACE 12.0, and every other extension falls to Jet 4.0.
            If fileExtension = ".XLSX" Then
                builder.Provider = "Microsoft.ACE.OLEDB.12.0"
                ' HDR=NO makes the provider name columns F1, F2, … and keep the header line as row
                ' 0, which sbImport_Click relies on; IMEX=1 reads mixed-type columns as text.
                builder.Add("Extended Properties", "Excel 12.0;HDR=NO;IMEX=1")
            Else
                builder.Provider = "Microsoft.Jet.OLEDB.4.0"
                builder.Add("Extended Properties", "Excel 8.0;HDR=NO;IMEX=1")
            End If

            Using conn As OleDb.OleDbConnection = New OleDb.OleDbConnection()
                conn.ConnectionString = builder.ConnectionString
                Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                ' ComboBox1.Text is used as typed or picked, so it must match a name from
                ' GetExcelSheetNames, e.g. [Sheet1$].
                cmd.CommandText = "SELECT * FROM [" & strSheetname & "]"
                cmd.Connection = conn
                conn.Open()
                Dim sheetTable As New System.Data.DataTable

                sheetTable.Load(cmd.ExecuteReader)
                GridControl1.DataSource = sheetTable
                ' Puts a row count in the first column's footer, which shows only when ShowFooter
                ' is on; a sheet with no columns makes Columns(0) throw, and the Catch then clears
                ' the grid.
                GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            End Using

            GridView1.BestFitColumns()
        Catch ex As Exception
            Call XtraMessageBox.Show(ex.Message.ToString())
            ' After any failure the grid is left empty, so a later import cannot run on data from
            ' a previous sheet.
            GridControl1.DataSource = Nothing
        End Try

    End Sub

    Private Sub sbImport_Click(sender As System.Object, e As System.EventArgs) Handles sbImport.Click

        Try
            Dim intColCount As Integer
            ' Row 0 must hold the sheet's headers, with MODEL in F1 and PART NO in F4, compared
            ' without regard to case; otherwise nothing is written and "Format Error!" is shown.
            If GridView1.DataRowCount > 0 AndAlso GridView1.GetRowCellValue(0, "F1").ToString.ToUpper = "MODEL" And GridView1.GetRowCellValue(0, "F4").ToString.ToUpper = "PART NO" Then
                intColCount = GridView1.Columns.Count
                Dim filename As String
                filename = Path.GetFileName(OpenFileDialog1.FileName)
                Dim userid As String = Environment.UserDomainName + "\" + Environment.UserName

                Dim oCon As New SqlClient.SqlConnection
                Dim nID As Integer = 0
                Dim dgridview As DataGridView
                Dim rvalue As String
                Dim sqlText As String
                Dim model As String
                Dim detail As String
                Dim vccode As String
                Dim partno As String
                ' The wait form must be closed on both paths, which happens after the loop and in
                ' the Catch.
                SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)

                oCon.ConnectionString = Connect.ConnectionString
                oCon.Open()
                ' Strips the quote and dollar characters the provider adds to sheet names, e.g.
                ' 'My Sheet$' becomes My Sheet.
                Dim sheetname As String = ComboBox1.Text.Replace("'", "").Replace("$", "")
                ' Starts at row 1 to skip the header row; a sheet holding only the header runs no
                ' iterations and still reports success.
                For i As Integer = 1 To GridView1.RowCount - 1 Step 1
                    model = GridView1.GetRowCellValue(i, "F1").ToString
                    detail = GridView1.GetRowCellValue(i, "F2").ToString
                    vccode = GridView1.GetRowCellValue(i, "F3").ToString
                    partno = GridView1.GetRowCellValue(i, "F4").ToString

                    ' Each row costs one existence query plus one update or insert, each on its
                    ' own new connection; an existing vc_code is updated in place, and any other
                    ' row is inserted.
                    If getVCCode(vccode) = True Then
                        Dim oCon1 As New SqlClient.SqlConnection
                        Dim oCommand As New SqlClient.SqlCommand
                        Dim oDA1 As New SqlClient.SqlDataAdapter
                        Dim oDS1 As New DataSet

                        oCon1.ConnectionString = Connect.ConnectionString
                        oCon1.Open()
                        oCommand.Connection = oCon1
                        sqlText = "update TB_eDIS_VC_MASTER set model=@model,detail=@detail,partno=@partno,user_modified=@user_modified,date_modified =getdate() where vc_code=@vc_code"
                        oCommand.CommandText = sqlText
                        oCommand.Parameters.AddWithValue("@model", model)
                        oCommand.Parameters.AddWithValue("@detail", detail)
                        oCommand.Parameters.AddWithValue("@partno", partno)
                        oCommand.Parameters.AddWithValue("@user_modified", If(Connect.userLogIn, ""))
                        oCommand.Parameters.AddWithValue("@vc_code", vccode)
                        oCommand.ExecuteNonQuery()
                        oCon1.Close()
                    Else
                        Dim oCon1 As New SqlClient.SqlConnection
                        Dim oCommand As New SqlClient.SqlCommand
                        Dim oDA1 As New SqlClient.SqlDataAdapter
                        Dim oDS1 As New DataSet

                        oCon1.ConnectionString = Connect.ConnectionString
                        oCon1.Open()
                        oCommand.Connection = oCon1
                        sqlText = "insert into TB_eDIS_VC_MASTER (model,detail,vc_code,partno,date_created,user_created) values (@model,@detail,@vc_code,@partno,GETDATE(),@user_created)"
                        oCommand.CommandText = sqlText
                        oCommand.Parameters.AddWithValue("@model", model)
                        oCommand.Parameters.AddWithValue("@detail", detail)
                        oCommand.Parameters.AddWithValue("@vc_code", vccode)
                        oCommand.Parameters.AddWithValue("@partno", partno)
                        oCommand.Parameters.AddWithValue("@user_created", userid)
                        oCommand.ExecuteNonQuery()
                        oCon1.Close()
                    End If

                    ' Progress through the data rows, e.g. i = 5 with RowCount = 11 gives 5 * 100
                    ' / 10 = 50%; the last row always shows 100%.
                    Dim nPercent As Integer = CInt((i * 100) / (GridView1.RowCount - 1))
                    SplashScreenManager.Default.SetWaitFormDescription(Math.Round(nPercent, 2, MidpointRounding.AwayFromZero).ToString() + "%")
                    ' The 10 ms pause per row lets the wait form repaint; 1000 rows add about 10
                    ' seconds.
                    System.Threading.Thread.Sleep(10)
                Next
                Connect.Connection.Close()
                SplashScreenManager.CloseForm(False)
                Call XtraMessageBox.Show("Import Success..")
            Else
                XtraMessageBox.Show("Format Error!", "Error")
            End If
        Catch ex As Exception
            ' A failure midway leaves rows before the failing one already written, since each
            ' statement commits on its own.
            Call XtraMessageBox.Show(ex.Message.ToString())
            SplashScreenManager.CloseForm(False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when at least one TB_eDIS_VC_MASTER row has this vc_code; any exception,
    ''' including a failed connection, returns False, which makes the caller insert.
    ''' </summary>
    Private Function getVCCode(ByVal vccode As String) As Boolean
        Try
            Dim dtr As SqlClient.SqlDataReader
            Dim oCon As New SqlClient.SqlConnection

            oCon.ConnectionString = Connect.ConnectionString
            oCon.Open()
            Dim sCols As String = "select * from TB_eDIS_VC_MASTER where  vc_code=@vc_code"
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sCols, oCon)
            cmd.Parameters.AddWithValue("@vc_code", vccode)
            dtr = cmd.ExecuteReader
            If dtr.HasRows Then
                ' Returns on the first row read; closing the reader and connection here is needed
                ' because the Return skips the closing lines below.
                While dtr.Read
                    dtr.Close()
                    oCon.Close()
                    Return True
                End While

            Else
                dtr.Close()
                oCon.Close()
                Return False
            End If

            dtr.Close()
            oCon.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub sbClear_Click(sender As System.Object, e As System.EventArgs) Handles sbClear.Click
        ' Clearing only empties the grid; the file path and sheet list stay, so the same sheet can
        ' be loaded again.
        Cleargrid()
    End Sub

    Private Sub sbExample_Click(sender As Object, e As EventArgs) Handles sbExample.Click

    End Sub
End Class
