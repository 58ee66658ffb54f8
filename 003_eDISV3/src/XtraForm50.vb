' Lets a user list finished-goods barcode header records whose system date falls in a chosen
' range, tick rows, give a reason, and reprint their labels. Load sets up the date editors and
' grid, copying grid view options from toggles on the main form, and binds an empty table; Search
' swaps in a table filled from the database, and Clear swaps back to an empty one. All three build
' the same eight columns, and the print handler reads cells by those names. Printing a ticked row
' writes one label command file under C:\PRINT, runs a batch file and waits for it, then logs the
' reprint with the entered reason.
Imports System.IO
Imports System.Globalization
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class XtraForm50
    ''' <summary>
    ''' The field table1 holds the empty table bound by Load and Clear; Search binds a different
    ''' table returned by GetPRINT_LABEL and does not update this field.
    ''' </summary>
    Dim AdddsPubs1 As New DataSet("AddPubs1")
    Dim table1 As DataTable = AdddsPubs1.Tables("GRIDVIEW1")
    Private Sub XtraForm50_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-----แสดงฟอร์ม Maximize-----
        Me.WindowState = FormWindowState.Maximized
        '================================

        DateEdit1.EditValue = DateTime.Now
        DateEdit2.EditValue = DateTime.Now
        '------Set Format Date------
        DateEdit1.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
        DateEdit2.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True
        '-----------------------------

        '-----GridView1-------
        GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        ' Each grid view option mirrors a checked setting on the main form, read once when this
        ' form loads, so later changes there do not reach an open form.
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
        '----------------------

        '-----Grid-----
        table1 = New DataTable
        table1.Columns.Add("CHK", GetType(Boolean))
        table1.Columns.Add("ID", GetType(Integer))
        table1.Columns.Add("SERIALNO", GetType(String))
        table1.Columns.Add("PARTNO", GetType(String))
        table1.Columns.Add("PARTNAME", GetType(String))
        table1.Columns.Add("PROD_DATE", GetType(DateTime))
        table1.Columns.Add("SYSUSER", GetType(String))
        table1.Columns.Add("SYSDATE", GetType(DateTime))
        GridControl1.DataSource = table1
        GridView1.BestFitColumns()
        '--------------
    End Sub
    ''' <summary>
    ''' Builds a fresh table with the grid's column layout and copies in every header row whose
    ''' SYSDATE day lies between the two dates, both inclusive. The dates must be yyyy-MM-dd strings
    ''' because the comparison is done on text.
    ''' </summary>
    Private Function GetPRINT_LABEL(ByVal Date1 As String, Date2 As String) As DataTable
        Dim AdddsPubs1 As New DataSet("AddPubs1")
        Dim table1 As DataTable = AdddsPubs1.Tables("GRIDVIEW1")
        table1 = New DataTable
        table1.Columns.Add("CHK", GetType(Boolean))
        table1.Columns.Add("ID", GetType(Integer))
        table1.Columns.Add("SERIALNO", GetType(String))
        table1.Columns.Add("PARTNO", GetType(String))
        table1.Columns.Add("PARTNAME", GetType(String))
        table1.Columns.Add("PROD_DATE", GetType(DateTime))
        table1.Columns.Add("SYSUSER", GetType(String))
        table1.Columns.Add("SYSDATE", GetType(DateTime))

        Using sqlConnection1 As New SqlConnection(ConnectionString)
        sqlConnection1.Open()
        ' CONVERT style 120 turns SYSDATE into yyyy-mm-dd text, truncated to 10 characters. A row
        ' stamped at 13:45 on the Date2 day becomes just that day, so it still passes BETWEEN and
        ' the range includes the whole end day.
        Dim sdaSamples As New SqlDataAdapter("SELECT * FROM TB_eDIS_FGBARCODE_HEADER WHERE CONVERT (VARCHAR(10),SYSDATE, 120)  between @Date1 And @Date2", sqlConnection1)
        sdaSamples.SelectCommand.Parameters.AddWithValue("@Date1", Date1)
        sdaSamples.SelectCommand.Parameters.AddWithValue("@Date2", Date2)
        Dim dsSamples As New DataSet("Pubs")
        ' FillSchema before Fill gives TB_SEQ the source column types and keys before the rows are
        ' loaded.
        sdaSamples.FillSchema(dsSamples, SchemaType.Source, "TB_SEQ")
        sdaSamples.Fill(dsSamples, "TB_SEQ")
        Dim dtParentTable As DataTable = dsSamples.Tables("TB_SEQ")
        Dim drParentRow As DataRow
        Dim index As Short = 0
        For Each drParentRow In dtParentTable.Rows
            ' CHK starts as 0, which the Boolean column stores as False, so every fetched row
            ' begins unticked. The ID text is converted back to Integer by the column type, and
            ' the two date values are copied as they are.
            table1.Rows.Add({0, drParentRow("ID").ToString, drParentRow("SERIALNO").ToString, drParentRow("PARTNO").ToString, drParentRow("PARTNAME").ToString, drParentRow("PROD_DATE"), drParentRow("SYSUSER").ToString, drParentRow("SYSDATE")})
        Next
        End Using
        Return table1
    End Function
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        ' The format matches the style 120 text in the query, so the string comparison orders days
        ' correctly.
        Dim Date1 As String = Format(DateEdit1.DateTime, "yyyy-MM-dd")
        Dim Date2 As String = Format(DateEdit2.DateTime, "yyyy-MM-dd")
        Me.GridControl1.DataSource = GetPRINT_LABEL(Date1, Date2)
        txtRemark.Text = Nothing
        '-------แปลงรูปแบบ date------
        Me.GridView1.Columns("PROD_DATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridView1.Columns("PROD_DATE").DisplayFormat.FormatString = "dd-MMM-yyyy"
        Me.GridView1.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridView1.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        '-----lock Grid-----
        GridView1.Columns("ID").OptionsColumn.ReadOnly = True
        GridView1.Columns("SERIALNO").OptionsColumn.ReadOnly = True
        GridView1.Columns("PARTNO").OptionsColumn.ReadOnly = True
        GridView1.Columns("PARTNAME").OptionsColumn.ReadOnly = True
        GridView1.Columns("PROD_DATE").OptionsColumn.ReadOnly = True
        GridView1.Columns("SYSUSER").OptionsColumn.ReadOnly = True
        GridView1.Columns("SYSDATE").OptionsColumn.ReadOnly = True

        GridView1.BestFitColumns()
    End Sub

    Private Sub sbPrint_Click(sender As Object, e As EventArgs) Handles sbPrint.Click
        ' If the grid shows no rows, the click does nothing and shows no message.
        If GridView1.RowCount > 0 Then
            If txtRemark.Text = "" Then
                XtraMessageBox.Show("กรุณากรอกเหตุผล!")
                Exit Sub
            End If
            Dim Count As Int16 = 0
            ' The loop counts ticked rows over row handles 0 to RowCount-1, the rows the view
            ' currently shows. Rows hidden by the auto filter row are neither counted here nor
            ' printed below.
            For i As Integer = 0 To GridView1.RowCount - 1
                Dim CHK As Boolean = (GridView1.GetRowCellValue(i, "CHK")).ToString
                If CHK = True Then
                    Count = Count + 1
                End If
            Next
            If Count = 0 Then
                XtraMessageBox.Show("กรุณาเลือกรายการ!") '--ตรวจสถานะ
                Exit Sub
            End If
            ' Nothing is printed or logged unless the user answers Yes.
            If XtraMessageBox.Show("คุณต้องการ Re Print ใช่หรือไม่ ?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                For index As Integer = 0 To GridView1.RowCount - 1
                    Dim CHK As Boolean = (GridView1.GetRowCellValue(index, "CHK")).ToString
                    Dim PART_NO As String = (GridView1.GetRowCellValue(index, "PARTNO")).ToString
                    Dim PART_NAME As String = (GridView1.GetRowCellValue(index, "PARTNAME")).ToString
                    Dim SERIAL_NO As String = (GridView1.GetRowCellValue(index, "SERIALNO")).ToString
                    If CHK = True Then
                        'Update ตัวที่ติ๊ก โดยการ insert ลงอีกตาราง
                        ''insert to serial reprint 
                        PRINT_FGBARCODE50x25(PART_NO, SERIAL_NO)
                        ' Writes one log row per ticked label, after its print job has finished.
                        ' If printing throws, that row is not logged. Single quotes in each value
                        ' are doubled so the SQL literal stays intact, USERSYS is left empty, and
                        ' the server's GETDATE supplies the time.
                        cmdSQLExecute("INSERT INTO TB_eDIS_FG_SERIAL_REPRINT (PARTNO,PARTNAME,SERIALNO,REMARK,USERSYS,DATESYS) VALUES('" & PART_NO.Replace("'", "''") & "','" & PART_NAME.Replace("'", "''") & "','" & SERIAL_NO.Replace("'", "''") & "','" & txtRemark.Text.Replace("'", "''") & "','',GETDATE())")
                    End If
                Next
                ' Only the remark is cleared afterwards; the ticks stay, so pressing Print again
                ' reprints the same rows.
                XtraMessageBox.Show("Re Print สำเร็จ!!")
                txtRemark.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Produces one 50 by 25 mm label by writing a TSPL job to C:\PRINT\CODE.TXT and running
    ''' C:\PRINT\PRINT.BAT hidden. The call blocks until the batch exits. The 200 ms pause at the
    ''' start spaces out consecutive labels, and the function always returns Nothing.
    ''' </summary>
    Private Function PRINT_FGBARCODE50x25(ByVal xPart As String, ByVal xFGBarcode As String)
        System.Threading.Thread.Sleep(200)
        PRINT_FGBARCODE50x25 = Nothing
        Dim sPartNoUpper As String
        Dim sFGBarcodeUpper As String
        sPartNoUpper = xPart.ToUpper
        sFGBarcodeUpper = xFGBarcode.ToUpper
        Dim strPath As String
        Dim strFolder As String = "C:\PRINT\"
        If Not System.IO.Directory.Exists(strFolder) Then
            System.IO.Directory.CreateDirectory(strFolder)
        End If
        strPath = strFolder & "CODE.TXT"
        ' Deleting and recreating an empty file matters because the writer below opens in append
        ' mode; without it, each job would be added after the previous one.
        If System.IO.File.Exists(strPath) = True Then
            System.IO.File.Delete(strPath)
        End If
        Dim fs As FileStream = Nothing
        If Not File.Exists(strPath) Then
            fs = File.Create(strPath)
            Using fs
            End Using
        End If

        ' The xpml wrapper lines enclose the commands in a page block. SIZE and the 25 mm pitch
        ' both describe the same label height.
        Dim sTSPL01 As String = "<xpml><page quantity='0' pitch='25.0 mm'></xpml>SIZE 50 mm, 25 mm"
        Dim sTSPL02 As String = "DIRECTION 0,0"
        Dim sTSPL03 As String = "REFERENCE 0,0"
        Dim sTSPL04 As String = "OFFSET 0 mm"
        Dim sTSPL05 As String = "SET PEEL OFF"
        Dim sTSPL06 As String = "SET CUTTER OFF"
        Dim sTSPL07 As String = "SET PARTIAL_CUTTER OFF"
        Dim sTSPL08 As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='25.0 mm'></xpml>SET TEAR ON"
        Dim sTSPL09 As String = "CLS"
        Dim sTSPL10 As String = "CODEPAGE 1254"
        ' TSPL TEXT takes x,y in dots, font, rotation, and x and y magnification. Rotation 180
        ' prints the part number upside down relative to the feed, at double size in font 1.
        Dim sTSPL11 As String = "TEXT 279,170,""1"",180,2,2,""" & sPartNoUpper & """"
        ' The BARCODE fields are x, y, symbology, height 83 dots, human-readable 0 (off), rotation
        ' 180, and narrow and wide bar widths 2 and 4. The readable serial is printed separately
        ' by the TEXT line that follows.
        Dim sTSPL12 As String = "BARCODE 351,141,""EAN128"",83,0,180,2,4,""" & sFGBarcodeUpper & """"
        Dim sTSPL13 As String = "TEXT 300,49,""3"",180,1,1,""" & sFGBarcodeUpper & """"
        Dim sTSPL14 As String = "PRINT 1,1"
        Dim sTSPL15 As String = "<xpml></page></xpml><xpml><end/></xpml>"
        ' Values are upper-cased before being placed in the commands, so the barcode and its text
        ' always match.
        Using sw As StreamWriter = New StreamWriter(strPath, True)
            sw.WriteLine(sTSPL01)
            sw.WriteLine(sTSPL02)
            sw.WriteLine(sTSPL03)
            sw.WriteLine(sTSPL04)
            sw.WriteLine(sTSPL05)
            sw.WriteLine(sTSPL06)
            sw.WriteLine(sTSPL07)
            sw.WriteLine(sTSPL08)
            sw.WriteLine(sTSPL09)
            sw.WriteLine(sTSPL10)
            sw.WriteLine(sTSPL11)
            sw.WriteLine(sTSPL12)
            sw.WriteLine(sTSPL13)
            sw.WriteLine(sTSPL14)
            sw.WriteLine(sTSPL15)
        End Using
        ' WaitForExit makes the next label wait until the batch is done, so CODE.TXT is not
        ' deleted and rewritten while the batch may still be reading it.
        Dim info1 As New System.Diagnostics.ProcessStartInfo("C:\PRINT\PRINT.BAT")
        info1.WindowStyle = ProcessWindowStyle.Hidden
        Dim p1 As System.Diagnostics.Process
        p1 = New System.Diagnostics.Process()
        p1.StartInfo = info1
        p1.Start()
        p1.WaitForExit()
        p1.Dispose()
    End Function
    ''' <summary>
    ''' Same flow as PRINT_FGBARCODE50x25, but the job declares a 60 by 35 mm label with a 35 mm
    ''' pitch, and the text and barcode coordinates are moved to fit.
    ''' </summary>
    Private Function PRINT_FGBARCODE50x20(ByVal xPart As String, ByVal xFGBarcode As String)
        System.Threading.Thread.Sleep(200)
        PRINT_FGBARCODE50x20 = Nothing
        Dim sPartNoUpper As String
        Dim sFGBarcodeUpper As String
        sPartNoUpper = xPart.ToUpper
        sFGBarcodeUpper = xFGBarcode.ToUpper
        Dim strPath As String
        Dim strFolder As String = "C:\PRINT\"
        If Not System.IO.Directory.Exists(strFolder) Then
            System.IO.Directory.CreateDirectory(strFolder)
        End If
        strPath = strFolder & "CODE.TXT"
        If System.IO.File.Exists(strPath) = True Then
            System.IO.File.Delete(strPath)
        End If
        Dim fs As FileStream = Nothing
        If Not File.Exists(strPath) Then
            fs = File.Create(strPath)
            Using fs
            End Using
        End If

        Dim sTSPL01 As String = "<xpml><page quantity='0' pitch='35.0 mm'></xpml>SIZE 60 mm, 35 mm"
        Dim sTSPL02 As String = "DIRECTION 0,0"
        Dim sTSPL03 As String = "REFERENCE 0,0"
        Dim sTSPL04 As String = "OFFSET 0 mm"
        Dim sTSPL05 As String = "SET PEEL OFF"
        Dim sTSPL06 As String = "SET CUTTER OFF"
        Dim sTSPL07 As String = "SET PARTIAL_CUTTER OFF"
        Dim sTSPL08 As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='35.0 mm'></xpml>SET TEAR ON"
        Dim sTSPL09 As String = "CLS"
        Dim sTSPL10 As String = "CODEPAGE 1254"
        Dim sTSPL11 As String = "TEXT 374,220,""1"",180,2,2,""" & sPartNoUpper & """"
        Dim sTSPL12 As String = "BARCODE 399,191,""EAN128"",83,0,180,2,4,""" & sFGBarcodeUpper & """"
        Dim sTSPL13 As String = "TEXT 347,99,""3"",180,1,1,""" & sFGBarcodeUpper & """"
        Dim sTSPL14 As String = "PRINT 1,1"
        Dim sTSPL15 As String = "<xpml></page></xpml><xpml><end/></xpml>"
        Using sw As StreamWriter = New StreamWriter(strPath, True)
            sw.WriteLine(sTSPL01)
            sw.WriteLine(sTSPL02)
            sw.WriteLine(sTSPL03)
            sw.WriteLine(sTSPL04)
            sw.WriteLine(sTSPL05)
            sw.WriteLine(sTSPL06)
            sw.WriteLine(sTSPL07)
            sw.WriteLine(sTSPL08)
            sw.WriteLine(sTSPL09)
            sw.WriteLine(sTSPL10)
            sw.WriteLine(sTSPL11)
            sw.WriteLine(sTSPL12)
            sw.WriteLine(sTSPL13)
            sw.WriteLine(sTSPL14)
            sw.WriteLine(sTSPL15)
        End Using
        Dim info1 As New System.Diagnostics.ProcessStartInfo("C:\PRINT\PRINT.BAT")
        info1.WindowStyle = ProcessWindowStyle.Hidden
        Dim p1 As System.Diagnostics.Process
        p1 = New System.Diagnostics.Process()
        p1.StartInfo = info1
        p1.Start()
        p1.WaitForExit()
    End Function
    ''' <summary>
    ''' Rebinds an empty table with the same eight columns as Load, discarding any search results
    ''' and ticks. The remark text is left as it was.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        table1 = New DataTable
        table1.Columns.Add("CHK", GetType(Boolean))
        table1.Columns.Add("ID", GetType(Integer))
        table1.Columns.Add("SERIALNO", GetType(String))
        table1.Columns.Add("PARTNO", GetType(String))
        table1.Columns.Add("PARTNAME", GetType(String))
        table1.Columns.Add("PROD_DATE", GetType(DateTime))
        table1.Columns.Add("SYSUSER", GetType(String))
        table1.Columns.Add("SYSDATE", GetType(DateTime))
        GridControl1.DataSource = table1
        GridView1.BestFitColumns()
    End Sub


End Class
