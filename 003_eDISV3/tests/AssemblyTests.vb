Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>The assembly, E-Test and component label screens: menus 5.9-5.13 and Key E-Test.</summary>
Public Class AssemblyTests
    ''' <summary>Clicks a row of a grid, as a user does.</summary>
    Private Shared Sub ClickRow(grid As GridControl, row As Integer)
        ' Clicking through the grid's hosted DataGridView is the only way the code reaches the
        ' row. First() throws if the GridControl holds no DataGridView. Everything runs inside
        ' Program.Run so the controls are touched on their own thread.
        Program.Run(Sub()
                        Dim host = grid.Controls.OfType(Of DataGridView)().First()
                        ' The click lands on the last column of the given row at point (1,1), with
                        ' one left-button click. Handlers that read the column or row index see
                        ' these values.
                        Dim click As New DataGridViewCellMouseEventArgs(host.ColumnCount - 1, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                        ' OnCellMouseClick is protected, so it is called by reflection. It raises
                        ' CellMouseClick and runs the screen's handlers as a real click would.
                        GetType(DataGridView).GetMethod("OnCellMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(host, {click})
                    End Sub)
    End Sub

    ' ---- 5.9 assembly component check

    ''' <summary>
    ''' A CONSOLE part 10-P{n} (part code Q10C{n}) planned today as Q10C{n}A0001, whose BOM holds two of
    ''' 10-C{n}A (pull code PC{n}A, checked for duplicates) and one of 10-C{n}B (no pull code).
    ''' </summary>
    Private Shared Sub AddConsolePart(n As String)
        ' The master row supplies the part code Q10C{n}, the model M10 and the type CONSOLE.
        ' StartUnit's test later reads these back from the screen's text boxes.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,detail,model,partcode,parttype) VALUES (@p0,@p1,'M10',@p2,'CONSOLE')", "10-P" & n, "FG " & n, "Q10C" & n)
        ' The serial is the part code plus "A0001", so for n = "67" it is Q10C67A0001. GETDATE()
        ' dates the plan row today, which makes it one of today's serials.
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,model,partno,date_created,parttype) VALUES (@p0,'M10',@p1,GETDATE(),'CONSOLE')", "Q10C" & n & "A0001", "10-P" & n)
        ' One statement inserts both BOM rows, and @p0 is reused for both. Component A needs two
        ' scans with duplicate checking (chkdup 1). Component B needs one scan without it.
        Db.Execute("INSERT INTO TB_eDIS_BOMLIST (part_fg,part_component,qty,chkdup) VALUES (@p0,@p1,2,1),(@p0,@p2,1,0)", "10-P" & n, "10-C" & n & "A", "10-C" & n & "B")
        ' Only component A gets a component-master row and a pull code. B's barcode is therefore
        ' matched without one, and its saved PULLCODE stays empty.
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname,pullcode) VALUES (@p0,'COMP A',@p1)", "10-C" & n & "A", "PC" & n & "A")
    End Sub

    ''' <summary>Opens menu 5.9, chooses part 10-P{n} and today's first serial of it, and presses Enter.</summary>
    Private Shared Function StartUnit(n As String) As Global.eDISV3.XtraForm57
        ' NavBarItem18 opens menu 5.9. Program.Forms hands back the same form instance each time,
        ' so state from an earlier test can remain.
        Program.OpenMenu(Function(m) m.NavBarItem18)
        Dim form = Program.Forms.XtraForm57
        Program.Run(Sub()
                        ' Clearing first resets whatever an earlier test left on the reused form.
                        ' The part box is focused before its value is set, as a user would select
                        ' it.
                        form.sbClear.PerformClick()
                        form.cboPart.Focus()
                        form.cboPart.EditValue = "10-P" & n
                    End Sub)
        ' Enter in the serial box loads the unit. The tests then expect today's first serial of
        ' the chosen part in cboSN.
        Program.Press(form.cboSN, Keys.Enter)
        Return form
    End Function

    <Fact>
    Public Sub ChecksEveryComponentOfAUnitAndSavesItsLabel()
        AddConsolePart("67")
        ' The messages are cleared so the final Assert.Empty sees only messages raised by this
        ' test.
        Program.Messages.Clear()
        Dim form = StartUnit("67")
        Assert.Equal("Q10C67A0001", Program.Run(Function() form.cboSN.Text))
        Assert.Equal({"10-P67", "FG 67", "M10", "Q10C67", "CONSOLE"}, Program.Run(Function() {form.txtMaterial.Text, form.txtMaterialName.Text, form.txtMODEL.Text, form.txtCode.Text, form.txtType.Text}))
        ' The grid lists one row per BOM component. DIFF starts at each component's BOM quantity:
        ' 2 for A and 1 for B.
        Assert.Equal({"10-C67A", "10-C67B"}, Column(form.GridView1, "COMPONENT"))
        Assert.Equal({"2", "1"}, Column(form.GridView1, "DIFF"))
        ' Both barcodes contain A's pull code PC67A, so each one counts against 10-C67A. A's DIFF
        ' goes 2, then 1, then 0.
        For Each code In {"X-PC67A-1", "X-PC67A-2"}
            Program.Scan(form.txtBarcode, code)
        Next
        Assert.Equal({"0", "1"}, Column(form.GridView1, "DIFF"))
        ' While B still shows DIFF 1, no header row is written.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_FGBARCODE_HEADER WHERE SERIALNO='Q10C67A0001'")))
        ' B has no pull code, and its barcode contains the part number 10-C67B. This last scan
        ' brings every DIFF to 0, so the unit completes and is listed in GridView3.
        Program.Scan(form.txtBarcode, "Y-10-C67B")
        Assert.Equal({"Q10C67A0001"}, Column(form.GridView3, "BARCODE"))
        Assert.Equal("SCAN Component S/N : Q10C67A0001 เรียบร้อย!", Program.Run(Function() form.lbSN_Status.Text))
        ' After completion the serial box is enabled again for the next unit, and the barcode box
        ' is disabled.
        Assert.True(Program.Run(Function() form.cboSN.Enabled AndAlso Not form.txtBarcode.Enabled))
        Dim header = Db.Rows("SELECT PARTNO,PARTNAME,SYSUSER,PROD_DATE FROM TB_eDIS_FGBARCODE_HEADER WHERE SERIALNO='Q10C67A0001'")
        ' SYSUSER is the signed-in user "operator", and PROD_DATE is today's date with no time
        ' part.
        Assert.Equal({"10-P67", "FG 67", "operator", Date.Today.ToString()}, header.Rows(0).ItemArray.Select(Function(v) v.ToString()))
        Dim items = Db.Rows("SELECT COMPONENTNO,COMPONENT,COMPONENT_BARCODE,PULLCODE FROM TB_eDIS_FGBARCODE_ITEM WHERE SERIALNO='Q10C67A0001' ORDER BY COMPONENTNO")
        ' Items are numbered 1 to 3 in scan order. B's PULLCODE is DBNull, which ToString turns
        ' into "", so its joined row ends in a trailing space.
        Assert.Equal({"1 10-C67A X-PC67A-1 PC67A", "2 10-C67A X-PC67A-2 PC67A", "3 10-C67B Y-10-C67B "}, items.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
        Assert.Empty(Program.Messages)
    End Sub

    <Fact>
    Public Sub RefusesUnplannedStockedAndUnknownSerials()
        ' Q10S6700001 is already in stock (status_fgstock 1). Q10Z6700001 is planned for 10-Z67,
        ' which has no master row. Q10N6700001 has no plan row at all. These cover the three
        ' refusals.
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno,partno,date_created,parttype,status_fgstock) VALUES ('Q10S6700001','10-S67',GETDATE(),'CONSOLE',1),('Q10Z6700001','10-Z67',GETDATE(),'CONSOLE',0)")
        Program.OpenMenu(Function(m) m.NavBarItem18)
        Dim form = Program.Forms.XtraForm57
        Program.Run(Sub() form.sbClear.PerformClick())
        ' Each expected message begins with a space. The assertion puts the serial after another
        ' space, so the label must end with " {serial} {message}".
        For Each c In {("Q10N6700001", " ยังไม่ได้ทำการสั่งผลิต"), ("Q10S6700001", " รับเข้า Stock เรียบร้อย"), ("Q10Z6700001", " ไม่มี partcode นี้ในระบบ!!")}
            Program.Scan(form.cboSN, c.Item1)
            Assert.EndsWith(" " & c.Item1 & c.Item2, Program.Run(Function() form.lbSN_Status.Text))
            ' For every refused serial the barcode box stays disabled, so no component can be
            ' scanned for it.
            Assert.False(Program.Run(Function() form.txtBarcode.Enabled))
        Next
    End Sub

    <Fact>
    Public Sub RefusesWrongDuplicateAndSurplusComponents()
        AddConsolePart("77")
        ' This row gives another serial the barcode X-PC77A-USED already. Scanning it for
        ' Q10C77A0001 hits the duplicate-in-system check.
        Db.Execute("INSERT INTO TB_eDIS_FGBARCODE_ITEM (SERIALNO,COMPONENT,COMPONENT_BARCODE) VALUES ('Q10C77Z0001','10-C77A','X-PC77A-USED')")
        Dim form = StartUnit("77")
        ' The steps run in order, and each depends on the ones before it. Z-77 matches neither A's
        ' pull code nor B's part number. X-PC77A-1 is accepted once and then refused as already in
        ' the screen's table. B's quantity is 1, so its second barcode is refused as surplus.
        For Each c In {("Z-77", "Z-77  Barcode Component ไม่ถูกต้อง!"), ("X-PC77A-USED", "X-PC77A-USED ไม่สามารถ Scan ได้ เนื่องจาก Barcode ซ้ำในระบบ!"),
                       ("X-PC77A-1", "OK"), ("X-PC77A-1", "X-PC77A-1 ไม่สามารถ Scan ได้ เนื่องจาก Barcode ซ้ำในตาราง!"),
                       ("Y-10-C77B-1", "OK"), ("Y-10-C77B-2", "ไม่มีสามารถ Scan ได้เนื่องจาก Component Qty เกิน!")}
            Program.Scan(form.txtBarcode, c.Item1)
            Assert.EndsWith(c.Item2, Program.Run(Function() form.lbComponentStatus.Text))
        Next
        ' Only the two accepted barcodes reach GridView2.
        Assert.Equal({"X-PC77A-1", "Y-10-C77B-1"}, Column(form.GridView2, "BARCODE"))
        ' A has 2 - 1 = 1 left and B has 1 - 1 = 0, so the unit is not complete and no header is
        ' written.
        Assert.Equal({"1", "0"}, Column(form.GridView1, "DIFF"))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_FGBARCODE_HEADER WHERE SERIALNO='Q10C77A0001'")))
    End Sub

    <Fact>
    Public Sub ShowsThePartImagesAndOpensOne()
        AddConsolePart("68")
        ' A GUID in "N" format makes the folder name unique, so parallel or repeated runs do not
        ' share images.
        Dim folder = Path.Combine(Path.GetTempPath(), "part-images-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each name In {"10-P68", "10-C68A"}
            ' Small JPEGs are written for the FG part and component A only. Component B is left
            ' without a file on purpose.
            Using picture As New Bitmap(8, 6)
                picture.Save(Path.Combine(folder, name & ".jpg"), Imaging.ImageFormat.Jpeg)
            End Using
        Next
        ' The setting points the screen at the temp folder and ends with a separator. The restored
        ' default "Images/" also ends with one.
        Global.eDISV3.My.MySettings.Default.ImagePath = folder & Path.DirectorySeparatorChar
        Try
            Dim form = StartUnit("68")
            ' Each group becomes "Caption:item,item". A "*" marks an item whose image was loaded.
            Dim groups = Program.Run(Function() form.GalleryControl1.Gallery.Groups.Select(Function(g) g.Caption & ":" & String.Join(",", g.Items.Select(Function(i) i.Caption & If(i.Image Is Nothing, "", "*")))).ToList())
            ' B appears in the Component group without an image, because no file exists for it.
            Assert.Equal({"FG:10-P68*", "Component:10-C68A*,10-C68B"}, groups)
            Program.Messages.Clear()
            For Each caption In {"10-C68A", "10-C68B"}
                ' Each listed item is double-clicked at its centre. For example, bounds at (10,20)
                ' sized 80x40 give the point (50,40).
                Program.Run(Sub()
                                Dim list = form.GalleryControlClient1
                                Dim shown = list.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = caption)
                                Dim at = shown.Bounds.Location + New Size(shown.Bounds.Width \ 2, shown.Bounds.Height \ 2)
                                ' OnMouseDoubleClick is protected on Control, so it is invoked by
                                ' reflection with a two-click left-button event.
                                GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 2, at.X, at.Y, 0)})
                            End Sub)
            Next
            ' Only the last double-click, on 10-C68B, finds no file and shows "File Does Not
            ' Exist". The assertion on the next line proves that A's double-click raised no such
            ' message.
            Assert.Equal("File Does Not Exist", Program.Messages.Last())
            Assert.DoesNotContain("File Does Not Exist", Program.Messages.Take(Program.Messages.Count - 1))
        Finally
            ' The default path is restored and the folder deleted even if an assertion fails, so
            ' later tests see the normal setting.
            Global.eDISV3.My.MySettings.Default.ImagePath = "Images/"
            Directory.Delete(folder, True)
        End Try
    End Sub

    ' ---- 5.11 E-Test trial, 5.10 E-TEST, Key E-Test

    ''' <summary>An assembled unit Q10C{n}A0001 of part 10-P{n} with two component labels.</summary>
    Private Shared Sub AddLabel(n As String, printed As String)
        ' Unlike AddConsolePart, this writes a finished label directly, with no plan or BOM rows.
        Dim serial = "Q10C" & n & "A0001"
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,detail,model,partcode,parttype) VALUES (@p0,@p1,'M10',@p2,'CONSOLE')", "10-P" & n, "FG " & n, "Q10C" & n)
        ' PROD_DATE is fixed at 2026-01-05. SYSDATE takes `printed`, and the report and label
        ' screens search by that value.
        Db.Execute("INSERT INTO TB_eDIS_FGBARCODE_HEADER (SERIALNO,PARTNO,PARTNAME,PROD_DATE,SYSUSER,SYSDATE) VALUES (@p0,@p1,@p2,'2026-01-05','op',@p3)", serial, "10-P" & n, "FG " & n, printed)
        ' Both items share one component, and @p4 (printed) dates them both. Their barcodes are
        ' BC{n}-1 and BC{n}-2, numbered 1 and 2.
        Db.Execute("INSERT INTO TB_eDIS_FGBARCODE_ITEM (SERIALNO,COMPONENTNO,COMPONENT,COMPONENT_BARCODE,SYSDATE) VALUES (@p0,1,@p1,@p2,@p4),(@p0,2,@p1,@p3,@p4)", serial, "10-C" & n, "BC" & n & "-1", "BC" & n & "-2", printed)
        ' The component-master row supplies the name COMP that the report shows. It has no pull
        ' code.
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname) VALUES (@p0,'COMP')", "10-C" & n)
    End Sub

    ''' <summary>Opens an E-Test screen from its menu item, clears it and scans a serial into it.</summary>
    Private Shared Function ScanForTest(Of T As Global.eDISV3.XtraForm60)(item As Func(Of Global.eDISV3.frmMain, DevExpress.XtraNavBar.NavBarItem), serial As String) As T
        ' The E-Test key is set to "T" before the screen opens. ConfirmTest then treats A as a
        ' wrong key and T as the right one.
        Global.eDISV3.My.MySettings.Default.myKey = "T"
        Program.OpenMenu(item)
        ' The form is taken from the open forms by type, so one helper serves both XtraForm60 and
        ' XtraForm58. First() throws if none is open.
        Dim form = Program.Run(Function() Application.OpenForms.OfType(Of T)().First())
        Program.Run(Sub() form.sbClear.PerformClick())
        ' txtFG is found by name in any nested control, because T is only known to be an
        ' XtraForm60.
        Program.Scan(Program.Run(Function() form.Controls.Find("txtFG", True).First()), serial)
        Return form
    End Function

    ''' <summary>Presses a wrong key and the E-Test key in the test box, then Enter.</summary>
    Private Shared Sub ConfirmTest(form As Global.eDISV3.XtraForm60, serial As String)
        ' A is not the key, so nothing may appear in the box.
        Program.Press(form.txtETEST, Keys.A)
        Assert.Equal("", Program.Run(Function() form.txtETEST.Text))
        ' T matches myKey, so it is taken, and the status label shows the start-test text.
        Program.Press(form.txtETEST, Keys.T)
        Assert.Equal({"T", "เริ่มทดสอบ"}, Program.Run(Function() {form.txtETEST.Text, form.lbSN_Status.Text}))
        ' Enter confirms the test. The screen then clears the serial and the grid, and disables
        ' the test box for the next unit.
        Program.Press(form.txtETEST, Keys.Enter)
        Assert.StartsWith("ทดสอบ  SERIAL NO.: " & serial & " เรียบร้อย!", Program.Run(Function() form.lbSN_Status.Text))
        Assert.Equal({"", "0", "False"}, Program.Run(Function() {form.txtSerial.Text, form.GridView1.RowCount.ToString(), form.txtETEST.Enabled.ToString()}))
    End Sub

    <Fact>
    Public Sub TrialLooksAUnitUpAndAcceptsOnlyTheKeyAndRecordsNothing()
        ' txtDate must show PROD_DATE (2026-01-05), not the print date 2026-01-06.
        AddLabel("69", "2026-01-06")
        Dim form = ScanForTest(Of Global.eDISV3.XtraForm60)(Function(m) m.NavBarItem25, "Q10C69A0001")
        Assert.Equal({"Q10C69A0001", "10-P69", "FG 69", "2026-01-05", "M10", "Q10C69", "CONSOLE"},
                     Program.Run(Function() {form.txtSerial.Text, form.txtMaterial.Text, form.txtMaterialName.Text, form.txtDate.Text, form.txtMODEL.Text, form.txtCode.Text, form.txtType.Text}))
        ' The component barcodes are listed in descending order: -2 before -1.
        Assert.Equal({"BC69-2", "BC69-1"}, Column(form.GridView1, "COMPONENT_BARCODE"))
        ConfirmTest(form, "Q10C69A0001")
        ' The trial screen, NavBarItem25 (menu 5.11), leaves ETEST unset.
        Assert.False(CBool(Db.Scalar("SELECT ETEST FROM TB_eDIS_FGBARCODE_HEADER WHERE SERIALNO='Q10C69A0001'")))
        Program.Messages.Clear()
        ' An unknown serial raises only one message. The test box of the already-open form stays
        ' disabled.
        ScanForTest(Of Global.eDISV3.XtraForm60)(Function(m) m.NavBarItem25, "Q10C69X0001")
        Assert.Equal({"ไม่มี SERIAL NO. Q10C69X0001"}, Program.Messages)
        Assert.False(Program.Run(Function() form.txtETEST.Enabled))
    End Sub

    <Fact>
    Public Sub ETest_RecordsTheConfirmedTestOnTheLabel()
        AddLabel("58", "2026-01-06")
        Dim form = ScanForTest(Of Global.eDISV3.XtraForm58)(Function(m) m.NavBarItem20, "Q10C58A0001")
        ConfirmTest(form, "Q10C58A0001")
        ' The column name ETEST_SYSUER is spelled as the table defines it.
        Dim header = Db.Rows("SELECT ETEST,ETEST_SYSUER,ETEST_DATE FROM TB_eDIS_FGBARCODE_HEADER WHERE SERIALNO='Q10C58A0001'").Rows(0)
        Assert.Equal({"True", "operator"}, {header(0).ToString(), header(1).ToString()})
        ' The recorded test time must fall within five minutes of the local clock.
        Assert.InRange(CDate(header(2)), Date.Now.AddMinutes(-5), Date.Now.AddMinutes(5))
    End Sub

    <Fact>
    Public Sub KeyETest_SetsTheKeyTheETestScreensAccept()
        Dim main = Program.SignIn()
        ' BarButtonItem15 on the signed-in main form opens the Key E-Test screen.
        Program.Run(Sub() main.BarButtonItem15.PerformClick())
        Dim form = Program.Forms.XtraForm59
        Program.Messages.Clear()
        Program.Run(Sub()
                        ' An empty key is refused with a message. "k" is then saved and stored
                        ' upper-cased as "K", so two messages arise in that order.
                        form.txtKey.Text = ""
                        form.sbSave.PerformClick()
                        form.txtKey.Text = "k"
                        form.sbSave.PerformClick()
                    End Sub)
        Assert.Equal({"กรุณากรอก Key 1 ตัวอักษร!", "บันทึกเรียบร้อย"}, Program.Messages)
        Assert.Equal("K", Global.eDISV3.My.MySettings.Default.myKey)
    End Sub

    ' ---- 5.12 assembly report

    <Fact>
    Public Sub ReportsLabelsWithTheirComponentsByPrintDateOrSerial()
        ' Two labels printed the same day, an hour apart, are both matched by a one-day range.
        AddLabel("70", "2001-07-10 08:00")
        AddLabel("71", "2001-07-10 09:00")
        Program.OpenMenu(Function(m) m.NavBarItem14)
        Dim form = Program.Forms.XtraForm48
        Program.Run(Sub()
                        ' Search mode 0 filters by print date. Setting both dates to 2001-07-10
                        ' covers that whole day.
                        form.ComboBoxEdit1.SelectedIndex = 0
                        form.DateEdit1.EditValue = New Date(2001, 7, 10)
                        form.DateEdit2.EditValue = New Date(2001, 7, 10)
                        form.sbSearch2.PerformClick()
                    End Sub)
        Assert.Equal({"Q10C70A0001", "Q10C71A0001"}, Column(form.GridView1, "SERIALNO"))
        Program.Run(Sub() form.sbExpand.PerformClick())
        ' GetDetailView(1, 0) returns the detail grid of master row 1 (Q10C71A0001) through
        ' relation 0. It is only available after expanding.
        Dim detail = Program.Run(Function() CType(form.GridView1.GetDetailView(1, 0), GridView))
        Assert.Equal({"BC71-1", "BC71-2"}, Column(detail, "COMPONENT_BARCODE"))
        ' COMPONENT_NAME comes from the component master's partname.
        Assert.Equal({"COMP", "COMP"}, Column(detail, "COMPONENT_NAME"))
        Program.Run(Sub() form.sbCollapse.PerformClick())
        Assert.False(Program.Run(Function() form.GridView1.GetMasterRowExpanded(1)))
        Program.Run(Sub()
                        ' Search mode 1 filters by the serial typed in TextEdit1 and ignores the
                        ' dates.
                        form.ComboBoxEdit1.SelectedIndex = 1
                        form.TextEdit1.Text = "Q10C70A0001"
                        form.sbSearch2.PerformClick()
                    End Sub)
        Assert.Equal({"Q10C70A0001"}, Column(form.GridView1, "SERIALNO"))
    End Sub

    ' ---- 5.13 component labels

    Private Shared Function OpenLabels(printed As Date) As Global.eDISV3.XtraForm49
        ' Both date edits take the same date, so the search covers a single print day.
        Program.OpenMenu(Function(m) m.NavBarItem24)
        Dim form = Program.Forms.XtraForm49
        Program.Run(Sub()
                        form.DateEdit1.EditValue = printed
                        form.DateEdit2.EditValue = printed
                        form.sbSearch.PerformClick()
                    End Sub)
        Return form
    End Function

    <Fact>
    Public Sub BrowsesLabelsAndTheirComponents()
        AddLabel("72", "2001-07-12 08:00")
        Dim form = OpenLabels(New Date(2001, 7, 12))
        Assert.Equal({"Q10C72A0001"}, Column(form.GridView1, "SERIALNO"))
        ' Clicking the FG row puts its serial in txtFGlabel and loads its components into
        ' GridView2.
        ClickRow(form.GridControl1, 0)
        Assert.Equal("Q10C72A0001", Program.Run(Function() form.txtFGlabel.Text))
        Assert.Equal({"BC72-1", "BC72-2"}, Column(form.GridView2, "COMPONENT_BARCODE"))
        ' Clicking component row 1 selects BC72-2 as the label to replace.
        ClickRow(form.GridControl2, 1)
        Assert.Equal("BC72-2", Program.Run(Function() form.txtOldLabel.Text))
    End Sub

    <Fact>
    Public Sub ReplacesAComponentBarcodeAfterTheAdminLogIn()
        AddLabel("73", "2001-07-13 08:00")
        Dim form = OpenLabels(New Date(2001, 7, 13))
        ClickRow(form.GridControl1, 0)
        ClickRow(form.GridControl2, 0)
        Program.AdminLogIn(form.sbAdmin)
        ' Saving is enabled only after the admin log-in, so the test waits for it.
        Program.WaitFor(Function() form.sbSave.Enabled)
        Program.Messages.Clear()
        ' Three saves run in order. The first, with no remark, asks for a reason. The second, with
        ' a remark, succeeds. The third, right after success, is refused with the incomplete-data
        ' message.
        Program.Run(Sub()
                        form.txtNewLabel.Text = "BC73-NEW"
                        form.sbSave.PerformClick()
                        form.txtRemark.Text = "damaged"
                        form.sbSave.PerformClick()
                        form.sbSave.PerformClick()
                    End Sub)
        Assert.Equal({"กรุณากรอกเหตุผล!", "แก้ไข้สำเร็จ!", "ข้อมูลไม่ครบ!"}, Program.Messages)
        Dim item = Db.Rows("SELECT COMPONENT_BARCODE,OLD_COMPONENT_BARCODE,REMARK FROM TB_eDIS_FGBARCODE_ITEM WHERE SERIALNO='Q10C73A0001' AND COMPONENTNO=1").Rows(0)
        ' The replaced barcode moves into OLD_COMPONENT_BARCODE, and the remark is stored with it.
        Assert.Equal({"BC73-NEW", "BC73-1", "damaged"}, item.ItemArray.Select(Function(v) v.ToString()))
        Assert.NotNull(Db.Scalar("SELECT SYSDATE_EDIT FROM TB_eDIS_FGBARCODE_ITEM WHERE SERIALNO='Q10C73A0001' AND COMPONENTNO=1"))
        ' Only component 1, the row clicked at index 0, changes. Component 2 keeps BC73-2.
        Assert.Equal("BC73-2", Db.Scalar("SELECT COMPONENT_BARCODE FROM TB_eDIS_FGBARCODE_ITEM WHERE SERIALNO='Q10C73A0001' AND COMPONENTNO=2"))
    End Sub
End Class
