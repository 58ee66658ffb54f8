Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports NPOI.SS.UserModel

''' <summary>The planning screens (menus 8.1-8.5) and the workshop screens (menus 9.1-9.3).</summary>
Public Class PlanningTests

    ''' <summary>The grid control's own grid, and its column that shows a field.</summary>
    Private Shared Function HostCell(grid As DevExpress.XtraGrid.GridControl, row As Integer, field As String) As DataGridViewCell
        ' The host grid is the child DataGridView docked to fill the grid control. First throws
        ' when there is none, so the test stops here and does not go on to act on some other
        ' control.
        Dim host = grid.Controls.OfType(Of DataGridView)().First(Function(g) g.Dock = DockStyle.Fill)
        ' A host column is mapped back to its GridColumn through its Tag. TryCast with ?. turns a
        ' Tag that is not a GridColumn into Nothing, which never matches. First throws if no
        ' column shows the field. The row index counts host rows, not view row handles.
        Return host.Rows(row).Cells.Cast(Of DataGridViewCell)().First(Function(c) TryCast(host.Columns(c.ColumnIndex).Tag, DevExpress.XtraGrid.Columns.GridColumn)?.FieldName = field)
    End Function

    ''' <summary>Ticks or clears a check box of the grid as a click does: the cell is edited, then the edit ends.</summary>
    Private Shared Sub Tick(grid As DevExpress.XtraGrid.GridControl, row As Integer, field As String, value As Boolean)
        Program.Run(Sub()
                        Dim cell = HostCell(grid, row, field)
                        ' The cell is made current first because BeginEdit only edits the current
                        ' cell.
                        cell.DataGridView.CurrentCell = cell
                        ' BeginEdit returns False for a read-only or non-editable cell. Asserting
                        ' on it makes the test fail here instead of quietly leaving the box
                        ' unticked.
                        Assert.True(cell.DataGridView.BeginEdit(False))
                        ' Setting the editing value marks the cell dirty. EndEdit then commits it
                        ' through the grid's normal path, as a click would.
                        CType(cell, DataGridViewCheckBoxCell).EditingCellFormattedValue = value
                        cell.DataGridView.EndEdit()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Writes a workbook (.xlsx or .xls by the name) with one sheet per (name, rows); a Date is written
    ''' as a date cell, a Double as a number, anything else as text.
    ''' </summary>
    Private Shared Function Workbook(name As String, ParamArray sheets As (String, Object()())()) As String
        ' The file goes in the temp folder under the given name. File.Create later truncates any
        ' earlier file of that name, so reused names simply overwrite.
        Dim file = Path.Combine(Path.GetTempPath(), name)
        ' A name ending in ".xls" (compared case-sensitively) gets the binary HSSF format; every
        ' other name gets XSSF.
        Dim book As IWorkbook = If(name.EndsWith(".xls"), CType(New NPOI.HSSF.UserModel.HSSFWorkbook(), IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook())
        Dim dated = book.CreateCellStyle()
        ' Built-in format 14 is Excel's short date format. One style object is shared by all date
        ' cells of the book.
        dated.DataFormat = 14
        For Each s In sheets
            Dim sheet = book.CreateSheet(s.Item1)
            For r = 0 To s.Item2.Length - 1
                Dim row = sheet.CreateRow(r)
                For c = 0 To s.Item2(r).Length - 1
                    Dim v = s.Item2(r)(c)
                    Dim cell = row.CreateCell(c)
                    If TypeOf v Is Date Then
                        cell.SetCellValue(CDate(v))
                        cell.CellStyle = dated
                    ElseIf TypeOf v Is Double Then
                        cell.SetCellValue(CDbl(v))
                    ElseIf v IsNot Nothing Then
                        cell.SetCellValue(CStr(v))
                    End If
                Next
            Next
        Next
        ' The whole workbook is written in one call, and Using closes the stream so the form under
        ' test can open the file.
        Using stream = IO.File.Create(file)
            book.Write(stream)
        End Using
        Return file
    End Function

    ' ---- 8.1 plan upload

    Private Shared Function OpenPlan(file As String) As Global.eDISV3.XtraForm1
        ' The path is set before the sbOpen click that reads it. Messages are cleared so that
        ' later asserts see only what opening and later steps report.
        Program.OpenMenu(Function(m) m.NavBarItem71)
        Dim form = Program.Forms.XtraForm1
        Program.FileToChoose = file
        Program.Messages.Clear()
        Program.Run(Sub() form.sbOpen.PerformClick())
        Return form
    End Function

    <Fact>
    Public Sub OpensAPlanWorkbookAndReadsItsDateRow()
        ' The header dates come in three text forms: a numeric month, a short Thai month name and
        ' a full Thai month name. The second sheet instead has a real date cell. Row 2 of "Dash"
        ' has "" under the second date.
        Dim file = Workbook("plan12.xlsx",
            ("Dash", {New Object() {"No", "Model", "Name", "Part", "05-03-2024", "06-มี.ค.-2024", "07-เมษายน-2024"},
                      New Object() {1.0, "M86", "FG 86", "12-P86", 2.0, "", 4.0}}),
            ("Dated", {New Object() {"No", "Model", "Name", "Part", New Date(2024, 3, 5)},
                       New Object() {1.0, "M86", "FG 86", "12-P86", 2.0}}))
        Dim form = OpenPlan(file)
        Assert.Empty(Program.Messages)
        ' The sheet list shows each name with a trailing "$", in workbook order, and opening the
        ' file raises no message.
        Assert.Equal({"Dash$", "Dated$"}, Program.Run(Function() form.ComboBox1.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()))
        ' Grid fields are F1, F2 and so on by 1-based column position, so F5 to F7 are the date
        ' columns. Row 0 holds the header row loaded as data, and every date form is shown as
        ' dd-MMM-yyyy.
        Assert.Equal({"05-Mar-2024", "06-Mar-2024", "07-Apr-2024"}, {"F5", "F6", "F7"}.Select(Function(f) Column(form.GridView1, f)(0)))
        Assert.Equal("12-P86", Column(form.GridView1, "F4")(1))
        ' Picking another sheet reloads the grid from it. The date cell 2024-03-05 shows as
        ' "05-Mar-2024" and the quantity 2.0 as "2".
        Program.Run(Sub() form.ComboBox1.SelectedIndex = 1)
        Assert.Empty(Program.Messages)
        Assert.Equal("Dated$", Program.Run(Function() form.ComboBox1.Text))
        Assert.Equal({"05-Mar-2024", "2"}, Column(form.GridView1, "F5"))
    End Sub

    Private Shared Function Plans(prefix As String) As List(Of String)
        ' Each plan row is flattened to "partno orderdate yyyy-mm-dd qty", taking style 120 cut to
        ' 10 characters. The LIKE prefix makes "12-P87" also match "12-P87OLD" and "12-P87A".
        ' Ordering by part, then date, keeps comparisons stable.
        Return Db.Rows("SELECT partno,orderdate,CONVERT(VARCHAR(10),orderdate1,120),qty FROM TB_eDIS_ORDER_PLAN WHERE partno LIKE @p0 ORDER BY partno,orderdate1", prefix & "%").
            Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)).ToList()
    End Function

    <Fact>
    Public Sub ImportsThePlanInPlaceOfAllPlans()
        ' A row for an unrelated part proves that the import removes all plans, not only those of
        ' the imported parts.
        Db.Execute("INSERT INTO TB_eDIS_ORDER_PLAN (partno,orderdate,orderdate1,qty) VALUES ('12-P87OLD','01-Mar-2024','2024-03-01',1)")
        ' A blank (Nothing) under 06-03 for 12-P87A and a 0.0 under 05-03 for 12-P87B are the
        ' cells expected to produce no plan row.
        Dim form = OpenPlan(Workbook("plan12.xlsx", ("Plan", {
            New Object() {"No", "Model", "Name", "Part", "05-03-2024", "06-03-2024"},
            New Object() {1.0, "M87", "FG 87A", "12-P87A", 3.0, Nothing},
            New Object() {2.0, "M87", "FG 87B", "12-P87B", 0.0, 7.0}})))
        Program.Run(Sub() form.sbImport.PerformClick())
        Assert.Equal({"Import Success.."}, Program.Messages)
        Assert.Empty(Plans("12-P87OLD"))
        ' Only the 3 on 5 March and the 7 on 6 March become rows, with orderdate as dd-MMM-yyyy
        ' text and orderdate1 as a date.
        Assert.Equal({"12-P87A 05-Mar-2024 2024-03-05 3", "12-P87B 06-Mar-2024 2024-03-06 7"}, Plans("12-P87"))
    End Sub

    <Fact>
    Public Sub StopsAtAnUnreadableDateSkipsANonNumericQtyAndNeedsRows()
        Db.Execute("INSERT INTO TB_eDIS_ORDER_PLAN (partno,orderdate,orderdate1,qty) VALUES ('12-P87X','01-Mar-2024','2024-03-01',1)")
        ' ".xls" exercises the HSSF path. On sheet "Bad" the header "05-XX-2024" cannot be read as
        ' a date. On sheet "Text" the quantity "abc" is text.
        Dim form = OpenPlan(Workbook("plan12.xls",
            ("Bad", {New Object() {"No", "Model", "Name", "Part", "05-XX-2024"}, New Object() {1.0, "M87", "FG 87", "12-P87C", 3.0}}),
            ("Text", {New Object() {"No", "Model", "Name", "Part", "05-03-2024", "06-03-2024"}, New Object() {1.0, "M87", "FG 87", "12-P87D", "abc", 4.0}})))
        Program.Run(Sub() form.sbImport.PerformClick())
        ' The single message ends with a space and the unreadable header as the grid shows it.
        Assert.EndsWith(" " & Column(form.GridView1, "F5")(0), Program.Messages.Single())
        ' No WaitForm1 may stay open after the import stops.
        Assert.False(Program.Run(Function() Application.OpenForms.OfType(Of Global.eDISV3.WaitForm1)().Any()))
        Assert.Empty(Plans("12-P87"))
        Program.Run(Sub() form.ComboBox1.SelectedIndex = 1)
        Program.Messages.Clear()
        Program.Run(Sub() form.sbImport.PerformClick())
        ' The text quantity gives one message starting with the value. The import then goes on and
        ' still reports success.
        Assert.Equal({"abc  ไม่ใช่ตัวเลข!!", "Import Success.."}, Program.Messages)
        ' Row 1 is the data row, since row 0 is the header, and its bad F5 cell is marked red.
        Assert.Equal(Color.Red, CellColor(form.GridView1, 1, "F5"))
        ' Only the 4 under 06-03 is saved, so the non-numeric cell is skipped rather than stored.
        Assert.Equal({"12-P87D 06-Mar-2024 2024-03-06 4"}, Plans("12-P87"))
        Program.Messages.Clear()
        Program.Run(Sub()
                        ' Importing after sbClear, with no rows loaded, gives "Format Error!".
                        form.sbClear.PerformClick()
                        form.sbImport.PerformClick()
                    End Sub)
        Assert.Equal({"Format Error!"}, Program.Messages)
        ' The plan saved just before is still the only one, so this refused import removed
        ' nothing.
        Assert.Single(Plans("12-P87"))
    End Sub

    ' ---- 8.2-8.5 plan reports

    Private Shared Function Day(offset As Integer) As String
        ' Dates are built relative to today, so plans fall inside the screens' default ranges on
        ' any day, for example Day(-10) ten days back as "yyyy-MM-dd".
        Return Date.Today.AddDays(offset).ToString("yyyy-MM-dd")
    End Function

    Private Shared Sub AddPlan(partno As String, orderdate1 As String, qty As Integer, Optional created As String = Nothing)
        ' orderdate is stored as empty text. When created is Nothing, ISNULL gives the row the
        ' server's current time.
        Db.Execute("INSERT INTO TB_eDIS_ORDER_PLAN (partno,orderdate,orderdate1,qty,date_created) VALUES (@p0,'',@p1,@p2,ISNULL(@p3,GETDATE()))", partno, orderdate1, qty, created)
    End Sub

    ''' <summary>The cells, by column header, of the first pivot row that shows the value.</summary>
    Private Shared Function PivotRow(pivot As DevExpress.XtraPivotGrid.PivotGridControl, value As String) As Dictionary(Of String, String)
        Return Program.Run(Function()
                               ' The match is on any cell's text, so the part number can sit in
                               ' any column of the row.
                               Dim row = pivot.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells.Cast(Of DataGridViewCell)().Any(Function(c) c.Value.ToString() = value))
                               ' Cells are keyed by header text, and ToDictionary throws if two
                               ' headers are equal.
                               Return pivot.Columns.Cast(Of DataGridViewColumn)().ToDictionary(Function(c) c.HeaderText, Function(c) row.Cells(c.Index).Value.ToString())
                           End Function)
    End Function

    <Fact>
    Public Sub PivotsThePlanByPartAndDate()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model,detail) VALUES ('12-P88','M88','FG 88')")
        ' Two plans for today (5 + 4 = 9) and one for tomorrow (100) test both summing and the
        ' date range.
        AddPlan("12-P88", Day(0), 5)
        AddPlan("12-P88", Day(0), 4)
        AddPlan("12-P88", Day(1), 100)
        Program.OpenMenu(Function(m) m.NavBarItem72)
        Dim form = Program.Forms.XtraForm18
        Program.Run(Sub() form.sbSearch.PerformClick())
        Dim row = PivotRow(form.PivotGridControl1, "12-P88")
        Assert.Equal({"M88", "FG 88", "12-P88"}, {row("Model"), row("Detail"), row("Part No.")})
        Assert.Equal("9", row(Date.Today.ToString("dd-MMM-yyyy")))
        ' Grand Total is 9, not 109, so the default search leaves tomorrow's 100 out.
        Assert.Equal("9", row("Grand Total"))
    End Sub

    <Fact>
    Public Sub ListsPlanRowsByPlanOrUploadDateInEitherOrder()
        ' 12-P89A is planned today and 12-P89B tomorrow; both were uploaded ten days ago.
        AddPlan("12-P89A", Day(0), 1, Day(-10))
        AddPlan("12-P89B", Day(1), 2, Day(-10))
        Program.OpenMenu(Function(m) m.NavBarItem73)
        Dim form = Program.Forms.XtraForm19
        ' by picks the date field, from and until are day offsets from today, and order is the
        ' radio index. Only this test's parts are returned, in grid order.
        Dim search = Function(by As Integer, from As Integer, until As Integer, order As Integer)
                         Program.Run(Sub()
                                         form.ComboBoxEdit1.SelectedIndex = by
                                         form.DateEdit1.EditValue = Date.Today.AddDays(from)
                                         form.DateEdit2.EditValue = Date.Today.AddDays(until)
                                         form.RadioGroup1.SelectedIndex = order
                                         form.sbSearch.PerformClick()
                                     End Sub)
                         Return Column(form.GridView1, "partno").Where(Function(p) p.StartsWith("12-P89")).ToList()
                     End Function
        ' By plan date over today to tomorrow with order 1, B comes before A, so order 1 is
        ' descending.
        Assert.Equal({"12-P89B", "12-P89A"}, search(1, 0, 1, 1))
        ' A range of today alone excludes tomorrow's 12-P89B.
        Assert.Equal({"12-P89A"}, search(1, 0, 0, 1))
        ' By upload date ten days ago both rows match, and order 0 lists them ascending.
        Assert.Equal({"12-P89A", "12-P89B"}, search(0, -10, -10, 0))
    End Sub

    <Fact>
    Public Sub DeletesAPlanRowByIdAfterTheAdminLogIn()
        AddPlan("12-P90", Day(0), 1, Day(0))
        ' The id is read as text to be typed into txtID.
        Dim id = Db.Scalar("SELECT id FROM TB_eDIS_ORDER_PLAN WHERE partno='12-P90'").ToString()
        Program.OpenMenu(Function(m) m.NavBarItem73)
        Dim form = Program.Forms.XtraForm19
        Program.AdminLogIn(form.sbAdmin)
        ' Delete stays disabled until the admin log-in finishes, so the test waits for it.
        Program.WaitFor(Function() form.sbDelete.Enabled)
        Program.Run(Sub()
                        form.ComboBoxEdit1.SelectedIndex = 0
                        form.DateEdit1.EditValue = Date.Today
                        form.DateEdit2.EditValue = Date.Today
                        form.sbSearch.PerformClick()
                    End Sub)
        Assert.Contains("12-P90", Column(form.GridView1, "partno"))
        Program.Messages.Clear()
        Program.Run(Sub()
                        ' An empty id gives a prompt and no question. With the answer No, the
                        ' question is shown but the row stays.
                        form.txtID.Text = ""
                        form.sbDelete.PerformClick()
                        form.txtID.Text = id
                        Program.Answer = DialogResult.No
                        form.sbDelete.PerformClick()
                    End Sub)
        ' Answer is set back to Yes outside the Run, so the next delete click confirms.
        Program.Answer = DialogResult.Yes
        Assert.Equal({"กรุณากรอก ID ที่ต้องการลบ!!", "คุณต้องการลบ ID :" & id & "  ?"}, Program.Messages)
        Assert.NotNull(Db.Scalar("SELECT id FROM TB_eDIS_ORDER_PLAN WHERE partno='12-P90'"))
        ' txtID still holds the id, so this click deletes the row and the grid is refreshed
        ' without it.
        Program.Run(Sub() form.sbDelete.PerformClick())
        Assert.Null(Db.Scalar("SELECT id FROM TB_eDIS_ORDER_PLAN WHERE partno='12-P90'"))
        Assert.DoesNotContain("12-P90", Column(form.GridView1, "partno"))
    End Sub

    Private Shared Sub Search(radio As DevExpress.XtraEditors.RadioGroup, search As Button, summary As Boolean)
        Program.Run(Sub()
                        ' Index 0 is the summary layout and 1 the detail layout.
                        radio.SelectedIndex = If(summary, 0, 1)
                        search.PerformClick()
                    End Sub)
    End Sub

    Private Shared Sub AddBom(fg As String, component As String, qty As Integer, location As String)
        ' Each BOM line also gets a component master row, which supplies the location shown in the
        ' pivots.
        Db.Execute("INSERT INTO TB_eDIS_BOMLIST (part_fg,part_component,qty) VALUES (@p0,@p1,@p2)", fg, component, qty)
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,location) VALUES (@p0,@p1)", component, location)
    End Sub

    <Fact>
    Public Sub PivotsComponentNeedsOfThePlanInSummaryAndDetail()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model) VALUES ('12-P91','M91')")
        AddBom("12-P91", "12-C91", 2, "L91")
        ' FG plans of 3 and 4 today against a BOM quantity of 2 give 7 FG and 14 components.
        AddPlan("12-P91", Day(0), 3)
        AddPlan("12-P91", Day(0), 4)
        Program.OpenMenu(Function(m) m.NavBarItem74)
        Dim form = Program.Forms.XtraForm25
        Dim today = Date.Today.ToString("dd-MMM-yyyy")
        Search(form.RadioGroup1, form.sbSearch, True)
        Dim row = PivotRow(form.PivotGridControl1, "12-C91")
        Assert.Equal({"L91", "14"}, {row("Location"), row(today)})
        Search(form.RadioGroup1, form.sbSearch, False)
        row = PivotRow(form.PivotGridControl1, "12-C91")
        Assert.Equal({"M91", "12-P91", "L91"}, {row("Model"), row("FG Part No."), row("Location")})
        ' Detail headers read "date | field", and the trailing spaces in two field names are part
        ' of the keys. Total Qty 14 is 7 × 2.
        Assert.Equal({"7", "4", "14"}, {"FG Plan Qty ", "Component Qty ", "Total Qty"}.Select(Function(f) row(today & " | " & f)))
    End Sub

    <Fact>
    Public Sub PivotsMaterialUsedByFgReceiptsInSummaryAndDetail()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model) VALUES ('12-P92','M92')")
        AddBom("12-P92", "12-C92", 3, "L92")
        ' Two FG receipts today with a BOM quantity of 3 give a usage of 2 × 3 = 6.
        For Each serial In {"12-S92A", "12-S92B"}
            Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno,serialno,date_created) VALUES ('12-P92',@p0,GETDATE())", serial)
        Next
        Program.OpenMenu(Function(m) m.NavBarItem75)
        Dim form = Program.Forms.XtraForm24
        Dim today = Date.Today.ToString("dd-MMM-yyyy")
        Search(form.RadioGroup1, form.sbSearch, True)
        Dim row = PivotRow(form.PivotGridControl1, "12-C92")
        Assert.Equal({"L92", "6"}, {row("Location"), row(today)})
        Search(form.RadioGroup1, form.sbSearch, False)
        row = PivotRow(form.PivotGridControl1, "12-C92")
        Assert.Equal({"M92", "12-P92", "L92"}, {row("Model"), row("FG Part No."), row("Location")})
        Assert.Equal({"2", "3", "6"}, {"FG Rec. Qty ", "Component Qty ", "Usage Qty"}.Select(Function(f) row(today & " | " & f)))
    End Sub

    ' ---- 9.1-9.3 workshop

    Private Shared Function LoadWorkshop(ParamArray lines As String()) As Global.eDISV3.XtraForm33
        ' The header gives the ten columns F1 to F10. The same temp file is rewritten on each
        ' call, and it is opened through menu 9.1 like a plan file.
        Dim file = Path.Combine(Path.GetTempPath(), "workshop12.csv")
        IO.File.WriteAllLines(file, {"VIN,TPS,Plant,Workshop,Current Station,Vehicle Code,Vehicle Status,Serial No,Time Into,Retention"}.Concat(lines))
        Program.OpenMenu(Function(m) m.NavBarItem81)
        Dim form = Program.Forms.XtraForm33
        Program.FileToChoose = file
        Program.Messages.Clear()
        Program.Run(Sub() form.sbOpen.PerformClick())
        Return form
    End Function

    Private Shared Sub AddWorkshop(vin As String, workshop As String, station As String, partno As String, Optional created As String = Nothing)
        ' As in AddPlan, a Nothing created time falls back to GETDATE().
        Db.Execute("INSERT INTO TB_eDIS_VC_WORKSHOP (vin,workshop,currentstation,partno,date_created) VALUES (@p0,@p1,@p2,@p3,ISNULL(@p4,GETDATE()))", vin, workshop, station, partno, created)
    End Sub

    Private Shared Function Workshop(vin As String) As String
        Dim rows = Db.Rows("SELECT workshop,station_report,model,partno,detail,nocal FROM TB_eDIS_VC_WORKSHOP WHERE vin=@p0", vin).Rows
        ' The first row's six fields are joined with "|", and a NULL field joins as empty text. A
        ' VIN with no row gives Nothing.
        Return If(rows.Count = 0, Nothing, String.Join("|", rows(0).ItemArray))
    End Function

    <Fact>
    Public Sub LoadsAWorkshopCsv()
        Dim form = LoadWorkshop("12-V93,T93,P93,BS1-Body WorkShop,101-BS_ON,VC93,OK,S93,2024-01-02 08:00,15")
        Assert.Empty(Program.Messages)
        Assert.EndsWith("workshop12.csv", Program.Run(Function() form.Textbox1.Text))
        ' The CSV header line is loaded as grid row 0, followed by the data.
        Assert.Equal({"VIN", "12-V93"}, Column(form.GridView1, "F1"))
        Assert.Equal({"Retention", "15"}, Column(form.GridView1, "F10"))
    End Sub

    <Fact>
    Public Sub ReplacesTheSnapshotOfItsWorkshop()
        ' The VC master maps vehicle code 12-VC94 to part, model and detail. The PARTCHK row for
        ' 12-P94 is what later shows as nocal True.
        Db.Execute("INSERT INTO TB_eDIS_VC_MASTER (vc_code,partno,model,detail) VALUES ('12-VC94','12-P94','M94','FG 94')")
        Db.Execute("INSERT INTO TB_eDIS_VC_PARTCHK (partno,datesys) VALUES ('12-P94',GETDATE())")
        AddWorkshop("12-V94OLD", "BS1-Body WorkShop", "101-BS_ON", "12-P94")
        ' The existing Paint Shop row must survive an import of Body Shop rows.
        AddWorkshop("12-V94PS", "PS1-Paint WorkShop", "201-PS_ON", "12-P94X")
        Dim form = LoadWorkshop("12-V94A,T,P,BS1-Body WorkShop,410-BDC PBS IN,12-VC94,OK,S1,2024-01-02 08:00,15",
                                "12-V94B,T,P,BS1-Body WorkShop,101-BS_ON,12-VC94X,OK,S2,2024-01-02 08:00,15")
        Program.Run(Sub() form.sbImport.PerformClick())
        Assert.Equal({"Import Success.."}, Program.Messages)
        ' The old Body Shop row is gone while the Paint Shop row stays, so only the imported
        ' workshop's snapshot is replaced.
        Assert.Null(Workshop("12-V94OLD"))
        Assert.NotNull(Workshop("12-V94PS"))
        ' Station 410 is reported under Paint Shop. Model, part and detail come through the
        ' vehicle code, and nocal is True from PARTCHK.
        Assert.Equal("BS1-Body WorkShop|PS1-Paint WorkShop|M94|12-P94|FG 94|True", Workshop("12-V94A"))
        ' An unknown vehicle code leaves model, part and detail empty and nocal False, yet the row
        ' is still stored.
        Assert.Equal("BS1-Body WorkShop|BS1-Body WorkShop||||False", Workshop("12-V94B"))
    End Sub

    <Fact>
    Public Sub RefusesAnotherWorkshopOrAFileWithoutItsHeader()
        Dim form = LoadWorkshop("12-V94W,T,P,XX1-Other WorkShop,101-BS_ON,VC,OK,S1,2024-01-02 08:00,15")
        Program.Run(Sub() form.sbImport.PerformClick())
        ' A workshop other than the two named ones is refused with a message naming them.
        Assert.Equal({"WorkShop ต้องเท่ากับ 'PS1-Paint WorkShop' หรือ 'BS1-Body WorkShop' เท่านั้น"}, Program.Messages)
        Dim file = Path.Combine(Path.GetTempPath(), "workshop12.csv")
        ' The file is rewritten with no header line, with two identical rows and empty last
        ' fields.
        IO.File.WriteAllLines(file, {"12-V94H,T,P,BS1-Body WorkShop,101-BS_ON,VC,OK,S1,,", "12-V94H,T,P,BS1-Body WorkShop,101-BS_ON,VC,OK,S1,,"})
        Program.Messages.Clear()
        Program.Run(Sub()
                        ' FileToChoose still holds the path set in LoadWorkshop, so sbOpen reloads
                        ' the rewritten file.
                        form.sbOpen.PerformClick()
                        form.sbImport.PerformClick()
                    End Sub)
        Assert.Equal({"Format Error!"}, Program.Messages)
        Assert.Null(Workshop("12-V94W"))
        Assert.Null(Workshop("12-V94H"))
    End Sub

    <Fact>
    Public Sub ShowsWorkshopDataWithTheShopsUploadTimes()
        AddWorkshop("12-V95P", "PS1-Paint WorkShop", "207-Top coat in", "12-P95", "2024-01-02 03:04:05")
        AddWorkshop("12-V95B", "BS1-Body WorkShop", "101-BS_ON", "12-P95", "2024-01-02 03:04:05")
        Program.OpenMenu(Function(m) m.NavBarItem82)
        Dim form = Program.Forms.XtraForm36
        Program.Run(Sub() form.SimpleButton1.PerformClick())
        Assert.Contains("12-V95P", Column(form.GridView1, "vin"))
        Assert.Equal("Current Station", Program.Run(Function() form.GridView1.Columns("currentstation").Caption))
        ' The labels are compared with the date_created of each shop's lowest-id row, converted by
        ' CStr in the same way. Rows left by other tests can be that row.
        Dim first = Function(shop As String) Program.Run(Function() CStr(Db.Scalar("SELECT TOP 1 date_created FROM TB_eDIS_VC_WORKSHOP WHERE workshop=@p0 ORDER BY id", shop)))
        Assert.Equal(first("BS1-Body WorkShop"), Program.Run(Function() form.lbTimeBS.Text))
        Assert.Equal(first("PS1-Paint WorkShop"), Program.Run(Function() form.lbTimePS.Text))
    End Sub

    ''' <summary>The WIP report's row of a part, by field name.</summary>
    Private Shared Function WipRow(form As Global.eDISV3.XtraForm37, partno As String) As Dictionary(Of String, String)
        Return Program.Run(Function()
                               Dim view = form.BandedGridView1
                               ' The row index is found by part number, and First throws if the
                               ' part is not in the view.
                               Dim row = Enumerable.Range(0, view.RowCount).First(Function(i) view.GetRowCellValue(i, "partno").ToString() = partno)
                               Return view.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().ToDictionary(Function(c) c.FieldName, Function(c) view.GetRowCellValue(row, c).ToString())
                           End Function)
    End Function

    <Fact>
    Public Sub ReportsWipPerPartInTheBandedGrid()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model) VALUES ('12-P96','M96')")
        ' Two Body Shop vehicles at station 101 and one Paint Shop vehicle at 410 give the
        ' TotalWIP of 3. The JIS, stock and order-plan rows feed the summary columns.
        AddWorkshop("12-V96A", "BS1-Body WorkShop", "101-BS_ON", "12-P96")
        AddWorkshop("12-V96B", "BS1-Body WorkShop", "101-BS_ON", "12-P96")
        AddWorkshop("12-V96C", "PS1-Paint WorkShop", "410-BDC PBS IN", "12-P96")
        Db.Execute("INSERT INTO TB_eDIS_JIS (partno) VALUES ('12-P96')")
        Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno,serialno) VALUES ('12-P96','12-S96')")
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (partno,serialno) VALUES ('12-P96','12-S96B')")
        Program.OpenMenu(Function(m) m.NavBarItem83)
        Dim form = Program.Forms.XtraForm37
        Program.Run(Sub() form.SimpleButton1.PerformClick())
        Dim row = WipRow(form, "12-P96")
        ' check is False because no PARTCHK row exists. The station columns count vehicles per
        ' station: 2, 0 and 1.
        Assert.Equal({"False", "M96", "2", "0", "1", "3", "1", "1", "1", "-2", "0"},
                     {"check", "model", "101", "201", "410", "TotalWIP", "ค้างส่ง", "Stock", "WIP", "Status", "F"}.Select(Function(f) row(f)))
        Assert.Equal({"", "", "Body Shop", "Paint Shop", "Summary"}, Program.Run(Function() form.BandedGridView1.Bands.Select(Function(b) b.Caption).ToArray()))
        Assert.True(Program.Run(Function() form.BandedGridView1.OptionsView.ColumnAutoWidth))
        ' CheckEdit1 turns the view's column auto width on and off, and it starts checked.
        Program.Run(Sub() form.CheckEdit1.Checked = False)
        Assert.False(Program.Run(Function() form.BandedGridView1.OptionsView.ColumnAutoWidth))
    End Sub

    <Fact>
    Public Sub SavesThePartsTickedInTheXColumn()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model) VALUES ('12-P97A','M97')")
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model) VALUES ('12-P97B','M97')")
        AddWorkshop("12-V97A", "BS1-Body WorkShop", "101-BS_ON", "12-P97A")
        AddWorkshop("12-V97B", "BS1-Body WorkShop", "101-BS_ON", "12-P97B")
        ' nocal=1 on 12-V97B makes its part show as ticked when the report loads.
        Db.Execute("UPDATE TB_eDIS_VC_WORKSHOP SET nocal=1 WHERE vin='12-V97B'")
        Program.OpenMenu(Function(m) m.NavBarItem83)
        Dim form = Program.Forms.XtraForm37
        Program.Run(Sub() form.SimpleButton1.PerformClick())
        Assert.Equal("True", WipRow(form, "12-P97B")("check"))
        Program.Messages.Clear()
        ' Indexes come from the view's order and are used as host grid rows, so both must list
        ' parts in the same order.
        Dim parts = Column(form.BandedGridView1, "partno")
        Tick(form.GridControl1, parts.IndexOf("12-P97A"), "check", True)
        Tick(form.GridControl1, parts.IndexOf("12-P97B"), "check", False)
        Program.Run(Sub() form.SimpleButton3.PerformClick())
        ' Saving asks one question. The saved result is checked right after it, with the harness
        ' answer left at its default.
        Assert.Equal({"คุณต้องการแก้ไข  ?"}, Program.Messages)
        ' Ticking 12-P97A and clearing 12-P97B replaces their PARTCHK rows with just 12-P97A.
        Assert.Equal({"12-P97A"}, Db.Rows("SELECT partno FROM TB_eDIS_VC_PARTCHK WHERE partno LIKE '12-P97%'").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
        ' Field 5 of Workshop is nocal, which follows the ticks per VIN.
        Assert.Equal({"True", "False"}, {Workshop("12-V97A"), Workshop("12-V97B")}.Select(Function(w) w.Split("|"c)(5)))
        ' A tick on a row that the auto-filter row hides is saved again too.
        Dim filter = Program.Run(Function()
                                     form.BandedGridView1.OptionsView.ShowAutoFilterRow = True
                                     ' The filter box of the partno column is the visible TextBox
                                     ' whose Left equals the column's on-screen X.
                                     Dim cell = HostCell(form.GridControl1, 0, "partno")
                                     Dim x = cell.DataGridView.GetColumnDisplayRectangle(cell.ColumnIndex, False).X
                                     Return form.GridControl1.Controls.OfType(Of Panel)().SelectMany(Function(p) p.Controls.OfType(Of TextBox)()).First(Function(b) b.Visible AndAlso b.Left = x)
                                 End Function)
        Try
            Program.Run(Sub()
                            ' With the filter hiding 12-P97A, saving again must keep its PARTCHK
                            ' row.
                            filter.Text = "12-P97B"
                            form.SimpleButton3.PerformClick()
                        End Sub)
            Assert.Equal({"12-P97A"}, Db.Rows("SELECT partno FROM TB_eDIS_VC_PARTCHK WHERE partno LIKE '12-P97%'").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
        Finally
            ' The filter is removed in Finally so the form's state does not leak into later tests.
            Program.Run(Sub()
                            filter.Text = ""
                            form.BandedGridView1.OptionsView.ShowAutoFilterRow = False
                        End Sub)
        End Try
    End Sub
End Class
