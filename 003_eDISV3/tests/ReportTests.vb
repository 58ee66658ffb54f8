Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid

''' <summary>The report screens (menus 2.1-2.3): all JIS, summary report and delivery pivots.</summary>
Public Class ReportTests

    ''' <summary>The shown cells of a pivot grid: the header row, then each row.</summary>
    Private Shared Function Cells(pivot As PivotGridControl) As List(Of String())
        ' Runs on the program's UI thread and puts the header texts first, so callers read
        ' shown(0) as the header row and search the remaining entries for a data row.
        Return Program.Run(Function() {pivot.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).ToArray()}.
            Concat(pivot.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value.ToString()).ToArray())).ToList())
    End Function

    ''' <summary>
    ''' Seeds one JIS row. delivery_status is True only when a delivery date is given, and startcsn
    ''' joins part and CSN (part 6-P23 with CSN 42 gives "6-P23-42"). Model and part name are
    ''' derived from the part too, which is why the pivots show "M6-P28" and "Part 6-P28".
    ''' </summary>
    Private Shared Sub AddJis(partno As String, csn As Integer, dateSys As String, Optional parttype As String = "COCKPIT", Optional deliveryDate As String = Nothing, Optional barcode As String = Nothing)
        Db.Execute("INSERT INTO TB_eDIS_JIS (partno,model,partname,parttype,csn_no,startcsn,barcode,date_sys,delivery_status,delivery_date) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)",
                   partno, "M" & partno, "Part " & partno, parttype, csn, partno & "-" & csn, barcode, dateSys, deliveryDate IsNot Nothing, deliveryDate)
    End Sub

    ' ---- 2.1 all JIS

    Private Shared Function SearchJis(day As Date, byDelivery As Boolean, type As Integer, descending As Boolean) As Global.eDISV3.XtraForm3
        ' OpenMenu signs in first if needed, so each test can start from any state; the form is
        ' the shared default instance and keeps its settings between tests.
        Program.OpenMenu(Function(m) m.NavBarItem21)
        Dim form = Program.Forms.XtraForm3
        Program.Run(Sub()
                        form.DateEdit1.EditValue = day
                        form.DateEdit2.EditValue = day
                        ' Index 1 searches on the delivery date. The filtering test seeds date_sys
                        ' a month earlier and still finds its rows by the delivery day.
                        form.ComboBoxEdit1.SelectedIndex = If(byDelivery, 1, 0)
                        ' In the filtering test, index 2 keeps only the CONSOLE rows. In the
                        ' summary test, index 1 keeps COCKPIT; index 0 shows both types.
                        form.ComboBoxEdit2.SelectedIndex = type
                        form.RadioGroup1.SelectedIndex = If(descending, 1, 0)
                        form.sbSearch.PerformClick()
                    End Sub)
        Return form
    End Function

    <Fact>
    Public Sub ListsTheDaysJisInCsnOrderWithGapAndRemarkColours()
        ' Rows are inserted out of CSN order (42, 41, 44) so the grid's ascending order is what is
        ' checked. The barcode on CSN 42 matches the FGSTOCK serial number seeded below, which
        ' supplies its remark.
        AddJis("6-P23", 42, "2006-06-23 08:00", barcode:="6-B23B")
        AddJis("6-P23", 41, "2006-06-23 09:00")
        AddJis("6-P23", 44, "2006-06-23 10:00")
        Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno,serialno,remark) VALUES ('6-P23','6-B23B','scratched')")
        Dim form = SearchJis(New Date(2006, 6, 23), False, 0, False)
        Assert.Equal({"41", "42", "44"}, Column(form.GridView1, "csn_no"))
        Assert.Equal({"", "scratched", ""}, Column(form.GridView1, "remark"))
        ' CSN 44 follows 42 with 43 missing, so its start CSN is painted red. CSN 42 follows 41
        ' directly, so it is not.
        Assert.Equal(Color.Red, CellColor(form.GridView1, 2, "startcsn"))
        Assert.NotEqual(Color.Red, CellColor(form.GridView1, 1, "startcsn"))
        ' Only the row whose barcode matched a stock remark gets the salmon remark cell.
        Assert.Equal(Color.Salmon, CellColor(form.GridView1, 1, "remark"))
        Assert.NotEqual(Color.Salmon, CellColor(form.GridView1, 0, "remark"))
        Assert.Equal("Start CSN", Program.Run(Function() form.GridView1.Columns("startcsn").Caption))
    End Sub

    <Fact>
    Public Sub FiltersByDeliveryDayAndTypeInDescendingOrder()
        ' CSN 52 belongs to the COCKPIT part 6-P23E, which the type filter drops. In the shown
        ' descending list (54, 53, 51), 51 therefore follows 53 with a gap.
        AddJis("6-P23D", 51, "2006-05-01", "CONSOLE", "2006-06-24 08:00")
        AddJis("6-P23D", 53, "2006-05-01", "CONSOLE", "2006-06-24 09:00")
        AddJis("6-P23D", 54, "2006-05-01", "CONSOLE", "2006-06-24 10:00")
        AddJis("6-P23E", 52, "2006-05-01", "COCKPIT", "2006-06-24 10:00")
        Dim form = SearchJis(New Date(2006, 6, 24), True, 2, True)
        Assert.Equal({"54", "53", "51"}, Column(form.GridView1, "csn_no"))
        ' The two sort options must sit side by side, with the second one fully inside the radio
        ' group's width.
        Dim sort = Program.Run(Function() form.RadioGroup1.Controls.Cast(Of Control)().Select(Function(c) c.Bounds).ToArray())
        Assert.True(sort(1).Left >= sort(0).Right AndAlso sort(1).Right <= Program.Run(Function() form.RadioGroup1.Width))
        Assert.NotEqual(Color.Red, CellColor(form.GridView1, 1, "startcsn"))
        Assert.Equal(Color.Red, CellColor(form.GridView1, 2, "startcsn"))
    End Sub

    ''' <summary>
    ''' Deleting needs the admin log-in; sbDelete stays disabled until the dialog handled by
    ''' Program.AdminLogIn has signed in.
    ''' </summary>
    <Fact>
    Public Sub DeletesAJisRowByIdAfterTheAdminLogIn()
        AddJis("6-P24", 1, "2006-06-24 12:00")
        Dim id = Db.Scalar("SELECT id FROM TB_eDIS_JIS WHERE partno='6-P24'").ToString()
        Dim form = SearchJis(New Date(2006, 6, 24), False, 0, False)
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbDelete.Enabled)
        ' Messages is cleared so that only the delete confirmation is compared. Answer Yes is the
        ' reply given to that Yes/No box.
        Program.Messages.Clear()
        Program.Answer = DialogResult.Yes
        Program.Run(Sub()
                        form.txtID.Text = id
                        form.sbDelete.PerformClick()
                    End Sub)
        Assert.Equal({"คุณต้องการลบ ID :" & id & "  ?"}, Program.Messages)
        Assert.Null(Db.Scalar("SELECT id FROM TB_eDIS_JIS WHERE partno='6-P24'"))
        ' The grid must drop the deleted row as well as the table.
        Assert.DoesNotContain("6-P24", Column(form.GridView1, "partno"))
    End Sub

    <Fact>
    Public Sub AsksForAnIdAndKeepsTheRowWhenNotConfirmed()
        AddJis("6-P24N", 1, "2006-06-24 13:00")
        Dim id = Db.Scalar("SELECT id FROM TB_eDIS_JIS WHERE partno='6-P24N'").ToString()
        Dim form = SearchJis(New Date(2006, 6, 24), False, 0, False)
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbDelete.Enabled)
        Program.Messages.Clear()
        Program.Answer = DialogResult.No
        Program.Run(Sub()
                        ' An empty ID gives only a prompt, with no confirmation. The second click
                        ' reaches the Yes/No box, which is answered No.
                        form.txtID.Text = ""
                        form.sbDelete.PerformClick()
                        form.txtID.Text = id
                        form.sbDelete.PerformClick()
                    End Sub)
        ' Answer is shared module state, so it is set back to Yes for the tests that follow.
        Program.Answer = DialogResult.Yes
        Assert.Equal({"กรุณากรอก ID ที่ต้องการลบ!!", "คุณต้องการลบ ID :" & id & "  ?"}, Program.Messages)
        Assert.NotNull(Db.Scalar("SELECT id FROM TB_eDIS_JIS WHERE partno='6-P24N'"))
    End Sub

    ' ---- 2.2 summary report

    Private Shared Function Summary(day As Date, type As Integer) As Global.eDISV3.XtraForm21
        Program.OpenMenu(Function(m) m.NavBarItem22)
        Dim form = Program.Forms.XtraForm21
        Program.Run(Sub()
                        form.DateEdit1.EditValue = day
                        form.ComboBoxEdit2.SelectedIndex = type
                        form.sbSearch.PerformClick()
                    End Sub)
        Return form
    End Function

    ''' <summary>
    ''' Finds the row by its part text and returns Nothing when the part is not listed, which the
    ''' type-filter checks rely on. Each field re-reads its whole column on the UI thread.
    ''' </summary>
    Private Shared Function SummaryRow(form As Global.eDISV3.XtraForm21, part As String) As String()
        Dim fields = {"parttype", "model", "part", "plan", "jis", "delivery", "stock", "wip", "AB", "CDA"}
        Dim row = Column(form.GridView1, "part").IndexOf(part)
        Return If(row < 0, Nothing, fields.Select(Function(f) Column(form.GridView1, f)(row)).ToArray())
    End Function

    ''' <summary>
    ''' Part 6-P25A gets two plan rows (10 + 5 = 15), three JIS rows with two delivered, two stock
    ''' rows and one WIP row. Part 6-P25B has no master row, one delivered CONSOLE JIS row and one
    ''' stock row.
    ''' </summary>
    Private Shared Sub AddSummaryRows()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model,parttype) VALUES ('6-P25A','M625','COCKPIT')")
        Db.Execute("INSERT INTO TB_eDIS_ORDER_PLAN (partno,orderdate1,qty) VALUES ('6-P25A','2006-06-25',10)")
        Db.Execute("INSERT INTO TB_eDIS_ORDER_PLAN (partno,orderdate1,qty) VALUES ('6-P25A','2006-06-25',5)")
        AddJis("6-P25A", 1, "2006-06-25 08:00", deliveryDate:="2006-06-25 10:00")
        AddJis("6-P25A", 2, "2006-06-25 08:00", deliveryDate:="2006-06-25 10:00")
        AddJis("6-P25A", 3, "2006-06-25 08:00")
        AddJis("6-P25B", 1, "2006-06-25 08:00", "CONSOLE", "2006-06-25 10:00")
        For Each part In {"6-P25A", "6-P25A", "6-P25B"}
            Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno,serialno) VALUES (@p0,'6-S25')", part)
        Next
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (partno,serialno) VALUES ('6-P25A','6-W25')")
    End Sub

    <Fact>
    Public Sub ComparesPlanJisDeliveryAndStockOfTheDay()
        AddSummaryRows()
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model,parttype) VALUES ('6-P25C','M625','CONSOLE')")
        Db.Execute("INSERT INTO TB_eDIS_ORDER_PLAN (partno,orderdate1,qty) VALUES ('6-P25C','2006-06-25',1)")
        Dim form = Summary(New Date(2006, 6, 25), 0)
        ' The expected values follow from the seeded rows: plan 15, JIS 3, delivered 2, stock 2,
        ' WIP 1. AB is 12, which equals 15 − 3 for this data; B's -1 likewise equals 0 − 1.
        Assert.Equal({"COCKPIT", "M625", "6-P25A", "15", "3", "2", "2", "1", "12", "-11"}, SummaryRow(form, "6-P25A"))
        ' With no master or plan row, 6-P25B still appears from its JIS row, with an empty model
        ' and a plan of 0.
        Assert.Equal({"CONSOLE", "", "6-P25B", "0", "1", "1", "1", "0", "-1", "2"}, SummaryRow(form, "6-P25B"))
        Dim row = Column(form.GridView1, "part").IndexOf("6-P25A")
        ' A's CDA of -11 is painted red, and B's value of 2 is painted green.
        Assert.Equal(Color.Red, CellColor(form.GridView1, row, "CDA"))
        Assert.Equal(Color.Green, CellColor(form.GridView1, Column(form.GridView1, "part").IndexOf("6-P25B"), "CDA"))
        Assert.Equal("2006-06-25", Program.Run(Function() form.GridView1.ViewCaption))
        ' The type filters both halves: the other type's JIS part and planned part go.
        Program.Run(Sub()
                        form.ComboBoxEdit2.SelectedIndex = 1
                        form.sbSearch.PerformClick()
                    End Sub)
        Assert.NotNull(SummaryRow(form, "6-P25A"))
        Assert.Null(SummaryRow(form, "6-P25B"))
        Assert.Null(SummaryRow(form, "6-P25C"))
        ' The type is reset so the reused form starts the next test with both types.
        Program.Run(Sub() form.ComboBoxEdit2.SelectedIndex = 0)
    End Sub

    <Fact>
    Public Sub AutoRefreshIsSavedAndReloadsTheReport()
        Dim form = Summary(New Date(2006, 6, 26), 0)
        ' Ticking the box saves "1" at once. Its timer then reloads the report, so the JIS row
        ' added afterwards appears without pressing Search; WaitFor allows up to 20 s.
        Program.Run(Sub() form.CheckEdit1.Checked = True)
        Assert.Equal("1", Global.eDISV3.My.MySettings.Default.myRefresh_21)
        AddJis("6-P26", 1, "2006-06-26 08:00")
        Program.WaitFor(Function() form.GridView1.RowCount > 0)
        Assert.Equal({"6-P26"}, Column(form.GridView1, "part"))
        Program.Run(Sub() form.CheckEdit1.Checked = False)
        Assert.Equal("0", Global.eDISV3.My.MySettings.Default.myRefresh_21)
        Assert.False(Program.Run(Function() form.Timer1.Enabled))
        Program.Run(Sub() form.Close())
        ' After a close and reopen the timer must stay off, so the saved "0" is what the form
        ' loads.
        form = Summary(New Date(2006, 6, 26), 0)
        Assert.False(Program.Run(Function() form.Timer1.Enabled))
    End Sub

    <Fact>
    Public Sub FontSizeIsAppliedAndSaved()
        Dim form = Summary(New Date(2006, 6, 27), 0)
        Program.Run(Sub()
                        form.txtFont.Text = "14"
                        form.sbFont.PerformClick()
                    End Sub)
        Assert.Equal(14.0F, Program.Run(Function() form.GridView1.Appearance.Row.Font.Size))
        Assert.Equal("14", Global.eDISV3.My.MySettings.Default.myFontSize_21)
        ' Font size is a saved setting, so it is put back to 10 for later tests.
        Program.Run(Sub()
                        form.txtFont.Text = "10"
                        form.sbFont.PerformClick()
                    End Sub)
    End Sub

    ' ---- 2.3 delivery pivots

    Private Shared Function Pivots(from As Date, until As Date) As Global.eDISV3.XtraForm20
        ' Both date pairs get the same range, so either pivot's search button uses it.
        Program.OpenMenu(Function(m) m.NavBarItem23)
        Dim form = Program.Forms.XtraForm20
        Program.Run(Sub()
                        form.DateEdit1.EditValue = from
                        form.DateEdit2.EditValue = until
                        form.DateEdit3.EditValue = from
                        form.DateEdit4.EditValue = until
                        form.ComboBoxEdit2.SelectedIndex = 0
                    End Sub)
        Return form
    End Function

    <Fact>
    Public Sub PivotsDeliveredJisByPartAndDeliveryDay()
        AddJis("6-P28", 1, "2006-06-20", deliveryDate:="2006-06-28 08:00")
        AddJis("6-P28", 2, "2006-06-20", deliveryDate:="2006-06-28 09:00")
        AddJis("6-P28", 3, "2006-06-20", deliveryDate:="2006-06-29 09:00")
        ' CSN 4 has no delivery date, so it stays out of the delivered pivot.
        AddJis("6-P28", 4, "2006-06-28")
        Dim form = Pivots(New Date(2006, 6, 28), New Date(2006, 6, 29))
        Program.Run(Sub() form.sbSearch.PerformClick())
        Dim shown = Cells(form.PivotGridControl1)
        ' One column is shown per delivery day. The counts 2 and 1 come from two deliveries on the
        ' 28th and one on the 29th.
        Assert.Equal({"Model", "Type", "Part Name", "Part No.", "28-Jun-2006", "29-Jun-2006"}, shown(0))
        Assert.Contains({"M6-P28", "COCKPIT", "Part 6-P28", "6-P28", "2", "1"}, shown)
    End Sub

    <Fact>
    Public Sub PivotsLateAndUndeliveredJisByReceiptDay()
        AddJis("6-P29", 1, "2006-06-21 08:00")
        AddJis("6-P29", 2, "2006-06-21 08:00", deliveryDate:="2006-06-22 08:00")
        ' CSN 3 is delivered on its receipt day. The expected count of 2 fits the undelivered CSN
        ' 1 and the next-day CSN 2, and the shown delivery date is CSN 2's.
        AddJis("6-P29", 3, "2006-06-21 08:00", deliveryDate:="2006-06-21 15:00")
        Dim form = Pivots(New Date(2006, 6, 21), New Date(2006, 6, 21))
        Program.Run(Sub() form.SimpleButton1.PerformClick())
        Dim shown = Cells(form.PivotGridControl2)
        Assert.Equal({"Model", "Type", "Part Name", "Part No.", "21-Jun-2006 | จำนวนที่ส่ง", "21-Jun-2006 | วันที่ส่ง"}, shown(0))
        Assert.Contains({"M6-P29", "COCKPIT", "Part 6-P29", "6-P29", "2", "2006-06-22"}, shown)
    End Sub

    <Fact>
    Public Sub ExportsEitherPivotToXlsx()
        AddJis("6-P30", 1, "2006-06-30 08:00", deliveryDate:="2006-07-01 08:00")
        Dim form = Pivots(New Date(2006, 6, 30), New Date(2006, 7, 1))
        Program.Run(Sub()
                        ' Both pivots are filled first so that each export has the seeded row.
                        form.sbSearch.PerformClick()
                        form.SimpleButton1.PerformClick()
                    End Sub)
        Dim files = {Path.Combine(Path.GetTempPath(), "pivot6a.xlsx"), Path.Combine(Path.GetTempPath(), "pivot6b.xlsx")}
        For Each f In files
            ' Old files are removed so the reads below can only succeed if the export wrote them.
            File.Delete(f)
        Next
        ' Program's dialog timer types this name into the save dialog that the export button
        ' opens.
        Program.FileToChoose = files(0)
        Program.Run(Sub() form.SimpleButton4.PerformClick())
        Program.FileToChoose = files(1)
        Program.Run(Sub() form.SimpleButton3.PerformClick())
        For Each f In files
            Using stream = File.OpenRead(f)
                Dim sheet = New NPOI.XSSF.UserModel.XSSFWorkbook(stream).GetSheetAt(0)
                Assert.Equal("Part No.", sheet.GetRow(0).GetCell(3).StringCellValue)
                ' Rows 1 to LastRowNum are the data rows under the header. Column 3 holds the part
                ' number, and column 4 holds the count of 1 for the single delivered JIS row.
                Dim row = Enumerable.Range(1, sheet.LastRowNum).Select(Function(r) sheet.GetRow(r)).First(Function(r) r.GetCell(3).StringCellValue = "6-P30")
                Assert.Equal(1.0, row.GetCell(4).NumericCellValue)
            End Using
        Next
    End Sub
End Class
