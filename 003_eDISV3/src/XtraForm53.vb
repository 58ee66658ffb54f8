' Generates finished-goods serial numbers in batches. The user picks a part type and a part from
' master data, enters a quantity, and each confirmed batch writes one serial row and one
' production-plan row per unit to SQL Server. Choosing a part fills model, code and name, and
' refreshes the date code through getDateCode, which also sets the day that GetMaxRunNo counts
' within. GridView1 is rebuilt for every batch to list only the serials just created, while
' GridView2 gains one summary row per batch for as long as the form is open.
Imports System.Linq
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.Data
Imports System.Drawing.Printing
Imports System.IO.Ports

Public Class XtraForm53

    ''' <summary>
    ''' The DataSets are created empty, so table1 and table2 are Nothing here until Load replaces
    ''' them with tables built in code.
    ''' </summary>
    Private AdddsPubs1 As New DataSet("AddPubs1")
    Dim table1 As DataTable = AdddsPubs1.Tables("GRIDVIEW1")
    Private AdddsPubs2 As New DataSet("AddPubs2")
    Dim table2 As DataTable = AdddsPubs2.Tables("GRIDVIEW2")

    Private Sub XtraForm53_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The three display options of both grids copy check items on frmMain once, at load.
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

        ' Selecting the first type at load gives cboPart_GotFocus a parttype to filter on the
        ' first time the part list is opened.
        cboType.SelectedIndex = 0

        ' These column names are the keys that SettingGridview captions and sbPrint_Click fills.
        ' sbPrint_Click rebuilds the same schema, so both places must change together.
        table1 = New DataTable
        table1.Columns.Add("no", GetType(Integer))
        table1.Columns.Add("partno", GetType(String))
        table1.Columns.Add("partname", GetType(String))
        table1.Columns.Add("parttype", GetType(String))
        table1.Columns.Add("partcode", GetType(String))
        table1.Columns.Add("datecode", GetType(String))
        table1.Columns.Add("runno", GetType(Integer))
        table1.Columns.Add("serialno", GetType(String))
        table1.Columns.Add("datesys", GetType(DateTime))
        GridControl1.DataSource = table1

        SettingGridview()


        ' table2 is built only here, so batch summary rows pile up across prints for the life of
        ' the form.
        table2 = New DataTable
        table2.Columns.Add("no", GetType(Integer))
        table2.Columns.Add("partno", GetType(String))
        table2.Columns.Add("partname", GetType(String))
        table2.Columns.Add("parttype", GetType(String))
        table2.Columns.Add("partcode", GetType(String))
        table2.Columns.Add("datecode", GetType(String))
        table2.Columns.Add("qty", GetType(Integer))
        table2.Columns.Add("createcode", GetType(String))
        table2.Columns.Add("datesys", GetType(DateTime))
        GridControl2.DataSource = table2

        SettingGridview2()


        txtDateCode.Text = getDateCode()
    End Sub

    ''' <summary>
    ''' Must run after GridControl1.DataSource is set, because the columns captioned here by name
    ''' are the ones the grid created from table1.
    ''' </summary>
    Private Sub SettingGridview()
        Dim view As GridView = CType(GridControl1.FocusedView, GridView)
        GridView1.OptionsFind.AlwaysVisible = False 'กำหนดค่าเป็น TRUE ถ้าต้นการให้มีช่อง Find ขึ้นมา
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
        GridView1.Columns("datesys").DisplayFormat.FormatType = FormatType.DateTime
        GridView1.Columns("datesys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.BestFitColumns()

        ' Columns(0) is the "no" column. Its Count summary puts the row total in the footer, which
        ' shows only if ShowFooter was turned on in Load.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Clear()

        For ICol = 0 To GridView1.Columns.Count - 1
            'แสดง Filter Icon ในทุก Column อัตโนมัติ
            GridView1.Columns(ICol).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub
    ''' <summary>
    ''' Same layout as SettingGridview, applied to table2's columns. It runs again after each batch
    ''' row is added, so BestFitColumns resizes to the new content.
    ''' </summary>
    Private Sub SettingGridview2()
        Dim view As GridView = CType(GridControl2.FocusedView, GridView)
        GridView2.OptionsFind.AlwaysVisible = False 'กำหนดค่าเป็น TRUE ถ้าต้นการให้มีช่อง Find ขึ้นมา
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
        GridView2.Columns("datesys").DisplayFormat.FormatType = FormatType.DateTime
        GridView2.Columns("datesys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView2.BestFitColumns()

        GridView2.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView2.GroupSummary.Clear()

        For ICol = 0 To GridView2.Columns.Count - 1

            'แสดง Filter Icon ในทุก Column อัตโนมัติ
            GridView2.Columns(ICol).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList


        Next

    End Sub

    ''' <summary>
    ''' After the Yes confirmation and a positive quantity, a fresh table1 is started and the date
    ''' code is refreshed. Then, for each unit, the next run number is taken, the serial row is
    ''' inserted, the row is shown in GridView1 and a plan row is inserted. A non-numeric quantity,
    ''' a quantity beyond the Short range of the loop, or any database error lands in the Catch,
    ''' which only shows the message. Units inserted before that point remain in the database.
    ''' </summary>
    Private Sub sbPrint_Click(sender As Object, e As EventArgs) Handles sbPrint.Click
        Try


            If XtraMessageBox.Show("คุณต้องการสร้าง S/N :" & cboPart.Text & vbNewLine & "จำนวน : " & txtQty.Text & "  ?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' A zero or negative quantity ends the click without any message.
                If CInt(txtQty.Text) > 0 Then

                    table1 = New DataTable
                    table1.Columns.Add("no", GetType(Integer))
                    table1.Columns.Add("partno", GetType(String))
                    table1.Columns.Add("partname", GetType(String))
                    table1.Columns.Add("parttype", GetType(String))
                    table1.Columns.Add("partcode", GetType(String))
                    table1.Columns.Add("datecode", GetType(String))
                    table1.Columns.Add("runno", GetType(Integer))
                    table1.Columns.Add("serialno", GetType(String))
                    table1.Columns.Add("datesys", GetType(DateTime))
                    GridControl1.DataSource = table1

                    SettingGridview()

                    txtDateCode.Text = getDateCode()
                    ' createcode is fixed for the whole batch, so every serial row below and the
                    ' single GridView2 summary row carry the same value.
                    Dim createcode As String = txtPartCode.Text & " " & Format(DateServer, "yyyyMMdd HHmmss")

                    For i As Short = 1 To CShort(txtQty.Text)

                        ' The maximum is read again on each pass, after the previous unit's
                        ' insert, so run numbers in a batch are consecutive. If the part's maximum
                        ' for the day is 6, a quantity of 3 yields 7, 8 and 9.
                        Dim runno As Integer = GetMaxRunNo(cboPart.Text, txtDate.Text) + 1
                        ' The serial is the part code, then the date code, then the run number
                        ' padded to at least three digits. Part code AB, date code DC and run 7
                        ' give ABDC007, while run 1234 keeps all four digits and gives ABDC1234.
                        Dim serialno As String = txtPartCode.Text & txtDateCode.Text & runno.ToString("000")

                        Using cn = New SqlConnection(ConnectionString)
                            ' datesys is stamped by the database's GETDATE(), and GetMaxRunNo
                            ' matches rows on the day of that column, so each insert feeds the
                            ' next lookup.
                            Using cmdInsert As New SqlCommand("INSERT INTO TB_eDIS_FG_SERIAL (partno,partname,parttype,partcode,datecode,runno,serialno,usersys,datesys,create_code) 
VALUES(@partno,@partname,@parttype,@partcode,@datecode,@runno,@serialno,'',GETDATE(),@createcode)", cn)
                                cmdInsert.Parameters.AddWithValue("@partno", cboPart.Text)
                                cmdInsert.Parameters.AddWithValue("@partname", txtPartname.Text)
                                cmdInsert.Parameters.AddWithValue("@parttype", cboType.Text)
                                cmdInsert.Parameters.AddWithValue("@partcode", txtPartCode.Text)
                                cmdInsert.Parameters.AddWithValue("@datecode", txtDateCode.Text)
                                cmdInsert.Parameters.AddWithValue("@runno", runno)
                                cmdInsert.Parameters.AddWithValue("@serialno", serialno)
                                cmdInsert.Parameters.AddWithValue("@createcode", createcode)
                                cn.Open()
                                cmdInsert.ExecuteNonQuery()
                            End Using
                        End Using

                        '------------ GRID1-------------------
                        'Add value to the datatable
                        Dim dr As DataRow

                        dr = table1.NewRow()
                        ' The number is taken from the row count before this row is added, so rows
                        ' read 1, 2, 3 within the batch.
                        dr("no") = GridView1.RowCount + 1
                        dr("partno") = cboPart.Text
                        dr("partname") = txtPartname.Text
                        dr("parttype") = cboType.Text
                        dr("partcode") = txtPartCode.Text
                        dr("datecode") = txtDateCode.Text
                        dr("runno") = runno
                        dr("serialno") = serialno
                        ' The grid shows the local clock here, not the datesys value the database
                        ' stored.
                        dr("datesys") = Date.Now
                        table1.Rows.Add(dr)
                        GridView1.BestFitColumns()

                        Using cn = New SqlConnection(ConnectionString)
                            ' The plan row uses its own connection, opened after the serial row
                            ' was written, and is keyed by the same serial number.
                            Using cmdPlan As New SqlCommand("insert into TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,model,partno,date_created,parttype) values (@serialno,@model,@partno,getdate(),@parttype)", cn)
                                cmdPlan.Parameters.AddWithValue("@serialno", serialno)
                                cmdPlan.Parameters.AddWithValue("@model", txtModel.Text)
                                cmdPlan.Parameters.AddWithValue("@partno", cboPart.Text)
                                cmdPlan.Parameters.AddWithValue("@parttype", cboType.Text)
                                cn.Open()
                                cmdPlan.ExecuteNonQuery()
                            End Using
                        End Using

                    Next

                    '------------ GRID2-------------------
                    'Add value to the datatable
                    Dim dr2 As DataRow

                    dr2 = table2.NewRow()
                    ' Because table2 is never replaced, "no" keeps counting up across batches.
                    dr2("no") = GridView2.RowCount + 1
                    dr2("partno") = cboPart.Text
                    dr2("partname") = txtPartname.Text
                    dr2("parttype") = cboType.Text
                    dr2("partcode") = txtPartCode.Text
                    dr2("datecode") = txtDateCode.Text
                    dr2("qty") = txtQty.Text
                    dr2("createcode") = createcode
                    dr2("datesys") = Date.Now
                    table2.Rows.Add(dr2)

                    SettingGridview2()

                    XtraMessageBox.Show("สร้างสำเร็จ!")

                End If
            End If


        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Also sets txtDate. GetMaxRunNo compares against txtDate, so the date code and the run-number
    ''' day are always refreshed together.
    ''' </summary>
    Private Function getDateCode() As String
        Dim dateToday As DateTime = DateServer()
        txtDate.Text = Format(dateToday, "yyyy-MM-dd")
        ' The date code joins the YearServer result for the four-digit year, the MonthServer
        ' result for the month number 1 to 12, and the two-digit day, in that order.
        Dim y1 As String = YearServer(Format(dateToday, "yyyy"))
        Dim m As String = MonthServer(CInt(Format(dateToday, "MM")))
        Dim d As String = Format(dateToday, "dd")
        Return y1 & m & d
    End Function

    ''' <summary>
    ''' The list is queried again on every focus and filtered by the current cboType text, so a type
    ''' change takes effect the next time cboPart gets focus. The aliases PartNo, Model, Code and
    ''' Name are what DisplayMember, ValueMember and cboPart_EditValueChanged read, so they must
    ''' stay in step.
    ''' </summary>
    Private Sub cboPart_GotFocus(sender As Object, e As EventArgs) Handles cboPart.GotFocus
        Try

            Dim sSql As String
            '----------------------------------------------------------------------------------------
            Using cn1 As New SqlConnection(ConnectionString)

            cn1.Open()

            sSql = "SELECT model as 'Model',partno as 'PartNo',detail as 'Name',parttype as 'Type',partcode as 'Code' FROM TB_eDIS_MASTER WHERE parttype=@parttype  Order by partno asc"

            Dim da1 As New SqlDataAdapter(sSql, cn1)
            da1.SelectCommand.Parameters.AddWithValue("@parttype", cboType.Text)
            Dim ds1 As New DataSet
            da1.Fill(ds1, "Material Code")
            '--------------------------------------------------------------------------------
            cboPart.Properties.DataSource = ds1.Tables("Material Code").DefaultView
            cboPart.Properties.DisplayMember = "PartNo"
            cboPart.Properties.NullText = ""
            cboPart.Properties.ValueMember = "PartNo"
            cn1.Close()
            End Using
            '----------------------------------------------------------------------------------------
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' With a selected master row, its fields are copied into the form. With none, the date code is
    ''' still refreshed and part code and name are cleared, while txtModel keeps its previous text.
    ''' </summary>
    Private Sub cboPart_EditValueChanged(sender As Object, e As EventArgs) Handles cboPart.EditValueChanged

        Dim lookup As LookUpEdit = CType(sender, LookUpEdit)

        ' ในที่นี้ ไม่มีประโยชน์ที่เราจะต้อง validate ถ้าข้อมูลถูกเลือกจาก list เพราะ  มันก็ต้องถูกถ้ามีอยู่ใน list ของอยู่แล้ว
        ' ถ้าเราอาจจำเป็นที่ต้อง validate เมื่อ property LookUpEdit.ForceInitialize = false  และ  LookUpEdit.TextEditStyle ไม่เป็น DropDownList
        ' เราสามารถเลือกข้อมูลไปลงในฟอร์มได้โดยไม่ต้อง validate 
        Dim row As DataRowView = CType(lookup.GetSelectedDataRow(), DataRowView)
        If row IsNot Nothing Then
            txtDateCode.Text = getDateCode()
            txtModel.Text = row("Model") ' หรือ  row("model")
            txtPartCode.Text = row("Code")
            txtPartname.Text = row("Name")
        Else
            '  ' ถ้าไม่พบข้อมูลใน list จะให้กำหนด ให้ล้างฟอร์ม ก็ใส่ code ตรงนี้
            txtDateCode.Text = getDateCode()
            txtPartCode.Text = Nothing
            txtPartname.Text = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Returns the highest runno stored for the part on the given day, or 0 when there is none, so
    ''' the caller's +1 starts each part at 1 every day. Style 120 renders datesys as yyyy-mm-dd
    ''' hh:mi:ss, and VARCHAR(10) keeps the first ten characters. DateToDay must therefore be in
    ''' yyyy-MM-dd form, as getDateCode writes it.
    ''' </summary>
    Private Function GetMaxRunNo(ByVal PartNo As String, ByVal DateToDay As String) As Integer
        Dim strsql As String
        strsql = "SELECT ISNULL(MAX(runno),0) FROM TB_eDIS_FG_SERIAL WHERE partno=@partno AND CONVERT (VARCHAR(10),datesys, 120) = @datetoday"

        Using cn = New SqlConnection(ConnectionString)
            Dim cmdQuery As New SqlCommand
            cmdQuery.Connection = cn
            cmdQuery.CommandText = strsql
            cmdQuery.Parameters.AddWithValue("@partno", PartNo)
            cmdQuery.Parameters.AddWithValue("@datetoday", DateToDay)
            cn.Open()
            'Execute the query
            Dim maxRunNo As Int64 = -1
            ' The Int64 from the scalar query is narrowed to the Integer return type when
            ' returned.
            maxRunNo = Convert.ToInt64(cmdQuery.ExecuteScalar())
            cn.Close()
            Return maxRunNo
        End Using
    End Function



End Class
