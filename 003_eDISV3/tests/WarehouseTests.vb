Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>The warehouse screens: FG stock (menus 6.1-6.4) and RM stock (menus 7.1-7.4).</summary>
Public Class WarehouseTests

    Private Shared Sub AddFgStock(serial As String, partno As String, parttype As String)
        ' Inserts an FG stock row with a fixed model and name. The part number fills both partno
        ' and partcode, since @p0 is used twice. date_created is the current time, so the row
        ' falls in today's searches.
        Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (model,partno,partname,partcode,serialno,parttype,date_created) VALUES ('M11',@p0,'FG 11',@p0,@p1,@p2,GETDATE())", partno, serial, parttype)
    End Sub

    Private Shared Function Rm(field As String, barcode As String) As Object
        ' Only values can be parameters, so the column name is joined into the SQL text. A Nothing
        ' result means no row has that barcode, which the tests check with Assert.Null.
        Return Db.Scalar("SELECT " & field & " FROM TB_eDIS_RMSTOCK WHERE barcode=@p0", barcode)
    End Function

    ' ---- 6.1 receive FG

    <Fact>
    Public Sub ReceivesAPlannedUnitIntoFgStock()
        ' On receipt, name, code, model and type are copied from the master row, and only planned
        ' serials are accepted.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,detail,model,partcode,parttype) VALUES ('11-P73','FG 73','M73','Q11C73','COCKPIT')")
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,partno) VALUES ('Q11C73A0001','11-P73')")
        Program.OpenMenu(Function(m) m.NavBarItem51)
        Dim form = Program.Forms.XtraForm10
        Program.Scan(form.txtSN, "Q11C73A0001")
        Assert.Equal("บันทึกเรียบร้อย", Program.Run(Function() form.lbStatus.Text))
        Assert.Equal("11-P73", Program.Run(Function() form.lbPartNo.Text))
        ' The status label is at least its preferred width, so its Thai text is not cut off.
        Assert.True(Program.Run(Function() form.lbStatus.Width >= form.lbStatus.PreferredWidth))
        ' Switching to 6.2 and back must bring up the same form instance rather than a new one.
        Program.OpenMenu(Function(m) m.NavBarItem52)
        Program.OpenMenu(Function(m) m.NavBarItem51)
        Assert.Same(form, Program.Run(Function() Program.Forms.frmMain.ActiveMdiChild))
        Assert.Contains("Q11C73A0001", Column(form.GridView1, "serialno"))
        Dim stock = Db.Rows("SELECT partno,partname,partcode,model,parttype,status_delivery FROM TB_eDIS_FGSTOCK WHERE serialno='Q11C73A0001'")
        ' A new stock row is not yet delivered, so status_delivery reads "False".
        Assert.Equal({"11-P73", "FG 73", "Q11C73", "M73", "COCKPIT", "False"}, stock.Rows(0).ItemArray.Select(Function(v) v.ToString()))
        ' Receiving a serial marks its plan row as in FG stock.
        Assert.True(CBool(Db.Scalar("SELECT status_fgstock FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE serialno='Q11C73A0001'")))
        For n = 2 To 11
            ' Ten more serials are planned and scanned. n.ToString("0000") turns 2 into "0002",
            ' giving Q11C73A0002 up to Q11C73A0011.
            Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,partno) VALUES (@p0,'11-P73')", "Q11C73A" & n.ToString("0000"))
            Program.Scan(form.txtSN, "Q11C73A" & n.ToString("0000"))
        Next
        Dim ids = Column(form.GridView1, "id").Select(Function(i) CInt(i)).ToList()
        ' Grid ids run in descending order, so the newest receipt is listed first.
        Assert.Equal(ids.OrderByDescending(Function(i) i), ids)
    End Sub

    <Fact>
    Public Sub RefusesUnplannedDuplicateAndUnknownSerials()
        ' This serial is planned, but its part 11-X73 has no master row, so its part code is
        ' unknown.
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,partno) VALUES ('Q11X7300001','11-X73')")
        ' This serial is both planned and already in stock, so receiving it again is a duplicate.
        AddFgStock("Q11D7300001", "11-D73", "COCKPIT")
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,partno) VALUES ('Q11D7300001','11-D73')")
        Program.OpenMenu(Function(m) m.NavBarItem51)
        Dim form = Program.Forms.XtraForm10
        ' The three cases are: a serial in no plan, a serial already stocked, and a planned part
        ' missing from the master. Each one must show its own status text and echo the scanned
        ' serial.
        For Each c In {("Q11N7300001", "ไม่มีในระบบสั่งผลิต!!"), ("Q11D7300001", "ข้อมูลซ้ำ"), ("Q11X7300001", "ไม่มี partcode นี้ในระบบ!")}
            Program.Scan(form.txtSN, c.Item1)
            Assert.Equal(c.Item2, Program.Run(Function() form.lbStatus.Text))
            Assert.Equal(c.Item1, Program.Run(Function() form.lbSN.Text))
        Next
        ' The refused serials are not stored. The duplicate is left out of the count because it
        ' was in stock before the scan.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_FGSTOCK WHERE serialno IN ('Q11N7300001','Q11X7300001')")))
    End Sub

    ' ---- 6.2 FG report

    Private Shared Function OpenFgReport(serial As String) As Global.eDISV3.XtraForm11
        Program.OpenMenu(Function(m) m.NavBarItem52)
        Dim form = Program.Forms.XtraForm11
        Program.Run(Sub()
                        ' Type option 0 and order option 0 list all part types. In the next test,
                        ' type index 2 limits the list to CONSOLE and order option 1 gives
                        ' descending ids.
                        form.ComboBoxEdit2.SelectedIndex = 0
                        form.RadioGroup1.SelectedIndex = 0
                        form.sbSearch.PerformClick()
                    End Sub)
        ' Focusing the row of the wanted serial copies it into txtSN, which the delete, write-off
        ' and remark buttons act on.
        Dim row = Column(form.GridView1, "serialno").IndexOf(serial)
        Program.Run(Sub() form.GridView1.FocusedRowHandle = row)
        Return form
    End Function

    <Fact>
    Public Sub ListsFgStockByTypeAndOrder()
        AddFgStock("11-S74A", "11-P74A", "COCKPIT")
        AddFgStock("11-S74B", "11-P74B", "CONSOLE")
        Dim form = OpenFgReport("11-S74B")
        Assert.Contains("11-S74A", Column(form.GridView1, "serialno"))
        Assert.Equal("11-S74B", Program.Run(Function() form.txtSN.Text))
        Program.Run(Sub()
                        form.ComboBoxEdit2.SelectedIndex = 2
                        form.RadioGroup1.SelectedIndex = 1
                        form.sbSearch.PerformClick()
                    End Sub)
        Assert.Contains("11-S74B", Column(form.GridView1, "serialno"))
        Assert.All(Column(form.GridView1, "parttype"), Sub(t) Assert.Equal("CONSOLE", t))
        Dim ids = Column(form.GridView1, "id").Select(Function(i) CInt(i)).ToList()
        Assert.Equal(ids.OrderByDescending(Function(i) i), ids)
    End Sub

    <Fact>
    Public Sub DeletesASerialFromStockAndLabelsAfterTheAdminLogIn()
        AddFgStock("11-S75", "11-P75", "COCKPIT")
        ' Label header and item rows are added so the test can show the delete also clears them.
        Db.Execute("INSERT INTO TB_eDIS_FGBARCODE_HEADER (SERIALNO,PARTNO) VALUES ('11-S75','11-P75')")
        Db.Execute("INSERT INTO TB_eDIS_FGBARCODE_ITEM (SERIALNO,COMPONENT) VALUES ('11-S75','C75')")
        Dim form = OpenFgReport("11-S75")
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbDelete.Enabled)
        Program.Run(Sub() form.sbDelete.PerformClick())
        ' After the delete, the serial is gone from stock and from both label tables.
        For Each table In {"TB_eDIS_FGSTOCK", "TB_eDIS_FGBARCODE_HEADER", "TB_eDIS_FGBARCODE_ITEM"}
            Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM " & table & " WHERE SERIALNO='11-S75'")))
        Next
        Assert.DoesNotContain("11-S75", Column(form.GridView1, "serialno"))
    End Sub

    <Fact>
    Public Sub WritesOffASerial()
        AddFgStock("11-S76", "11-P76", "COCKPIT")
        Dim form = OpenFgReport("11-S76")
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbStock.Enabled)
        ' Writing off a serial sets its status_delivery to true rather than deleting it.
        Program.Run(Sub() form.sbStock.PerformClick())
        Assert.True(CBool(Db.Scalar("SELECT status_delivery FROM TB_eDIS_FGSTOCK WHERE serialno='11-S76'")))
        ' The grid is refreshed, and the status is read from the row that holds this serial.
        Assert.Equal("True", Column(form.GridView1, "status_delivery")(Column(form.GridView1, "serialno").IndexOf("11-S76")))
    End Sub

    <Fact>
    Public Sub EditsTheRemarkOfASerial()
        AddFgStock("11-S77", "11-P77", "COCKPIT")
        Dim form = OpenFgReport("11-S77")
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbRemark.Enabled)
        Program.Run(Sub()
                        form.txtRemark.Text = "returned 77"
                        form.sbRemark.PerformClick()
                    End Sub)
        Assert.Equal("returned 77", Db.Scalar("SELECT remark FROM TB_eDIS_FGSTOCK WHERE serialno='11-S77'"))
    End Sub

    <Fact>
    Public Sub AskForASerialFirst()
        Program.OpenMenu(Function(m) m.NavBarItem52)
        Dim form = Program.Forms.XtraForm11
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbDelete.Enabled)
        ' Cleared so only the three warnings below are compared.
        Program.Messages.Clear()
        Program.Run(Sub()
                        form.txtSN.Text = ""
                        form.sbDelete.PerformClick()
                        form.sbStock.PerformClick()
                        form.sbRemark.PerformClick()
                    End Sub)
        ' With no serial chosen, each of the three buttons shows its own warning and changes
        ' nothing.
        Assert.Equal({"กรุณาเลือก S/N ที่ต้องการลบ!!", "กรุณาเลือก S/N ที่ต้องการตัดสต๊อค!!", "กรุณากรอก S/N ที่ต้องการตัดสต๊อค!!"}, Program.Messages)
    End Sub

    ' ---- 6.3 stock summary, 6.4 FG pivot

    <Fact>
    Public Sub SummarisesStockOnHandWithItsSerials()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model,partcode) VALUES ('11-P78','M78','Q11C78')")
        AddFgStock("11-S78A", "11-P78", "CONSOLE")
        AddFgStock("11-S78B", "11-P78", "CONSOLE")
        AddFgStock("11-S78C", "11-P78", "CONSOLE")
        ' Serial C is marked delivered, so it must not count as on hand. That leaves a quantity of
        ' 2.
        Db.Execute("UPDATE TB_eDIS_FGSTOCK SET status_delivery=1 WHERE serialno='11-S78C'")
        Program.OpenMenu(Function(m) m.NavBarItem53)
        Dim form = Program.Forms.XtraForm12
        Program.Run(Sub() form.sbSearch.PerformClick())
        Dim row = Column(form.GridView1, "partno").IndexOf("11-P78")
        Assert.Equal("M78", Column(form.GridView1, "model")(row))
        Assert.Equal("2", Column(form.GridView1, "qty")(row))
        ' SimpleButton1 expands the master rows, and the first detail view lists the undelivered
        ' serials A and B.
        Program.Run(Sub() form.SimpleButton1.PerformClick())
        Dim detail = Program.Run(Function() CType(form.GridView1.GetDetailView(row, 0), GridView))
        Assert.Equal({"11-S78A", "11-S78B"}, Column(detail, "serialno"))
        ' SimpleButton2 collapses them again.
        Program.Run(Sub() form.SimpleButton2.PerformClick())
        Assert.False(Program.Run(Function() form.GridView1.GetMasterRowExpanded(row)))
        ' The same part in another type appears as a second summary row, so the summary keeps the
        ' types apart.
        AddFgStock("11-S78D", "11-P78", "COCKPIT")
        Program.Run(Sub() form.sbSearch.PerformClick())
        Assert.Equal(2, Column(form.GridView1, "partno").Where(Function(p) p = "11-P78").Count())
    End Sub

    <Fact>
    Public Sub PivotsTodaysFgReceiptsByPart()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model,detail,partcode) VALUES ('11-P79','M79','FG 79','Q11C79')")
        AddFgStock("11-S79A", "11-P79", "COCKPIT")
        AddFgStock("11-S79B", "11-P79", "COCKPIT")
        Program.OpenMenu(Function(m) m.NavBarItem54)
        Dim form = Program.Forms.XtraForm22
        Program.Run(Sub() form.sbSearch.PerformClick())
        ' The pivot is read as a DataGridView. The row taken is the first one with a cell equal to
        ' the part number.
        Dim cells = Program.Run(Function() form.PivotGridControl1.Rows.Cast(Of DataGridViewRow)().
            Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value.ToString()).ToList()).
            First(Function(r) r.Contains("11-P79")))
        ' The first four cells are part type, model, detail and part number.
        Assert.Equal({"COCKPIT", "M79", "FG 79", "11-P79"}, cells.Take(4))
        ' The cells after these hold counts by date, and the only non-empty one is today's count
        ' of 2.
        Assert.Equal("2", cells.Skip(4).First(Function(c) c <> ""))
        ' Column 4 is the first date column, headed with today's date in dd-MMM-yyyy format.
        Assert.Equal(Date.Today.ToString("dd-MMM-yyyy"), Program.Run(Function() form.PivotGridControl1.Columns(4).HeaderText))
    End Sub

    ' ---- 7.1 RM scan, 7.2 RM manual

    <Fact>
    Public Sub ScansAnRmBoxLabel()
        Program.OpenMenu(Function(m) m.NavBarItem61)
        Dim form = Program.Forms.XtraForm27
        ' The label has six fields split at underscores: location, part number, box code,
        ' quantity, box number and KD plant, stored in that order as the query below checks.
        Program.Scan(form.txtSN, "LOC80_11-P80_BC80_12.5_11-B80_KD80")
        Assert.Equal("เพิ่มข้อมูลเรียบร้อย!!", Program.Run(Function() form.lbStatus.Text))
        Assert.Equal("11-B80", Program.Run(Function() form.lbBoxNo.Text))
        Assert.Contains("LOC80_11-P80_BC80_12.5_11-B80_KD80", Column(form.GridView1, "barcode"))
        Assert.Equal({"LOC80", "11-P80", "BC80", "12.5", "11-B80", "KD80"},
                     Db.Rows("SELECT location,partno,boxcode,qty,boxno,kdplant FROM TB_eDIS_RMSTOCK WHERE barcode='LOC80_11-P80_BC80_12.5_11-B80_KD80'").Rows(0).ItemArray.Select(Function(v) v.ToString()))
    End Sub

    <Fact>
    Public Sub RefusesAWrongFormatAndADuplicate()
        ' An existing barcode, set up so that scanning it again counts as a duplicate.
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (barcode,boxno) VALUES ('L_11-P80D_B_1_11-B80D_K','11-B80D')")
        Program.OpenMenu(Function(m) m.NavBarItem61)
        Dim form = Program.Forms.XtraForm27
        Program.Messages.Clear()
        ' This label has only five fields, so it is refused as a wrong format.
        Program.Scan(form.txtSN, "L_11-P80W_B_1_11-B80W")
        Assert.Equal("Barcode ผิดรูปแบบ!!", Program.Run(Function() form.lbStatus.Text))
        Program.Scan(form.txtSN, "L_11-P80D_B_1_11-B80D_K")
        Assert.Equal("ข้อมูลซ้ำ!!", Program.Run(Function() form.lbStatus.Text))
        Assert.Equal("L_11-P80D_B_1_11-B80D_K", Program.Run(Function() form.lbBarcode.Text))
        ' LIKE also matches the pre-inserted row. A count of 1 shows neither scan added a row.
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_RMSTOCK WHERE barcode LIKE 'L_11-P80%'")))
        ' Both refusals show in the status label, not in a message box.
        Assert.Empty(Program.Messages)
    End Sub

    <Fact>
    Public Sub ReceivesAnRmBoxByHand()
        Program.OpenMenu(Function(m) m.NavBarItem62)
        Dim form = Program.Forms.XtraForm31
        Program.Scan(form.txtPart, "11-P81")
        Program.Scan(form.txtBoxNo, "11-B81")
        ' Scanning the quantity, the last field, is what saves the box.
        Program.Scan(form.txtQty, "40")
        Assert.Equal("บันทึกสำเร็จ", Program.Run(Function() form.lbStatus.Text))
        Assert.Contains("11-B81", Column(form.GridView1, "boxno"))
        Assert.Equal("40", Db.Scalar("SELECT qty FROM TB_eDIS_RMSTOCK WHERE boxno='11-B81' AND partno='11-P81'").ToString())
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyFieldAndAKnownBox()
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (partno,boxno,qty) VALUES ('11-P81D','11-B81D',1)")
        Program.OpenMenu(Function(m) m.NavBarItem62)
        Dim form = Program.Forms.XtraForm31
        Program.Run(Sub()
                        form.txtPart.Text = "11-P81D"
                        form.txtBoxNo.Text = "11-B81D"
                        ' An empty quantity is refused as incomplete before any duplicate check.
                        form.txtQty.Text = ""
                        form.sbAdd.PerformClick()
                    End Sub)
        Assert.Equal("ข้อมูลไม่ครบ!", Program.Run(Function() form.lbStatus.Text))
        ' Once all fields are filled, the box number already in stock is refused.
        Program.Scan(form.txtQty, "5")
        Assert.Equal("Box No.ซ้ำในระบบ!", Program.Run(Function() form.lbStatus.Text))
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_RMSTOCK WHERE boxno='11-B81D'")))
        Program.Messages.Clear()
        Program.Run(Sub() form.txtBoxNo.Text = "11-B81Q")
        ' For a new box, a non-numeric quantity reaches the database. Its conversion error shows
        ' as a message, and no row is saved.
        Program.Scan(form.txtQty, "abc")
        Assert.StartsWith("Error converting data type nvarchar to float.", Program.Messages.Single())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_RMSTOCK WHERE boxno='11-B81Q'")))
    End Sub

    ' ---- 7.3 stock CSV

    Private Shared Function LoadCsv(ParamArray lines As String()) As Global.eDISV3.XtraForm32
        ' The same temporary file name is overwritten on each call.
        Dim file = Path.Combine(Path.GetTempPath(), "stock11.csv")
        IO.File.WriteAllLines(file, lines)
        Program.OpenMenu(Function(m) m.NavBarItem63)
        Dim form = Program.Forms.XtraForm32
        ' FileToChoose is the answer the test gives to the form's file dialog.
        Program.FileToChoose = file
        Program.Run(Sub() form.sbOpen.PerformClick())
        Return form
    End Function

    <Fact>
    Public Sub ImportsNewBarcodesOfAStockCsv()
        ' This barcode is already stored with remark "scanned", so the import must leave it alone.
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (barcode,remark) VALUES ('L_11-P83_B_2_11-B83A_K','scanned')")
        Dim form = LoadCsv("DATE,A,B,C,BARCODE,F,G,H,I,DETAILS",
                           "2024-01-01,,,,L_11-P83_B_2_11-B83A_K,,,,,",
                           "2024-01-01,,,,L_11-P83_B_3_11-B83B_K,,,,,")
        ' The grid shows one row for each of the file's three lines.
        Assert.Equal(3, Program.Run(Function() form.GridView1.RowCount))
        Assert.EndsWith("stock11.csv", Program.Run(Function() form.Textbox1.Text))
        Program.Messages.Clear()
        Program.Run(Sub() form.sbImport.PerformClick())
        Assert.Equal({"Import Success.."}, Program.Messages)
        Assert.Equal("scanned", Rm("remark", "L_11-P83_B_2_11-B83A_K"))
        Assert.Equal("Upload CSV", Rm("remark", "L_11-P83_B_3_11-B83B_K"))
        ' The new barcode is inserted with remark "Upload CSV" and quantity 3, which is the fourth
        ' field of the barcode.
        Assert.Equal("3", Rm("qty", "L_11-P83_B_3_11-B83B_K").ToString())
    End Sub

    <Fact>
    Public Sub RefusesACsvWithoutItsHeader()
        ' The first line is data, not the DATE...DETAILS header, so the import is refused.
        Dim form = LoadCsv("L_11-P83F_B_3_11-B83F_K,,,,L_11-P83F_B_3_11-B83F_K,,,,,")
        Program.Messages.Clear()
        Program.Run(Sub() form.sbImport.PerformClick())
        Program.Run(Sub()
                        form.sbClear.PerformClick()
                        ' After Clear, the import is refused again, since nothing valid is loaded.
                        form.sbImport.PerformClick()
                    End Sub)
        Assert.Equal({"Format Error!", "Format Error!"}, Program.Messages)
        ' Neither attempt stored the barcode.
        Assert.Null(Rm("id", "L_11-P83F_B_3_11-B83F_K"))
    End Sub

    ' ---- 7.4 RM data

    <Fact>
    Public Sub ListsRmStockByDateAndOrder()
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (barcode,boxno,date_created) VALUES ('11-R84A','11-B84A',GETDATE())")
        ' B is inserted after A, so it has the higher id.
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (barcode,boxno,date_created) VALUES ('11-R84B','11-B84B',GETDATE())")
        Program.OpenMenu(Function(m) m.NavBarItem64)
        Dim form = Program.Forms.XtraForm28
        Program.Run(Sub()
                        form.RadioGroup1.SelectedIndex = 1
                        form.sbSearch.PerformClick()
                    End Sub)
        Dim barcodes = Column(form.GridView1, "barcode")
        ' Order option 1 lists the newest first, putting B before A.
        Assert.True(barcodes.IndexOf("11-R84B") < barcodes.IndexOf("11-R84A"))
        Program.Run(Sub()
                        ' A range of tomorrow only leaves out today's rows.
                        form.DateEdit1.EditValue = Date.Today.AddDays(1)
                        form.DateEdit2.EditValue = Date.Today.AddDays(1)
                        form.sbSearch.PerformClick()
                    End Sub)
        Assert.DoesNotContain("11-R84A", Column(form.GridView1, "barcode"))
        Program.Run(Sub()
                        form.DateEdit1.EditValue = Date.Today
                        form.DateEdit2.EditValue = Date.Today
                    End Sub)
    End Sub

    <Fact>
    Public Sub DeletesRmStockByIdOrBarcodeAfterTheAdminLogIn()
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (barcode,date_created) VALUES ('11-R85A',GETDATE())")
        Db.Execute("INSERT INTO TB_eDIS_RMSTOCK (barcode,date_created) VALUES ('11-R85B',GETDATE())")
        Program.OpenMenu(Function(m) m.NavBarItem64)
        Dim form = Program.Forms.XtraForm28
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbDelete.Enabled)
        Program.Run(Sub()
                        form.RadioGroup2.SelectedIndex = 0
                        ' Delete by ID uses the database id of A. Delete by S/N then uses B's
                        ' barcode in the S/N box.
                        form.txtID.Text = Rm("id", "11-R85A").ToString()
                        form.sbDelete.PerformClick()
                        form.RadioGroup2.SelectedIndex = 1
                        form.txtSN.Text = "11-R85B"
                        form.sbDelete.PerformClick()
                    End Sub)
        ' Both rows are gone, one removed by ID and one by barcode.
        Assert.Null(Rm("id", "11-R85A"))
        Assert.Null(Rm("id", "11-R85B"))
        Assert.DoesNotContain("11-R85A", Column(form.GridView1, "barcode"))
    End Sub
End Class
