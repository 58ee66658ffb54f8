Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen

Public Class XtraForm32

    Private tID As String
    Private tLocation As String
    Private tPartno As String
    Private tBoxcode As String
    Private tQty As Double
    Private tBoxno As String
    Private tKD As String
    Private tBarcode As String
    Private tDate As Date
    Dim id As Integer = 0
    Dim AdddsPubs As New DataSet("AddPubs")
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")

    Private Sub XtraForm32_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' Grid view options follow the toggles on frmMain.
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

        ' Connect.dt is the shared grid source. Its columns F1..F10 are the names sbImport reads,
        ' so they must stay in this order and spelling.
        Connect.dt = New DataTable

        Connect.dt.Columns.Add("F1")
        Connect.dt.Columns.Add("F2")
        Connect.dt.Columns.Add("F3")
        Connect.dt.Columns.Add("F4")
        Connect.dt.Columns.Add("F5")

        Connect.dt.Columns.Add("F6")
        Connect.dt.Columns.Add("F7")
        Connect.dt.Columns.Add("F8")
        Connect.dt.Columns.Add("F9")
        Connect.dt.Columns.Add("F10")
        GridControl1.DataSource = Connect.dt

    End Sub

    Private Sub ClearTable(table As DataTable)
        Try
            table.Clear()
        Catch ex As System.Data.DataException
            Console.WriteLine("Exception of type {0} occurred.",
                    ex.GetType().ToString())
        End Try
    End Sub

    Private Sub sbOpen_Click(sender As Object, e As EventArgs) Handles sbOpen.Click

        Try
            ' Clears only the rows. The F1..F10 columns that sbImport reads by name stay in place.
            ClearTable(Connect.dt)
            Dim srcFile As String = ""
            OpenFileDialog1.FileName = ""

            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            OpenFileDialog1.Filter = "CSV files (*.csv)|*.CSV"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                srcFile = OpenFileDialog1.FileName
                GridControl1.BeginUpdate()
                Try
                    GridView1.Columns.Clear()
                    GridControl1.DataSource = Nothing
                Finally
                    GridControl1.EndUpdate()
                End Try
                Textbox1.Text = srcFile

                Dim ii As Integer
                Dim temp As String = ""
                Dim Fields2 As String()
                Dim inputFile = My.Computer.FileSystem.ReadAllText(srcFile)

                If System.IO.File.Exists(srcFile) = True Then
                    Dim allLines = System.IO.File.ReadAllLines(srcFile)

                    Dim ilinecount As Integer
                    ilinecount = Val(allLines.Length) - 1

                    For ii = 0 To ilinecount
                        ' A plain comma split with no quote handling. Fields fill F1..F10 in
                        ' order, so a line with more than ten fields makes Rows.Add throw.
                        Fields2 = Split(allLines(ii), ",")
                        Dim newRow As DataRow
                        newRow = Connect.dt.NewRow
                        Connect.dt.Rows.Add(Fields2)
                        GridControl1.DataSource = Connect.dt

                    Next
                Else
                    MsgBox("File Does Not Exist")
                    GridControl1.BeginUpdate()
                    Try
                        GridView1.Columns.Clear()
                        GridControl1.DataSource = Nothing
                    Finally
                        GridControl1.EndUpdate()
                    End Try
                End If
                ' After the rebind, column 0 is F1, and its footer counts the loaded rows, header
                ' included.
                GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                GridView1.BestFitColumns()


            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub
    Private Sub Cleargrid()

        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try

        ' Replaces the table with a new empty one holding the same ten columns, so the next Open
        ' and Upload find the expected schema.
        Connect.dt = New DataTable

        Connect.dt.Columns.Add("F1")
        Connect.dt.Columns.Add("F2")
        Connect.dt.Columns.Add("F3")
        Connect.dt.Columns.Add("F4")
        Connect.dt.Columns.Add("F5")

        Connect.dt.Columns.Add("F6")
        Connect.dt.Columns.Add("F7")
        Connect.dt.Columns.Add("F8")
        Connect.dt.Columns.Add("F9")
        Connect.dt.Columns.Add("F10")
        GridControl1.DataSource = Connect.dt
    End Sub

    Private Sub sbImport_Click(sender As Object, e As EventArgs) Handles sbImport.Click

        Try
            ' Row 0 is the header row. The upload runs only when its first cell reads DATE and its
            ' tenth reads DETAILS, compared case-insensitively.
            If (GridView1.DataRowCount > 0 AndAlso GridView1.GetRowCellValue(0, "F1").ToString.ToUpper = "DATE" AndAlso GridView1.GetRowCellValue(0, "F10").ToString.ToUpper = "DETAILS") = True Then

                Dim columnCount As Integer = GridView1.Columns.Count

                Dim filename As String = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
                Dim domainUser As String = System.Environment.UserDomainName + "\" + System.Environment.UserName

                Dim Connection As New System.Data.SqlClient.SqlConnection

                Dim i As Integer = 0
                ' The wait form stays up for the whole loop. It is closed after success or in the
                ' Catch.
                SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)

                Connection.ConnectionString = Connect.ConnectionString
                Connection.Open()
                Try

                ' Starts at 1 to skip the header row. RowCount - 1 is the index of the last data
                ' row.
                For i = 1 To GridView1.RowCount - 1
                    Dim F1 As String = GridView1.GetRowCellValue(i, "F1").ToString
                    Dim F2 As String = GridView1.GetRowCellValue(i, "F2").ToString
                    Dim F3 As String = GridView1.GetRowCellValue(i, "F3").ToString
                    Dim F4 As String = GridView1.GetRowCellValue(i, "F4").ToString
                    Dim F5 As String = GridView1.GetRowCellValue(i, "F5").ToString

                    Dim F6 As String = GridView1.GetRowCellValue(i, "F6").ToString
                    Dim F7 As String = GridView1.GetRowCellValue(i, "F7").ToString
                    Dim F8 As String = GridView1.GetRowCellValue(i, "F8").ToString
                    Dim F9 As String = GridView1.GetRowCellValue(i, "F9").ToString
                    Dim F10 As String = GridView1.GetRowCellValue(i, "F10").ToString

                    Dim vararray() As String
                    Dim vartext As String = F5
                    Dim tdelimiter As Char = "_"c
                    ' F5 holds the barcode, split on underscores into six parts: location, part,
                    ' box code, quantity, box number and plant. For example, "L1_P2_B3_5_N4_K5"
                    ' gives quantity 5 and plant K5. A barcode with fewer than six parts throws
                    ' here, which ends the run, and rows already inserted stay stored.
                    vararray = vartext.Split(tdelimiter)


                    tLocation = vararray(0)
                    tPartno = vararray(1)
                    tBoxcode = vararray(2)
                    ' tQty is a Double, so quantity text that is not numeric throws here and ends
                    ' the run.
                    tQty = vararray(3)
                    tBoxno = vararray(4)
                    tKD = vararray(5)

                    ' A barcode already in TB_eDIS_RMSTOCK is skipped, so uploading the same file
                    ' again adds only new labels.
                    If (getRMBarcode(vartext)) = True Then

                    Else

                        Dim Con As New SqlConnection
                        Dim Cmd3 As New SqlCommand
                        Dim da As New SqlDataAdapter
                        Dim ds As New DataSet

                        Con.ConnectionString = Connect.ConnectionString
                        Con.Open()
                        Cmd3.Connection = Con

                        ' date_created comes from the server clock, and the remark marks the row
                        ' as coming from a CSV upload.
                        Cmd3.CommandText = "insert into TB_eDIS_RMSTOCK (location,partno,boxcode,qty,boxno,kdplant,barcode,date_created,remark) VALUES (@location,@partno,@boxcode,@qty,@boxno ,@kdplant,@barcode,GETDATE(),'Upload CSV')"
                        Cmd3.Parameters.AddWithValue("@location", tLocation)
                        Cmd3.Parameters.AddWithValue("@partno", tPartno)
                        Cmd3.Parameters.AddWithValue("@boxcode", tBoxcode)
                        Cmd3.Parameters.AddWithValue("@qty", CStr(tQty))
                        Cmd3.Parameters.AddWithValue("@boxno", tBoxno)
                        Cmd3.Parameters.AddWithValue("@kdplant", tKD)
                        Cmd3.Parameters.AddWithValue("@barcode", F5)
                        Cmd3.ExecuteNonQuery()
                        Con.Close()
                    End If

                    ' Percentage of data rows done. With a header plus 5 rows (RowCount 6), row 3
                    ' shows 3 * 100 / 5 = 60%.
                    Dim percent = CInt(i * 100 / (GridView1.RowCount - 1))
                    SplashScreenManager.Default.SetWaitFormDescription(Math.Round(percent, 2, MidpointRounding.AwayFromZero).ToString + "%")
                    System.Threading.Thread.Sleep(10)
                Next

                Finally
                    Connection.Close()
                End Try
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Import Success..")


            Else
                XtraMessageBox.Show("Format Error!", "Error")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
            SplashScreenManager.CloseForm(False)
        End Try

    End Sub
    ''' <summary>
    ''' Returns True when any stock row has this barcode. If the lookup throws, the Catch leaves the
    ''' default False, so the caller goes on to insert.
    ''' </summary>
    Private Function getRMBarcode(ByVal barcode As String) As Boolean
        Try

            Dim myDR As SqlDataReader
            Dim SQLConnect As New SqlConnection
            SQLConnect.ConnectionString = Connect.ConnectionString
            SQLConnect.Open()
            Dim sql As String = "SELECT * FROM TB_eDIS_RMSTOCK  WHERE barcode= @barcode"

            Dim command As SqlCommand
            command = New SqlCommand(sql, SQLConnect)
            command.Parameters.AddWithValue("@barcode", barcode)
            myDR = command.ExecuteReader

            If myDR.HasRows Then
                Do While (myDR.Read())
                    myDR.Close()
                    SQLConnect.Close()
                    Return True
                Loop
            Else
                myDR.Close()
                SQLConnect.Close()
                Return False
            End If

            myDR.Close()
            SQLConnect.Close()
        Catch ex As Exception

        End Try

    End Function

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Cleargrid()
    End Sub
End Class
