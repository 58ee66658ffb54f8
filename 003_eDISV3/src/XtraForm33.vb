' Loads a comma-separated file into a ten-column grid and imports its rows into a workshop table
' in SQL Server. Connect.dt is the shared table: the load and clear handlers build it with columns
' F1 to F10, the open handler fills it line by line, and the import handler reads the grid bound
' to it. Import must follow open, because it expects the file's header line as grid row 0 with
' "VIN" in F1. For each data row, getPartMaster looks up the vehicle code and leaves part number,
' model and detail in form fields that the next insert reads.
Imports System.Data.SqlClient
Imports System.IO

Public Class XtraForm33

    ''' <summary>
    ''' Set by getPartMaster for the row being imported and read by the insert that follows; Nothing
    ''' means no master match and is sent as an empty string.
    ''' </summary>
    Private tPartNo As String
    Private tModel As String
    Private tDetail As String

    Dim id As Integer = 0
    Private AdddsPubs As New DataSet("AddPubs")

    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")
    ''' <summary>
    ''' Copies each view option from the matching toggle on frmMain, then binds an empty ten-column
    ''' table so the grid has columns before any file is opened.
    ''' </summary>
    Private Sub XtraForm33_Load(sender As Object, e As EventArgs) Handles Me.Load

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

        ' Columns added without a type default to String, so every cell is kept as text, and ten
        ' columns is the most fields a CSV line may have.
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


    ''' <summary>
    ''' Empties the rows but keeps the columns; a DataException is written to the console and
    ''' swallowed, so the caller carries on.
    ''' </summary>
    Private Sub ClearTable(ByVal table As DataTable)
        Try
            table.Clear()
        Catch e As DataException
            ' Process exception and return.
            Console.WriteLine("Exception of type {0} occurred.", _
                e.GetType().ToString())
            Return
        End Try
    End Sub
    Private Sub sbOpen_Click(sender As Object, e As EventArgs) Handles sbOpen.Click
        Try

            ' Rows are cleared before the dialog opens, so cancelling it still leaves the table
            ' empty.
            ClearTable(Connect.dt)

            Dim fileselect As String = ""
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            OpenFileDialog1.Filter = "CSV files (*.csv)|*.CSV"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fileselect = OpenFileDialog1.FileName

                GridControl1.BeginUpdate()
                Try
                    ' Dropping the columns and the data source makes the grid rebuild its columns
                    ' from Connect.dt when it is bound again inside the loop below.
                    GridView1.Columns.Clear()
                    GridControl1.DataSource = Nothing
                Finally
                    GridControl1.EndUpdate()
                End Try

                Textbox1.Text = fileselect


                Dim i As Integer
                Dim COLUMN_NAME As String = ""
                Dim sFileRows() As String

                Dim fileReader As String = ""
                fileReader = My.Computer.FileSystem.ReadAllText(fileselect)
                If File.Exists(fileselect) = True Then
                    Dim sFile() As String = System.IO.File.ReadAllLines(fileselect) 'Get TXT file

                    Dim NRows As Integer = Val(sFile.Length) - 1
                    For i = 0 To NRows
                        ' Split breaks on every comma and ignores quotes. A line with more than
                        ' ten fields makes Rows.Add throw, which the outer handler reports,
                        ' keeping the rows already added. A line with fewer fields leaves the
                        ' remaining columns empty. The header line becomes row 0.
                        sFileRows = Split(sFile(i), ",") 'Put data into String array  
                        Dim dr As DataRow = Connect.dt.NewRow 'Add data to DataTable
                        Connect.dt.Rows.Add(sFileRows)
                        GridControl1.DataSource = Connect.dt
                    Next i


                Else ' Cannot open file
                    MsgBox("File Does Not Exist")
                    GridControl1.BeginUpdate()
                    Try
                        GridView1.Columns.Clear()
                        GridControl1.DataSource = Nothing
                    Finally
                        GridControl1.EndUpdate()
                    End Try
                End If


                ' The count includes the header row. If the file had no lines, the grid never
                ' regains columns, so this line throws and the outer handler shows the message.
                GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                GridView1.BestFitColumns()

            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new table rather than clearing the old one and rebinds it, which gives the same
    ''' grid state as the load handler.
    ''' </summary>
    Private Sub Cleargrid()

        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing

        Finally
            GridControl1.EndUpdate()
        End Try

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

            ' Only row 1, the first data row, is checked. Later rows with another workshop value
            ' are still inserted, while the delete below removes only this row's workshop. With
            ' fewer than two rows, the failure ends in the outer handler.
            Dim tWorkshop As String = GridView1.GetRowCellValue(1, "F4").ToString
            If tWorkshop <> "PS1-Paint WorkShop" And tWorkshop <> "BS1-Body WorkShop" Then
                ' The message tells the user that the workshop must be one of the two accepted
                ' values.
                DevExpress.XtraEditors.XtraMessageBox.Show("WorkShop ต้องเท่ากับ 'PS1-Paint WorkShop' หรือ 'BS1-Body WorkShop' เท่านั้น")
                Exit Sub
            End If

            Try

            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
                Return
            End Try

            ' Row 0 must be the header, with F1 equal to "VIN" in any letter case. Otherwise
            ' nothing is deleted or inserted.
            If GridView1.DataRowCount > 0 And GridView1.GetRowCellValue(0, "F1").ToString.ToUpper = "VIN" Then

                Dim Newfile As String = Path.GetFileName(OpenFileDialog1.FileName)
                ' Stored as user_created in domain\name form.
                Dim user As String = System.Environment.UserDomainName & "\" & System.Environment.UserName


                Dim cn As New SqlClient.SqlConnection
                Dim cms As New SqlClient.SqlCommand

                Dim tTempWorkshop As String = GridView1.GetRowCellValue(1, "F4").ToString

                ' Every existing row for this workshop is deleted before the inserts, so the file
                ' replaces that workshop's data. The delete and the inserts share no transaction,
                ' so a failure partway leaves only the rows inserted so far.
                Try
                    cn.ConnectionString = ConnectionString
                    cn.Open()
                    cms.Connection = cn
                    cms.CommandText = "delete from TB_eDIS_VC_WORKSHOP WHERE workshop=@workshop"
                    cms.Parameters.AddWithValue("@workshop", tTempWorkshop)
                    cms.ExecuteNonQuery()

                Finally
                    cn.Close()

                End Try


                DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)

                ' Starts at 1 to skip the header row. The body runs only when RowCount is at least
                ' 2, so the divisor below is never zero.
                For i As Integer = 1 To GridView1.RowCount - 1

                    Dim tVin As String = GridView1.GetRowCellValue(i, "F1").ToString.Trim
                    Dim ttps As String = GridView1.GetRowCellValue(i, "F2").ToString.Trim
                    Dim tplant As String = GridView1.GetRowCellValue(i, "F3").ToString.Trim
                    Dim tWs As String = GridView1.GetRowCellValue(i, "F4").ToString.Trim

                    Dim tcurstc As String = GridView1.GetRowCellValue(i, "F5").ToString.Trim

                    Dim tvccode As String = GridView1.GetRowCellValue(i, "F6").ToString.Trim

                    Dim tstatus As String = GridView1.GetRowCellValue(i, "F7").ToString.Trim
                    Dim tSerial As String = GridView1.GetRowCellValue(i, "F8").ToString.Trim
                    Dim tintime As String = GridView1.GetRowCellValue(i, "F9").ToString.Trim
                    Dim tRetention As String = GridView1.GetRowCellValue(i, "F10").ToString.Trim


                    Dim ttempstation As String

                    ' For example, a row from a body workshop whose current station is "410-BDC
                    ' PBS IN" is reported under "PS1-Paint WorkShop". Every other row keeps its
                    ' own F4 value.
                    If tcurstc = "410-BDC PBS IN" Then
                        ttempstation = "PS1-Paint WorkShop"
                    Else
                        ttempstation = tWs
                    End If

                    ' The result is not used. The lookup matters only for the fields it sets,
                    ' which the insert below reads.
                    If getPartMaster(tvccode) = True Then

                    Else

                    End If

                    ' Each row opens and closes its own connection, and the Finally block closes
                    ' it even if the insert fails.
                    Dim cn2 As New SqlClient.SqlConnection
                    Dim cms2 As New SqlClient.SqlCommand
                    Dim da2 As New SqlDataAdapter
                    Dim ds2 As New DataSet
                    cn2.ConnectionString = ConnectionString
                    cn2.Open()
                    Try
                    cms2.Connection = cn2
                    cms2.CommandText = "INSERT INTO dbo.TB_eDIS_VC_WORKSHOP (vin,tps,plant,workshop,currentstation,vehiclecode,vehiclestatus,workshop_serialno,timeinto,retentiontime,station_report,user_created,date_created,model,partno,detail) " & vbCrLf &
                        "VALUES (@vin,@tps,@plant,@workshop,@currentstation,@vehiclecode,@vehiclestatus,@workshop_serialno,@timeinto,@retentiontime,@station_report,@user_created,GETDATE(),@model,@partno,@detail);"
                    cms2.Parameters.AddWithValue("@vin", tVin)
                    cms2.Parameters.AddWithValue("@tps", ttps)
                    cms2.Parameters.AddWithValue("@plant", tplant)
                    cms2.Parameters.AddWithValue("@workshop", tWs)
                    cms2.Parameters.AddWithValue("@currentstation", tcurstc)
                    cms2.Parameters.AddWithValue("@vehiclecode", tvccode)
                    cms2.Parameters.AddWithValue("@vehiclestatus", tstatus)
                    cms2.Parameters.AddWithValue("@workshop_serialno", tSerial)
                    cms2.Parameters.AddWithValue("@timeinto", tintime)
                    cms2.Parameters.AddWithValue("@retentiontime", tRetention)
                    cms2.Parameters.AddWithValue("@station_report", ttempstation)
                    cms2.Parameters.AddWithValue("@user_created", user)
                    ' If returns the empty string when the field is Nothing, so unmatched vehicle
                    ' codes are stored as empty strings rather than as NULL.
                    cms2.Parameters.AddWithValue("@model", If(tModel, ""))
                    cms2.Parameters.AddWithValue("@partno", If(tPartNo, ""))
                    cms2.Parameters.AddWithValue("@detail", If(tDetail, ""))
                    cms2.ExecuteNonQuery()
                    Finally
                    cn2.Close()
                    End Try

                    Dim tTemp As Integer
                    ' Assigning the Double quotient to an Integer rounds it. With RowCount 4, row
                    ' 1 gives 33.33, stored as 33, and row 2 gives 66.67, stored as 67, so the
                    ' Math.Round below has no fraction left to round.
                    tTemp = i * 100 / (GridView1.RowCount - 1)

                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(Math.Round(tTemp, 2, MidpointRounding.AwayFromZero).ToString & "%")
                    ' Pauses 10 ms per row, about one extra second for every hundred rows.
                    Threading.Thread.Sleep(10)
                Next

                Connect.Connection.Close()
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)

                Dim Connection As New SqlConnection(ConnectionString)
                Connection.Open()
                ' Each part number listed in this table is applied below to the workshop rows.
                Dim da As New SqlDataAdapter("SELECT * FROM TB_eDIS_VC_PARTCHK ORDER BY ID ASC ", Connection)
                Dim ds As DataSet = New DataSet("Pubs2")
                da.FillSchema(ds, SchemaType.Source, "TB_SEQ2")
                da.Fill(ds, "TB_SEQ2")
                Connection.Close()
                Dim dt As DataTable = ds.Tables("TB_SEQ2")

                For Each dr As DataRow In dt.Rows

                    Dim TEMP_PART As String = dr("partno").ToString


                    Dim cn3 As New SqlClient.SqlConnection
                    Dim myCommand3 As New SqlClient.SqlCommand
                    cn3.ConnectionString = ConnectionString
                    cn3.Open()
                    myCommand3.Connection = cn3
                    ' This update matches rows by part number across all workshops, not only the
                    ' rows just imported, and it runs once for each row of the list.
                    Dim sql3 As String = "UPDATE TB_eDIS_VC_WORKSHOP SET nocal=1 WHERE partno=@partno "
                    myCommand3.CommandText = sql3
                    myCommand3.Parameters.AddWithValue("@partno", TEMP_PART)
                    myCommand3.ExecuteNonQuery()
                    cn3.Close()

                Next
                DevExpress.XtraEditors.XtraMessageBox.Show("Import Success..")

            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Format Error!", "Error")

            End If

        Catch ex As Exception

            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
            ' The wait form is closed here as well because the exception may be raised while it is
            ' still showing.
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)
            Return
        End Try

    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Cleargrid()
    End Sub

    ''' <summary>
    ''' Looks up the first master row for the vehicle code and copies its partno, detail and model
    ''' into the form fields. Returns True on a match. On no match or any exception, it clears all
    ''' three fields and returns False, so no value carries over from the previous row.
    ''' </summary>
    Private Function getPartMaster(ByVal vccode As String) As Boolean
        Dim connection As New SqlConnection
        Try

            connection.ConnectionString = ConnectionString
            connection.Open()

            Dim i_SQL As String = "select * from TB_eDIS_VC_MASTER where  vc_code=@vc_code"
            Dim command As New SqlCommand(i_SQL, connection)
            command.Parameters.AddWithValue("@vc_code", vccode)
            Dim reader As SqlDataReader

            reader = command.ExecuteReader()
            If reader.HasRows Then
                ' The body returns on its first pass, so only the first matching row is read.
                While reader.Read()
                    tPartNo = reader("partno")
                    tDetail = reader("detail")
                    tModel = reader("model")

                    reader.Close()
                    connection.Close()
                    Return True
                End While
            Else

                tPartNo = Nothing
                tDetail = Nothing
                tModel = Nothing
                reader.Close()
                connection.Close()
                Return False
            End If
            reader.Close()
            connection.Close()

        Catch ex As Exception
            ' Any failure lands here, including a failure while reading one of the three columns,
            ' and the insert then stores empty strings for all three.
            tPartNo = Nothing
            tDetail = Nothing
            tModel = Nothing
            connection.Close()
            Return False
        End Try

    End Function


End Class
