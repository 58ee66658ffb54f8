' Issues finished-goods serial numbers for a chosen part and prints one barcode label for each
' serial. The user picks a part type, then a part from a lookup filled from TB_eDIS_MASTER. On a
' confirmed print, each requested label takes that day's highest run number for the part from
' TB_eDIS_FG_SERIAL, inserts the next serial there, and sends a label to the printer through a
' text file and a batch script. The upper grid shows only the serials of the latest batch, while
' the lower grid keeps one summary row per batch for as long as the form is open. Serial numbers
' and the day filter depend on getDateCode having first set txtDate and txtDateCode.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Public Class XtraForm54

    ''' <summary>
    ''' Backing table of the first grid. Load and every confirmed print replace it with a fresh
    ''' nine-column table, so it holds the serials of one batch at a time.
    ''' </summary>
    Dim AdddsPubs1 As New DataSet("AddPubs1")
    Dim table1 As DataTable = AdddsPubs1.Tables("GRIDVIEW1")
    ''' <summary>
    ''' Backing table of the second grid. It is built once in Load and then only appended to, one
    ''' row per printed batch.
    ''' </summary>
    Dim AdddsPubs2 As New DataSet("AddPubs2")
    Dim table2 As DataTable = AdddsPubs2.Tables("GRIDVIEW2")

    Private Sub XtraForm54_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Display options for both grids follow the matching check items on frmMain.
        If frmMain.sColumnAutoWidth.Checked = True Then
            GridView1.OptionsView.ColumnAutoWidth = True
            GridView2.OptionsView.ColumnAutoWidth = True
        Else
            GridView1.OptionsView.ColumnAutoWidth = False
            GridView2.OptionsView.ColumnAutoWidth = False
        End If

        If frmMain.sShowColumnHeaders.Checked = True Then
            GridView1.OptionsView.ShowColumnHeaders = True
            GridView2.OptionsView.ShowColumnHeaders = True
        Else
            GridView1.OptionsView.ShowColumnHeaders = False
            GridView2.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            GridView1.OptionsView.ShowFooter = True
            GridView2.OptionsView.ShowFooter = True
        Else
            GridView1.OptionsView.ShowFooter = False
            GridView2.OptionsView.ShowFooter = False
        End If

        ' Selects the first part type so that the part lookup, which filters on cboType.Text when
        ' it gets focus, has a type to filter by.
        cboType.SelectedIndex = 0

        ' These column names must match the names SettingGridview looks up; a name missing here
        ' leaves GridView1.Columns(name) returning nothing, and the caption assignment then
        ' throws.
        table1 = New DataTable
        table1.Columns.Add("no", GetType(Integer))
        table1.Columns.Add("partno", GetType(String))
        table1.Columns.Add("partname", GetType(String))
        table1.Columns.Add("parttype", GetType(String))
        table1.Columns.Add("partcode", GetType(String))
        table1.Columns.Add("datecode", GetType(String))
        table1.Columns.Add("runno", GetType(Integer))
        table1.Columns.Add("serialno", GetType(String))
        table1.Columns.Add("datesys", GetType(Date))
        ' The data source is bound before SettingGridview runs because the grid columns it
        ' configures are created from this table.
        GridControl1.DataSource = table1
        SettingGridview()


        table2 = New DataTable
        table2.Columns.Add("no", GetType(Integer))
        table2.Columns.Add("partno", GetType(String))
        table2.Columns.Add("partname", GetType(String))
        table2.Columns.Add("parttype", GetType(String))
        table2.Columns.Add("partcode", GetType(String))
        table2.Columns.Add("datecode", GetType(String))
        table2.Columns.Add("qty", GetType(Integer))
        table2.Columns.Add("createcode", GetType(String))
        table2.Columns.Add("datesys", GetType(Date))
        GridControl2.DataSource = table2
        SettingGridview2()

        ' Also fills txtDate, which GetMaxID later uses as its day filter.
        txtDateCode.Text = getDateCode()

    End Sub

    Private Sub SettingGridview()
        Dim aView As GridView
        aView = CType(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("no").Caption = "No."
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("partname").Caption = "Part Name"
        GridView1.Columns("parttype").Caption = "Part Type"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("datecode").Caption = "Date Code"
        GridView1.Columns("runno").Caption = "Run No."
        GridView1.Columns("serialno").Caption = "Serial No."
        GridView1.Columns("datesys").Caption = "Date Sys"
        GridView1.Columns("datesys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("datesys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.BestFitColumns()
        ' Puts a row count under the first column, "no". It is visible only when the footer option
        ' from frmMain is on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Clear()
        ' Gives every column a checked-list filter popup, so users tick values instead of typing
        ' conditions.
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub

    ''' <summary>
    ''' Does the same setup as SettingGridview for the batch summary grid, with qty and createcode
    ''' in place of runno and serialno. It is called again after each batch row is added, so the
    ''' columns are best-fitted to the new row.
    ''' </summary>
    Private Sub SettingGridview2()
        Dim aView As GridView
        aView = CType(GridControl2.FocusedView, GridView)
        GridView2.OptionsFind.AlwaysVisible = False
        GridView2.ExpandAllGroups()
        GridView2.Columns("no").Caption = "No."
        GridView2.Columns("partno").Caption = "Part No."
        GridView2.Columns("partname").Caption = "Part Name"
        GridView2.Columns("parttype").Caption = "Part Type"
        GridView2.Columns("partcode").Caption = "Part Code"
        GridView2.Columns("datecode").Caption = "Date Code"
        GridView2.Columns("qty").Caption = "Qty."
        GridView2.Columns("createcode").Caption = "Create Code"
        GridView2.Columns("datesys").Caption = "Date Sys"
        GridView2.Columns("datesys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView2.Columns("datesys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView2.BestFitColumns()
        GridView2.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView2.GroupSummary.Clear()

        For i As Integer = 0 To GridView2.Columns.Count - 1
            GridView2.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub

    ''' <summary>
    ''' Asks for confirmation, rebuilds the serial table, and computes the date code and a batch
    ''' code. For each label it then reads the next run number, inserts the serial, shows it and
    ''' prints it, and finally adds one summary row. Any exception, including a non-numeric
    ''' quantity, stops the loop at that point and is shown in a message box. Serials inserted and
    ''' labels printed before that stay in place, and no summary row is added.
    ''' </summary>
    Private Sub sbPrint_Click(sender As Object, e As EventArgs) Handles sbPrint.Click
        Try
            If XtraMessageBox.Show("คุณต้องการ Print  S/N :" & cboPart.Text & vbNewLine & _
                                   "จำนวน : " & txtQty.Text & "  ?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' A quantity of zero or less leaves everything as it was and shows no message.
                If CInt(txtQty.Text) > 0 Then
                    ' A new table for each batch clears the upper grid, so it lists only this
                    ' batch.
                    table1 = New DataTable

                    table1.Columns.Add("no", GetType(Integer))
                    table1.Columns.Add("partno", GetType(String))
                    table1.Columns.Add("partname", GetType(String))
                    table1.Columns.Add("parttype", GetType(String))
                    table1.Columns.Add("partcode", GetType(String))
                    table1.Columns.Add("datecode", GetType(String))
                    table1.Columns.Add("runno", GetType(Integer))
                    table1.Columns.Add("serialno", GetType(String))
                    table1.Columns.Add("datesys", GetType(Date))
                    GridControl1.DataSource = table1
                    SettingGridview()

                    ' Recomputes the date code and txtDate from DateServer just before numbering,
                    ' so a form left open overnight numbers by the current day.
                    txtDateCode.Text = getDateCode()
                    ' One batch code, the part code plus a timestamp to the second, is written to
                    ' every serial of the batch and to its summary row, which links the two.
                    Dim iCreateCode As String = txtPartCode.Text & " " & _
                                                Format(DateServer(), "yyyyMMdd HHmmss")
                    ' The conversion to Int16 throws for quantities above 32767, and the Catch
                    ' reports it.
                    Dim iQty As Int16 = txtQty.Text
                    For Q As Int16 = 1 To iQty
                        ' Read inside the loop, after the previous label's insert has completed. A
                        ' batch of three on a day whose highest run for the part is 4 gets runs 5,
                        ' 6 and 7. A part with no serials that day starts at 1, because GetMaxID
                        ' returns 0.
                        Dim iRun As Integer = GetMaxID(cboPart.Text, txtDate.Text) + 1
                        ' Pads the run number to at least three digits. Run 7 gives part code &
                        ' date code & "007", while run 1234 keeps all four digits.
                        Dim iSerialNo As String = txtPartCode.Text & txtDateCode.Text & iRun.ToString("000")

                        ' Each label uses its own connection, opened after the parameters are set
                        ' and closed by the Using block.
                        Using insertConn As New SqlConnection(ConnectionString)
                            Dim CMDInsert As New SqlCommand("INSERT INTO TB_eDIS_FG_SERIAL (partno,partname,parttype,partcode,datecode,runno,serialno,usersys,datesys,create_code) " & vbNewLine & _
                                            "VALUES(@partno,@partname,@parttype,@partcode,@datecode,@runno,@serialno,'',GETDATE(),@create_code)", insertConn)
                            With CMDInsert.Parameters
                                .AddWithValue("@partno", cboPart.Text)
                                .AddWithValue("@partname", txtPartname.Text)
                                .AddWithValue("@parttype", cboType.Text)
                                .AddWithValue("@partcode", txtPartCode.Text)
                                .AddWithValue("@datecode", txtDateCode.Text)
                                .AddWithValue("@runno", CStr(iRun))
                                .AddWithValue("@serialno", iSerialNo)
                                .AddWithValue("@create_code", iCreateCode)
                            End With
                            insertConn.Open()
                            CMDInsert.ExecuteNonQuery()
                        End Using

                        Dim row As DataRow = table1.NewRow()
                        ' GridView1.RowCount counts the rows already shown from the freshly
                        ' created table, so the upper grid numbers the batch 1, 2, 3 and onward.
                        row("no") = GridView1.RowCount + 1
                        row("partno") = cboPart.Text
                        row("partname") = txtPartname.Text
                        row("parttype") = cboType.Text
                        row("partcode") = txtPartCode.Text
                        row("datecode") = txtDateCode.Text
                        row("runno") = iRun
                        row("serialno") = iSerialNo
                        row("datesys") = Date.Now()
                        table1.Rows.Add(row)
                        GridView1.BestFitColumns()
                        ' Printing comes after the insert, so a label is produced only for a
                        ' serial already stored.
                        Call PRINT_FGBARCODE50x25(cboPart.Text, iSerialNo)
                    Next

                    ' This row goes into table2, which is never rebuilt, so earlier batches stay
                    ' listed.
                    Dim row2 As DataRow = table2.NewRow()
                    row2("no") = GridView2.RowCount + 1
                    row2("partno") = cboPart.Text
                    row2("partname") = txtPartname.Text
                    row2("parttype") = cboType.Text
                    row2("partcode") = txtPartCode.Text
                    row2("datecode") = txtDateCode.Text
                    ' Stores the quantity as typed, not a count of the labels produced.
                    row2("qty") = txtQty.Text
                    row2("createcode") = iCreateCode
                    row2("datesys") = Date.Now()
                    table2.Rows.Add(row2)
                    Call SettingGridview2()
                    XtraMessageBox.Show("สร้างสำเร็จ!")

                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one 50 x 25 mm label. It rewrites C:\PRINT\CODE.TXT with printer commands for the
    ''' part text, a barcode of the serial and the serial in plain text, then runs
    ''' C:\PRINT\PRINT.BAT in a hidden window and blocks until the script exits. Both inputs are
    ''' upper-cased first.
    ''' </summary>
    Private Function PRINT_FGBARCODE50x25(ByVal xPart As String, ByVal xFGBarcode As String)

        System.Threading.Thread.Sleep(200)  ' พัก 0.2 วิ้

        Dim xPart_ As String = xPart.ToUpper
        Dim xFGBarcode_ As String = xFGBarcode.ToUpper

        Dim DIR_path As String = "C:\PRINT\"
        Dim myFile As String
        ' Creates the folder on first use so the command file can be written.
        If (Not System.IO.Directory.Exists(DIR_path)) Then
            System.IO.Directory.CreateDirectory(DIR_path)
        End If

        '1. DELETE
        myFile = DIR_path & "CODE.TXT"
        ' Deleting and then recreating the file leaves it empty, so the appending writer below
        ' writes only this label's commands.
        If System.IO.File.Exists(myFile) Then
            System.IO.File.Delete(myFile)
        End If

        '2. CREATE 
        Dim FS As System.IO.FileStream = Nothing
        If Not System.IO.File.Exists(myFile) Then
            FS = System.IO.File.Create(myFile)
            Using FS
            End Using
        End If

        ' The first command line declares the label size as 50 mm by 25 mm.
        Dim XPML1 As String = "<xpml><page quantity='0' pitch='25.0 mm'></xpml>" & _
                             "SIZE 50 mm, 25 mm"
        Dim XPML1_1 As String = "DIRECTION 0,0"
        Dim XPML1_2 As String = "REFERENCE 0,0"
        Dim XPML1_3 As String = "OFFSET 0 mm"
        Dim XPML1_4 As String = "SET PEEL OFF"
        Dim XPML1_5 As String = "SET CUTTER OFF"
        Dim XPML1_6 As String = "SET PARTIAL_CUTTER OFF"


        Dim XPML2 As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='25.0 mm'></xpml>" & _
                              "SET TEAR ON"
        Dim XPML2_1 As String = "CLS"
        Dim XPML2_2 As String = "CODEPAGE 1254"
        ' The part text and the serial are placed between double quotes exactly as given, so
        ' neither value may contain a double quote.
        Dim XPML2_3 As String = "TEXT 279,170,""1"",180,2,2,""" & xPart_ & """"
        Dim XPML2_4 As String = "BARCODE 351,141,""EAN128"",83,0,180,2,4,""" & xFGBarcode_ & """"
        Dim XPML2_5 As String = "TEXT 300,49,""3"",180,1,1,""" & xFGBarcode_ & """"
        Dim XPML2_6 As String = "PRINT 1,1"

        Dim XPML3 As String = "<xpml></page></xpml><xpml><end/></xpml>"

        ' Closing the writer at End Using flushes the file before the script starts.
        Using sWriter As New IO.StreamWriter(myFile, True)
            sWriter.WriteLine(XPML1)
            sWriter.WriteLine(XPML1_1)
            sWriter.WriteLine(XPML1_2)
            sWriter.WriteLine(XPML1_3)
            sWriter.WriteLine(XPML1_4)
            sWriter.WriteLine(XPML1_5)
            sWriter.WriteLine(XPML1_6)
            sWriter.WriteLine(XPML2)
            sWriter.WriteLine(XPML2_1)
            sWriter.WriteLine(XPML2_2)
            sWriter.WriteLine(XPML2_3)
            sWriter.WriteLine(XPML2_4)
            sWriter.WriteLine(XPML2_5)
            sWriter.WriteLine(XPML2_6)
            sWriter.WriteLine(XPML3)
        End Using

        '4. RUN
        Dim psi As ProcessStartInfo = New ProcessStartInfo("C:\PRINT\PRINT.BAT")
        psi.WindowStyle = ProcessWindowStyle.Hidden
        Dim P As New System.Diagnostics.Process
        P.StartInfo = psi
        P.Start()
        ' Waiting for the script to exit keeps the next loop iteration from deleting CODE.TXT
        ' while the script may still be using it.
        P.WaitForExit()

    End Function

    '-------------------------------------------------------------------------------------------------------------------------------
    Private Function PRINT_FGBARCODE60x35(ByVal xPart As String, ByVal xFGBarcode As String)

        ' Follows the same steps as PRINT_FGBARCODE50x25 but for a 60 x 35 mm label. Only the
        ' size, pitch and placement coordinates differ.
        System.Threading.Thread.Sleep(200)  ' พัก 0.2 วิ้

        Dim xPart_ As String = xPart.ToUpper
        Dim xFGBarcode_ As String = xFGBarcode.ToUpper

        Dim DIR_path As String = "C:\PRINT\"
        Dim myFile As String
        If (Not System.IO.Directory.Exists(DIR_path)) Then
            System.IO.Directory.CreateDirectory(DIR_path)
        End If

        '1. DELETE
        myFile = DIR_path & "CODE.TXT"
        If System.IO.File.Exists(myFile) Then
            System.IO.File.Delete(myFile)
        End If

        '2. CREATE 
        Dim FS As System.IO.FileStream = Nothing
        If Not System.IO.File.Exists(myFile) Then
            FS = System.IO.File.Create(myFile)
            Using FS
            End Using
        End If

        Dim XPML1 As String = "<xpml><page quantity='0' pitch='35.0 mm'></xpml>" & _
                             "SIZE 60 mm, 35 mm"
        Dim XPML1_1 As String = "DIRECTION 0,0"
        Dim XPML1_2 As String = "REFERENCE 0,0"
        Dim XPML1_3 As String = "OFFSET 0 mm"
        Dim XPML1_4 As String = "SET PEEL OFF"
        Dim XPML1_5 As String = "SET CUTTER OFF"
        Dim XPML1_6 As String = "SET PARTIAL_CUTTER OFF"


        Dim XPML2 As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='35.0 mm'></xpml>" & _
                              "SET TEAR ON"
        Dim XPML2_1 As String = "CLS"
        Dim XPML2_2 As String = "CODEPAGE 1254"
        Dim XPML2_3 As String = "TEXT 316,222,""1"",180,2,2,""" & xPart_ & """"
        Dim XPML2_4 As String = "BARCODE 399,191,""EAN128"",83,0,180,2,4,""" & xFGBarcode_ & """"
        Dim XPML2_5 As String = "TEXT 347,99,""3"",180,1,1,""" & xFGBarcode_ & """"
        Dim XPML2_6 As String = "PRINT 1,1"

        Dim XPML3 As String = "<xpml></page></xpml><xpml><end/></xpml>"

        Using sWriter As New IO.StreamWriter(myFile, True)
            sWriter.WriteLine(XPML1)
            sWriter.WriteLine(XPML1_1)
            sWriter.WriteLine(XPML1_2)
            sWriter.WriteLine(XPML1_3)
            sWriter.WriteLine(XPML1_4)
            sWriter.WriteLine(XPML1_5)
            sWriter.WriteLine(XPML1_6)
            sWriter.WriteLine(XPML2)
            sWriter.WriteLine(XPML2_1)
            sWriter.WriteLine(XPML2_2)
            sWriter.WriteLine(XPML2_3)
            sWriter.WriteLine(XPML2_4)
            sWriter.WriteLine(XPML2_5)
            sWriter.WriteLine(XPML2_6)
            sWriter.WriteLine(XPML3)
        End Using

        '4. RUN
        Dim psi As ProcessStartInfo = New ProcessStartInfo("C:\PRINT\PRINT.BAT")
        psi.WindowStyle = ProcessWindowStyle.Hidden
        Dim P As New System.Diagnostics.Process
        P.StartInfo = psi
        P.Start()
        P.WaitForExit()

    End Function


    ''' <summary>
    ''' Builds the date code from three parts: YearServer of the four-digit year, MonthServer of the
    ''' month number, and the two-digit day, so day 5 ends the code with "05". Along the way it
    ''' writes txtDate as yyyy-MM-dd, the exact form GetMaxID compares against.
    ''' </summary>
    Private Function getDateCode() As String
        Dim DateToDay As Date = DateServer()
        txtDate.Text = Format(DateToDay, "yyyy-MM-dd")
        Dim Y_ As String = YearServer(Format(DateToDay, "yyyy"))
        Dim M_ As String = MonthServer(CInt(Format(DateToDay, "MM")))
        Dim D_ As String = Format(DateToDay, "dd")
        Return Y_ & M_ & D_
    End Function

    ''' <summary>
    ''' The list is queried again every time the lookup gets focus, so it follows the part type
    ''' chosen at that moment.
    ''' </summary>
    Private Sub cboPart_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPart.GotFocus
        Try
            Using SQLCon As New SqlConnection(ConnectionString)
            SQLCon.Open()
            ' The column aliases Model, PartNo, Name and Code are the names
            ' cboPart_EditValueChanged reads from the selected row, so the two must stay in step.
            Dim ada As New SqlDataAdapter("SELECT model as 'Model',partno as 'PartNo',detail as 'Name',parttype as 'Type',partcode as 'Code' FROM TB_eDIS_MASTER WHERE parttype=@parttype " & " Order by partno asc", SQLCon)
            ada.SelectCommand.Parameters.AddWithValue("@parttype", cboType.Text)
            Dim ds As New DataSet()
            ada.Fill(ds, "Material Code")
            cboPart.Properties.DataSource = ds.Tables("Material Code").DefaultView
            cboPart.Properties.DisplayMember = "PartNo"
            cboPart.Properties.NullText = ""
            ' The part number is both the display and the value, so cboPart.Text is the part
            ' number used by the inserts and by GetMaxID.
            cboPart.Properties.ValueMember = "PartNo"
            SQLCon.Close()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the model, part code and name from the selected lookup row. With no row selected, the
    ''' code and name are cleared but txtModel keeps its previous value. The date code is refreshed
    ''' in both cases.
    ''' </summary>
    Private Sub cboPart_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPart.EditValueChanged
        Dim editor As LookUpEdit = CType(sender, LookUpEdit)
        Dim row As DataRowView = CType(editor.GetSelectedDataRow(), DataRowView)
        If (row IsNot Nothing) Then
            txtDateCode.Text = getDateCode()
            txtModel.Text = row("Model")
            txtPartCode.Text = row("Code")
            txtPartname.Text = row("Name")
        Else
            txtDateCode.Text = getDateCode()
            txtPartCode.Text = Nothing
            txtPartname.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the highest run number stored for the part on the given day, or 0 when there is
    ''' none.
    ''' </summary>
    Private Function GetMaxID(ByVal PartNo As String, ByVal DateToDay As String) As Integer
        ' CONVERT style 120 gives yyyy-mm-dd hh:mi:ss, and VARCHAR(10) keeps only the date part,
        ' which matches DateToDay in the form getDateCode writes.
        Dim sql As String = "SELECT ISNULL(MAX(runno),0) FROM TB_eDIS_FG_SERIAL WHERE partno=@partno AND CONVERT (VARCHAR(10),datesys, 120) = @datetoday"
        Using SQLConnect As New SqlConnection(ConnectionString)
            Dim CMD As New SqlCommand
            With CMD
                .Connection = SQLConnect
                .CommandText = sql
                .Parameters.AddWithValue("@partno", PartNo)
                .Parameters.AddWithValue("@datetoday", DateToDay)
            End With
            SQLConnect.Open()
            ' The scalar is read as Int64 and narrowed to Integer on return.
            Dim runNo As Long = Convert.ToInt64(CMD.ExecuteScalar)
            SQLConnect.Close()
            Return runNo
        End Using
    End Function

End Class
