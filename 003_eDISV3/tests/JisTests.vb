Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports NPOI.XSSF.UserModel

''' <summary>
''' JIS upload (1.1 COCKPIT, 1.3 CONSOLE) from workbooks the tests write, and the JIS stations
''' (1.2 COCKPIT, 1.4 CONSOLE) over JIS rows dated in 2005, apart from other tests' rows.
''' </summary>
Public Class JisTests
    Private Shared ReadOnly Header As String() = {"PLANT", "CARRIERS", "SHEETNO", "STATUS", "PULL_CODE", "RACKNO", "TOTALQTY", "STARTCSN", "ENDCSN", "REQARRIVETIME", "PARTFULLNAME"}

    ''' <summary>
    ''' Builds one data line in the same eleven positions as Header, so PULL_CODE is the fifth cell
    ''' and the grid shows it as F5. Plant, carrier, status, rack, quantity and time are fixed. The
    ''' CSN goes into both STARTCSN and ENDCSN, and the import test expects "AB0501" to end up as
    ''' csn_no 501.
    ''' </summary>
    Private Shared Function Line(sheetNo As String, pullCode As String, csn As String, part As String) As String()
        Return {"T5", "CR5", sheetNo, "NEW", pullCode, "R5", "2", csn, csn, "08:30", part}
    End Function

    ''' <summary>Writes a workbook (.xls or .xlsx) of one sheet "Jis" holding the rows, and returns its path.</summary>
    Private Shared Function Workbook(ext As String, ParamArray rows As String()()) As String
        ' ".xls" gets the binary HSSF workbook and any other extension the XSSF one. Both are used
        ' through IWorkbook, so the writing below needs no branch.
        Dim book As NPOI.SS.UserModel.IWorkbook = If(ext = ".xls", New NPOI.HSSF.UserModel.HSSFWorkbook(), CType(New XSSFWorkbook(), NPOI.SS.UserModel.IWorkbook))
        Dim sheet = book.CreateSheet("Jis")
        ' Row r of the argument becomes sheet row r, so a header passed first lands on the sheet's
        ' first row, and every value is written as text.
        For r = 0 To rows.Length - 1
            Dim cells = sheet.CreateRow(r)
            For c = 0 To rows(r).Length - 1
                cells.CreateCell(c).SetCellValue(rows(r)(c))
            Next
        Next
        ' The "N" format gives 32 hex digits without hyphens, so every workbook gets its own temp
        ' file name.
        Dim file = Path.Combine(Path.GetTempPath(), "jis5-" & Guid.NewGuid().ToString("N") & ext)
        Using stream = IO.File.Create(file)
            book.Write(stream)
        End Using
        Return file
    End Function

    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        ' Searches child controls at every depth. Single throws when no control, or more than one,
        ' has the name, so a renamed control fails here rather than further on.
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function View(form As Form) As GridView
        Return CType(Find(Of GridControl)(form, "GridControl1").MainView, GridView)
    End Function

    ''' <summary>Opens an upload screen from the menu and a workbook through its Open button.</summary>
    Private Shared Function OpenWorkbook(type As String, file As String) As Form
        ' Any type other than "COCKPIT" takes the CONSOLE screen: NavBarItem26 and XtraForm52
        ' instead of NavBarItem11 and XtraForm51.
        If type = "COCKPIT" Then Program.OpenMenu(Function(m) m.NavBarItem11) Else Program.OpenMenu(Function(m) m.NavBarItem26)
        Dim form As Form = If(type = "COCKPIT", CType(Program.Forms.XtraForm51, Form), Program.Forms.XtraForm52)
        ' Set before the Open click, because that click is where the workbook is picked.
        Program.FileToChoose = file
        ' The workbook is deleted once the click returns, even when it throws, so temp files do
        ' not pile up; the screen has read it by then.
        Try
            Program.Run(Sub() Find(Of Button)(form, "sbOpen").PerformClick())
        Finally
            IO.File.Delete(file)
        End Try
        Return form
    End Function

    <Theory>
    <InlineData("COCKPIT", "JIS-EP", "JIS-EC", ".xlsx")>
    <InlineData("CONSOLE", "JIS-EC", "JIS-EP", ".xls")>
    Public Sub UploadShowsTheSheetsJisLinesAndImportsThem(type As String, pull As String, other As String, ext As String)
        ' type(2) is the third letter, "C" for COCKPIT and "N" for CONSOLE, so the two cases work
        ' on "U5C" and "U5N" rows and never touch each other's.
        Dim p = "U5" & type(2)
        ' Master part p with partjis p-A1 lets S1 and S2 import; S3's part p-NONE has no master
        ' row.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno, detail, model, partjis, fontcolor, bgcolor, parttype) VALUES (@p0, 'Cover', 'M5', @p1, 'Black', 'Yellow', @p2)", p, p & "-A1", type)
        ' An existing S2 row (csn_no 7, status OLD) lets the test check that a sheet already in
        ' the table is updated rather than added again.
        Db.Execute("INSERT INTO TB_eDIS_JIS (sheetno, partfullname, parttype, csn_no, status) VALUES (@p0, @p1, @p2, 7, 'OLD')", p & "-S2", p & "-A1", type)
        Dim file = Workbook(ext, Header, Line(p & "-S1", pull, "AB0501", p & "-A1"), Line(p & "-S9", other, "AB0502", p & "-A1"),
                            Line(p & "-S2", pull, "AB0503", p & "-A1"), Line(p & "-S3", pull, "AB0504", p & "-NONE"))
        Program.Messages.Clear()
        Dim form = OpenWorkbook(type, file)
        ' The sheet is offered under its name with a trailing "$".
        Assert.Equal("Jis$", Program.Run(Function() Find(Of ComboBox)(form, "ComboBox1").Text))
        ' Only the header row and the three lines carrying the screen's own pull code are shown;
        ' S9 is left out.
        Assert.Equal({"PULL_CODE", pull, pull, pull}, Column(View(form), "F5"))

        Program.Run(Sub() Find(Of Button)(form, "sbImport").PerformClick())
        Assert.Equal({"Line : 4" & vbNewLine & p & "-NONE" & vbNewLine & "ไม่มีใน Master Part", "Import Success.."}, Program.Messages)
        Dim rows = Db.Rows("SELECT sheetno, csn_no, partno, partname, model, bgcolor, user_sys, status, update_user FROM TB_eDIS_JIS WHERE partfullname LIKE @p0 ORDER BY sheetno", p & "-%")
        ' S1 is a new row. csn_no 501 comes from "AB0501", part number and name are split from
        ' p-A1, model and colour are taken from the master, and the user goes into user_sys.
        Assert.Equal({p & "-S1", "501", p, "A1", "M5", "Yellow", "operator", "NEW", ""}, rows.Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
        ' S2 keeps its csn_no 7 and empty part fields but takes status NEW. The user is written to
        ' update_user instead of user_sys.
        Assert.Equal({p & "-S2", "7", "", "", "M5", "Yellow", "", "NEW", "operator"}, rows.Rows(1).ItemArray.Select(Function(v) v.ToString()).ToArray())
        ' Two rows only: S9 and S3 were not written.
        Assert.Equal(2, rows.Rows.Count)
        Program.Run(Sub() form.Close())
    End Sub

    <Fact>
    Public Sub UploadRefusesAWrongHeaderAndAWrongPullCode()
        ' ToArray copies the shared Header, so changing the copy leaves the other tests' header as
        ' it was.
        Dim wrongHeader = Header.ToArray()
        wrongHeader(0) = "FACTORY"
        Program.Messages.Clear()
        ' First import: the wrong first heading is refused as "Format Error!".
        Dim form = OpenWorkbook("COCKPIT", Workbook(".xlsx", wrongHeader, Line("E5-S1", "JIS-EP", "AB0001", "E5-A1")))
        Program.Run(Sub() Find(Of Button)(form, "sbImport").PerformClick())
        ' Second import: "jis-ep" differs from "JIS-EP" only in case and is still refused for its
        ' pull code.
        form = OpenWorkbook("COCKPIT", Workbook(".xlsx", Header, Line("E5-S2", "jis-ep", "AB0002", "E5-A1")))
        Program.Run(Sub() Find(Of Button)(form, "sbImport").PerformClick())
        ' Clear and then Import in one UI step. With nothing loaded, the import answers "Format
        ' Error!" again.
        Program.Run(Sub()
                        Find(Of Button)(form, "sbClear").PerformClick()
                        Find(Of Button)(form, "sbImport").PerformClick()
                    End Sub)
        Assert.Equal({"Format Error!", "มี PullCode ไม่ตรงกับ 'JIS-EP' " & vbNewLine & "กรุณาตรวจสอบ", "Format Error!"}, Program.Messages)
        ' None of the three imports wrote a row.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_JIS WHERE sheetno LIKE 'E5-%'")))
        Program.Run(Sub() form.Close())
    End Sub

    ''' <summary>Opens a JIS station from the menu; it opens as a window of its own.</summary>
    Private Shared Function OpenStation(type As String) As Form
        ' Same split as OpenWorkbook: COCKPIT is XtraForm8, any other type XtraForm38.
        If type = "COCKPIT" Then Program.OpenMenu(Function(m) m.NavBarItem12) Else Program.OpenMenu(Function(m) m.NavBarItem6)
        Return If(type = "COCKPIT", CType(Program.Forms.XtraForm8, Form), Program.Forms.XtraForm38)
    End Function

    Private Shared Sub SetDates(form As Form, first As Date, last As Date)
        Program.Run(Sub()
                        ' A single day is given by passing the same date as start and end.
                        Find(Of DateTimePicker)(form, "DateEdit1").Value = first
                        Find(Of DateTimePicker)(form, "DateEdit2").Value = last
                    End Sub)
    End Sub

    ''' <summary>JIS rows of one day; the first is delivered.</summary>
    Private Shared Sub AddJis(type As String, day As Date, ParamArray csns As Integer())
        For Each csn In csns
            ' startcsn is "AB0" plus the number (501 gives "AB0501") and the time is 08:00 of the
            ' day. delivery_status is true only where csn equals the first argument, so a repeat
            ' of the first number would also count as delivered.
            Db.Execute("INSERT INTO TB_eDIS_JIS (sheetno, startcsn, csn_no, parttype, bgcolor, date_sys, delivery_status) VALUES ('M5', @p0, @p1, @p2, 'Yellow', @p3, @p4)",
                       "AB0" & csn, csn, type, day.AddHours(8), csn = csns(0))
        Next
    End Sub

    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub StationShowsTheDaysJisWithColoursAndCounters(type As String)
        ' COCKPIT and CONSOLE use different days, so each run's search finds only its own three
        ' rows.
        Dim day = New Date(2005, 3, If(type = "COCKPIT", 1, 2))
        AddJis(type, day, 501, 502, 505)
        ' Sort "0" is set before opening, giving the ascending order the first assertion expects.
        Global.eDISV3.My.MySettings.Default.mySort_8 = "0"
        Dim form = OpenStation(type)
        Assert.False(Program.Run(Function() form.IsMdiChild))
        ' The search is only made once the station shows it is online.
        Program.WaitFor(Function() Find(Of Label)(form, "lbConnect").Text = "Online")
        SetDates(form, day, day)
        Program.Run(Sub() Find(Of Button)(form, "sbSearch").PerformClick())
        Assert.Equal({"AB0501", "AB0502", "AB0505"}, Column(View(form), "startcsn"))
        ' 501 is delivered while 502 and 505 are not, which gives 1 delivered and 2 in stock.
        Assert.Equal({"1", "2"}, Program.Run(Function() {Find(Of Label)(form, "lbCountDelivery").Text, Find(Of Label)(form, "lbCountStock").Text}))
        ' The delivered row's sheet number is green, and the bgcolor cell takes the colour named
        ' in it.
        Assert.Equal(Color.Green, CellColor(View(form), 0, "sheetno"))
        Assert.Equal(Color.Yellow, CellColor(View(form), 0, "bgcolor"))
        Assert.Equal(Color.Red, CellColor(View(form), 1, "timediff"))
        Assert.True(CellColor(View(form), 1, "startcsn").IsEmpty)
        ' The third row, 505 coming after 502, has a red CSN in COCKPIT only.
        Assert.Equal(If(type = "COCKPIT", Color.Red, Color.Empty), CellColor(View(form), 2, "startcsn"))
        Program.Run(Sub() form.Close())
    End Sub

    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub StationAutoRefreshesAndKeepsItsSortAndAutoRefresh(type As String)
        Dim day = New Date(2005, 4, If(type = "COCKPIT", 1, 2))
        AddJis(type, day, 511, 512)
        ' Sort and auto-refresh both start at "0", so the checks below can see them change and
        ' come back.
        Global.eDISV3.My.MySettings.Default.mySort_8 = "0"
        Global.eDISV3.My.MySettings.Default.myRefresh_8 = "0"
        Dim form = OpenStation(type)
        SetDates(form, day, day)
        ' Index 1 sorts descending, and the grid shows 512 before 511 without Search being
        ' pressed.
        Program.Run(Sub() Find(Of DevExpress.XtraEditors.RadioGroup)(form, "RadioGroup1").SelectedIndex = 1)
        Assert.Equal({"AB0512", "AB0511"}, Column(View(form), "startcsn"))
        Program.Run(Sub() Find(Of CheckBox)(form, "CheckEdit1").Checked = True)
        ' This row is added after the grid was filled, so it appears only after a reload.
        AddJis(type, day, 513)
        ' Writing "28" into lbCount while auto-refresh is ticked makes the station reload; the
        ' wait expects the new third row.
        Program.Run(Sub() Find(Of Label)(form, "lbCount").Text = "28")
        Program.WaitFor(Function() View(form).RowCount = 3)

        Program.Messages.Clear()
        ' Eight days past the start is refused, since the limit is seven.
        SetDates(form, day, day.AddDays(8))
        Program.Run(Sub() Find(Of Button)(form, "sbSearch").PerformClick())
        Assert.Equal({"ไม่สามารถเรียกดูข้อมูล เกิน 7 วัน"}, Program.Messages)
        ' After the refusal the start date is set back to yesterday.
        Assert.Equal(Date.Today.AddDays(-1), Program.Run(Function() Find(Of DateTimePicker)(form, "DateEdit1").Value.Date))
        Program.Run(Sub() form.Close())

        ' Reopened, the station comes back with the descending sort and auto-refresh ticked, so
        ' both were kept across the close.
        form = OpenStation(type)
        Assert.Equal(1, Program.Run(Function() Find(Of DevExpress.XtraEditors.RadioGroup)(form, "RadioGroup1").SelectedIndex))
        Assert.True(Program.Run(Function() Find(Of CheckBox)(form, "CheckEdit1").Checked))
        Program.Run(Sub()
                        Find(Of CheckBox)(form, "CheckEdit1").Checked = False
                        Find(Of DevExpress.XtraEditors.RadioGroup)(form, "RadioGroup1").SelectedIndex = 0
                        form.Close()
                    End Sub)
        ' Both settings read "0" after the last close, so closing the station is what writes them.
        Assert.Equal({"0", "0"}, {Global.eDISV3.My.MySettings.Default.mySort_8, Global.eDISV3.My.MySettings.Default.myRefresh_8})
    End Sub

    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub StationKeepsItsFontSize(type As String)
        Dim form = OpenStation(type)
        Dim box = Find(Of TextBox)(form, "txtFont")
        ' "14" is entered in the font box, and the grid's rows then use a 14-point font.
        Program.Scan(box, "14")
        Assert.Equal(14.0F, Program.Run(Function() View(form).Appearance.Row.Font.Size))
        Program.Run(Sub() form.Close())
        form = OpenStation(type)
        ' The reopened station shows the saved size.
        Assert.Equal("14", Program.Run(Function() Find(Of TextBox)(form, "txtFont").Text))
        ' Set back to 10 so that later tests start with that size.
        Program.Scan(Find(Of TextBox)(form, "txtFont"), "10")
        Program.Run(Sub() form.Close())
        Assert.Equal("10", Global.eDISV3.My.MySettings.Default.myFontSize_8)
    End Sub
End Class
