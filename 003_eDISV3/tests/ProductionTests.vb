Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Menu 5, production: the production points (XtraForm7 COCKPIT, XtraForm39 CONSOLE),
''' the live order lists (XtraForm16, XtraForm40), the order reports (XtraForm17, XtraForm41) and the
''' component usage lists (XtraForm30, XtraForm42). Twin screens share a helper; their rows differ by
''' part type. Part numbers and serials start with "P9"; dated rows use days in 2009; JIS rows
''' left undelivered have CSNs above 900000, after those of the delivery screens' tests.
''' </summary>
Public Class ProductionTests
    Implements IDisposable

    ''' <summary>Closes the screens that open as windows of their own, so that their timers stop querying.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs on the UI thread, because forms may only be closed there. ToList takes a snapshot
        ' of the matching forms first, since each Close removes a form from Application.OpenForms
        ' while the loop would still be walking that collection.
        Program.Run(Sub()
                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(w) {"XtraForm7", "XtraForm39", "XtraForm16", "XtraForm40"}.Contains(w.Name)).ToList()
                            f.Close()
                        Next
                    End Sub)
    End Sub

    ''' <summary>Runs a step on the UI thread, also from a step already running there (as in a WaitFor condition).</summary>
    Private Shared Function OnUi(Of T)(control As Control, f As Func(Of T)) As T
        ' A control is asked for InvokeRequired. On its own thread the step runs directly, and
        ' elsewhere it is marshalled through Program.Run. So a WaitFor condition, which already
        ' runs on the UI thread, can use the same helpers as a test body.
        Return If(control.InvokeRequired, Program.Run(f), f())
    End Function

    ''' <summary>A control of a screen by its name (twin screens name their controls alike).</summary>
    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        ' Controls.Find with True searches nested containers too. Taking element 0 throws when no
        ' control has that name, and CType throws when the control is of another type, so a
        ' renamed or retyped control fails the test at once.
        Return OnUi(form, Function() CType(form.Controls.Find(name, True)(0), T))
    End Function

    ''' <summary>
    ''' Returns the grid's MainView as a GridView. The cast fails if the grid's main view is of
    ''' another view kind.
    ''' </summary>
    Private Shared Function View(form As Form, grid As String) As GridView
        Dim control = Find(Of GridControl)(form, grid)
        Return OnUi(control, Function() CType(control.MainView, GridView))
    End Function

    ''' <summary>A finished part with a 4-character part code and two BOM lines.</summary>
    Private Shared Sub AddPart(partno As String, partcode As String, type As String, Optional model As String = "P9M")
        ' The part code stored here is what a scanned serial is matched against. The two BOM lines
        ' are named part number & "-C1" (qty 1) and part number & "-C2" (qty 2); RegisterOrder
        ' checks the second one.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno, model, partcode, parttype, detail, bgcolor, fontcolor) VALUES (@p0, @p1, @p2, @p3, 'x', 'Red', 'White')", partno, model, partcode, type)
        Db.Execute("INSERT INTO TB_eDIS_BOMLIST (part_fg, part_component, qty) VALUES (@p0, @p1, 1)", partno, partno & "-C1")
        Db.Execute("INSERT INTO TB_eDIS_BOMLIST (part_fg, part_component, qty) VALUES (@p0, @p1, 2)", partno, partno & "-C2")
    End Sub

    ''' <summary>
    ''' Every order gets model P9M. Orders added with inStock True carry the finished-stock flag,
    ''' and the board and live-list tests expect exactly those to be left out.
    ''' </summary>
    Private Shared Sub AddOrder(serial As String, partno As String, type As String, created As Date, Optional inStock As Boolean = False)
        Db.Execute("INSERT INTO TB_eDIS_PRODUCTION_ORDER_PLAN (serialno, model, partno, date_created, status_fgstock, parttype) VALUES (@p0, 'P9M', @p1, @p2, @p3, @p4)", serial, partno, created, inStock, type)
    End Sub

    ''' <summary>
    ''' DateEdit1 is the start of the range and DateEdit2 the end. Both are set in one UI call,
    ''' before any search click.
    ''' </summary>
    Private Shared Sub SetRange(form As Form, first As Date, last As Date)
        Program.Run(Sub()
                        Find(Of DateEdit)(form, "DateEdit1").EditValue = first
                        Find(Of DateEdit)(form, "DateEdit2").EditValue = last
                    End Sub)
    End Sub

    ''' <summary>
    ''' PerformClick raises the button's Click handler on the UI thread inside this call, so
    ''' assertions made right after it see the handler's result.
    ''' </summary>
    Private Shared Sub Click(form As Form, button As String)
        Program.Run(Sub() Find(Of SimpleButton)(form, button).PerformClick())
    End Sub

    ' ---- Register a production order by scanning its S/N ----

    Private Shared Sub RegisterOrder(form As Form, code As String, type As String)
        ' The serial is built from the part code, e.g. "P9CA" gives "P9CAX0001". The test scans
        ' it, expects the saved status text and an emptied box, then checks the grid, the order
        ' row and the component rows it charged.
        AddPart(code & "-FG", code, type)
        Dim sn = Find(Of TextEdit)(form, "txtSN"), status = Find(Of LabelControl)(form, "lbStatus")
        Program.Scan(sn, code & "X0001")
        Assert.Equal("บันทึกเรียบร้อย", Program.Run(Function() status.Text))
        Assert.Equal("", Program.Run(Function() sn.Text))
        ' The newly scanned serial is expected as the first row of the order grid.
        Assert.Equal(code & "X0001", Column(View(form, "GridControl1"), "serialno")(0))
        Dim order = Db.Rows("SELECT partno, model, parttype FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE serialno=@p0", code & "X0001").Rows(0)
        ' The selected columns are compared as strings, in SELECT order: part number, model, part
        ' type.
        Assert.Equal({code & "-FG", "P9M", type}, order.ItemArray.Select(Function(v) CStr(v)))
        ' The week for today comes from the week master by date range. Every component row written
        ' by the scan must carry this week number.
        Dim week = Db.Scalar("SELECT weekno FROM TB_eQC_WEEK_MASTER WHERE startdate<=@p0 AND enddate>=@p0", Date.Today)
        Dim used = Db.Rows("SELECT partcomponent, qtycomponent, weekno, parttype FROM TB_eDIS_USE_COMPONENT WHERE serial=@p0 ORDER BY id", code & "X0001")
        Assert.Equal(2, used.Rows.Count)
        ' The rows are ordered by id, so index 1 is the second line charged, the "-C2" BOM line
        ' with qty 2. CInt then CStr turns a numeric column into plain "2" whatever its stored
        ' form.
        Dim line = used.Rows(1)
        Assert.Equal({code & "-FG-C2", "2", CStr(week), type}, {CStr(line(0)), CStr(CInt(line(1))), CStr(line(2)), CStr(line(3))})

        ' Scanning the same serial again must show the duplicate status instead of saving a second
        ' row.
        Program.Scan(sn, code & "X0001")
        Assert.Equal("ข้อมูลซ้ำ", Program.Run(Function() status.Text))
        ' "P9Q" & code, e.g. "P9QP9CA", matches no part code in the master, so the screen must
        ' refuse it with a different status text.
        Program.Scan(sn, "P9Q" & code)
        Assert.Equal("ไม่มี partcode นี้ในระบบ!", Program.Run(Function() status.Text))
        ' Counting over both serials must give exactly 1: the original order is kept, and neither
        ' the duplicate nor the unknown scan added a row.
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE serialno IN (@p0, @p1)", code & "X0001", "P9Q" & code)))
    End Sub

    <Fact>
    Public Sub ScanRegistersCockpitOrder()
        Program.OpenMenu(Function(m) m.NavBarItem41)
        RegisterOrder(Program.Forms.XtraForm7, "P9CA", "COCKPIT")
    End Sub

    <Fact>
    Public Sub ScanRegistersConsoleOrder()
        Program.OpenMenu(Function(m) m.NavBarItem7)
        RegisterOrder(Program.Forms.XtraForm39, "P9KA01", "CONSOLE")
        ' With no week row for today the components can't be charged: no order row is left, so the
        ' serial scans again once the week is back.
        AddPart("P9KA02-FG", "P9KA02", "CONSOLE")
        ' Serial P9KA02X0001 belongs to a part added just above that has never been scanned.
        Dim sn = Find(Of TextEdit)(Program.Forms.XtraForm39, "txtSN")
        Dim week = Db.Rows("SELECT weekno, startdate, enddate FROM TB_eQC_WEEK_MASTER WHERE startdate<=@p0 AND enddate>=@p0", Date.Today).Rows(0)
        ' Matching on both weekno and startdate removes only the row that covers today.
        Db.Execute("DELETE FROM TB_eQC_WEEK_MASTER WHERE weekno=@p0 AND startdate=@p1", week(0), week(1))
        ' The week row is restored in Finally, so the rest of the run still finds today's week
        ' even if the scan throws.
        Try
            Program.Scan(sn, "P9KA02X0001")
        Finally
            ' ItemArray holds weekno, startdate and enddate in that order, the same order as the
            ' INSERT's parameters.
            Db.Execute("INSERT INTO TB_eQC_WEEK_MASTER (weekno, startdate, enddate) VALUES (@p0, @p1, @p2)", week.ItemArray)
        End Try
        ' A failed charge must leave no order row behind; otherwise the rescan below would be
        ' refused as a duplicate.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE serialno='P9KA02X0001'")))
        Program.Scan(sn, "P9KA02X0001")
        Assert.Equal("บันทึกเรียบร้อย", Program.Run(Function() Find(Of LabelControl)(Program.Forms.XtraForm39, "lbStatus").Text))
        ' After the week is back the rescan charges one component row per BOM line, two in all.
        Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_USE_COMPONENT WHERE serial='P9KA02X0001'")))
    End Sub

    ' ---- The production boards ----

    Private Shared Sub Boards(form As Form, code As String, type As String, day As Date)
        ' Seeds one open order (X1) and one in-stock order (X2), both dated now. It also seeds
        ' three JIS rows on the given day at 08:00, three finished-stock rows and an ETEST-model
        ' part with one stock row. It then searches that single day.
        AddPart(code & "-FG", code, type)
        AddOrder(code & "X1", code & "-FG", type, Date.Now)
        AddOrder(code & "X2", code & "-FG", type, Date.Now, inStock:=True)
        ' CSN 900102 is skipped, so the sequence 900100, 900101, 900103 has a gap before its last
        ' row. Only 900100 is marked delivered, because delivery_status receives csn = 900100.
        For Each csn In {900100, 900101, 900103}
            ' The sheet number is the code followed by the CSN, and startcsn puts a dash between
            ' them, e.g. "P9CB-900100".
            Db.Execute("INSERT INTO TB_eDIS_JIS (sheetno, startcsn, csn_no, partno, model, parttype, date_sys, delivery_status) VALUES (@p0, @p1, @p2, @p3, 'P9M', @p4, @p5, @p6)",
                       code & csn, code & "-" & csn, csn, code & "-FG", type, day.AddHours(8), csn = 900100)
        Next
        ' Two of the three stock rows are undelivered. That gives the expected stock count "2" and
        ' qty "2" for the -FG part.
        For Each delivered In {False, False, True}
            Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno, serialno, parttype, status_delivery) VALUES (@p0, 'P9S', @p1, @p2)", code & "-FG", type, delivered)
        Next
        ' This part has model ETEST. The stock grid is expected to list it on the cockpit screen
        ' only.
        AddPart(code & "-ET", code & "E", type, "ETEST")
        Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno, serialno, parttype) VALUES (@p0, 'P9S', @p1)", code & "-ET", type)
        SetRange(form, day, day)
        Click(form, "sbSearch")

        ' The orders are dated now while the range is a day in 2009, yet X1 is expected. So the
        ' plan grid is not limited by the range; it is limited by stock status, which keeps X2
        ' out.
        Assert.Contains(code & "X1", Column(View(form, "GridControl1"), "serialno"))
        Assert.DoesNotContain(code & "X2", Column(View(form, "GridControl1"), "serialno"))
        Dim jis = View(form, "GridControl3")
        Assert.Equal({code & "-900100", code & "-900101", code & "-900103"}, Column(jis, "startcsn"))
        ' The time difference is blank for the delivered row and filled for the undelivered row
        ' after it.
        Assert.Equal("", Column(jis, "timediff")(0))
        Assert.NotEqual("", Column(jis, "timediff")(1))
        ' The delivered row's model cell is green. Row 1 (900101) follows its predecessor directly
        ' and is not red, while row 2 (900103) comes after the gap and is red.
        Assert.Equal(Color.Green, CellColor(jis, 0, "model"))
        Assert.NotEqual(Color.Red, CellColor(jis, 1, "startcsn"))
        Assert.Equal(Color.Red, CellColor(jis, 2, "startcsn"))
        ' Exactly one JIS row is delivered, and two stock rows are undelivered.
        Assert.Equal("1", Program.Run(Function() Find(Of LabelControl)(form, "lbCountDelivery").Text))
        Assert.Equal("2", Program.Run(Function() Find(Of LabelControl)(form, "lbCountStock").Text))
        Dim stock = View(form, "GridControl2")
        ' The position is looked up by part number, since stock rows of other parts may share the
        ' grid.
        Dim at = Column(stock, "partno").IndexOf(code & "-FG")
        Assert.Equal("2", Column(stock, "qty")(at))
        Assert.Equal(type = "COCKPIT", Column(stock, "partno").Contains(code & "-ET"))
    End Sub

    <Fact>
    Public Sub BoardsShowCockpitPlanJisAndStock()
        Program.OpenMenu(Function(m) m.NavBarItem41)
        Boards(Program.Forms.XtraForm7, "P9CB", "COCKPIT", #1/5/2009#)
    End Sub

    <Fact>
    Public Sub BoardsShowConsolePlanJisAndStock()
        Program.OpenMenu(Function(m) m.NavBarItem7)
        Boards(Program.Forms.XtraForm39, "P9KB", "CONSOLE", #2/5/2009#)
    End Sub

    ' ---- Auto refresh, the 7-day limit and the sort, saved in myRefresh_7 / mySort_7 ----

    Private Shared Sub AutoRefreshAndSort(form As Form, type As String, day As Date)
        ' Two undelivered-by-default JIS rows on the given day give the auto-refresh something to
        ' count and sort.
        For Each csn In {900200, 900201}
            Db.Execute("INSERT INTO TB_eDIS_JIS (startcsn, csn_no, partno, parttype, date_sys) VALUES (@p0, @p1, 'P9-AR', @p2, @p3)", "P9AR" & csn, csn, type, day)
        Next
        Dim auto = Find(Of CheckEdit)(form, "CheckEdit1"), sort = Find(Of RadioGroup)(form, "RadioGroup1")
        SetRange(form, day, day)
        ' Ticking the box stores "1" in myRefresh_7 at once. Both twin screens use this key.
        Program.Run(Sub() auto.Checked = True)
        Assert.Equal("1", Global.eDISV3.My.MySettings.Default.myRefresh_7)
        ' No search is clicked here, so the count leaving "0" shows that the timer's refresh ran.
        Program.WaitFor(Function() Find(Of LabelControl)(form, "lbCount").Text <> "0")
        ' Sort index 1 orders by startcsn descending: P9AR900201 comes before P9AR900200.
        Program.Run(Sub() sort.SelectedIndex = 1)
        Assert.Equal("1", Global.eDISV3.My.MySettings.Default.mySort_7)
        Assert.Equal({"P9AR900201", "P9AR900200"}, Column(View(form, "GridControl3"), "startcsn"))

        ' A 10-day range breaks the 7-day limit. The search shows the limit message and moves
        ' DateEdit1 back to yesterday.
        SetRange(form, day.AddDays(-10), day)
        Click(form, "sbSearch")
        Assert.Contains("ไม่สามารถเรียกดูข้อมูล เกิน 7 วัน", Program.Messages)
        Assert.Equal(Date.Today.AddDays(-1), Program.Run(Function() Find(Of DateEdit)(form, "DateEdit1").DateTime.Date))

        ' Both settings are put back to "0", so whichever twin runs next starts with its timer off
        ' and the default sort.
        Program.Run(Sub()
                        sort.SelectedIndex = 0
                        auto.Checked = False
                    End Sub)
        Assert.Equal("0", Global.eDISV3.My.MySettings.Default.myRefresh_7)
        Assert.Equal("0", Global.eDISV3.My.MySettings.Default.mySort_7)
    End Sub

    <Fact>
    Public Sub CockpitAutoRefreshAndSort()
        Program.OpenMenu(Function(m) m.NavBarItem41)
        AutoRefreshAndSort(Program.Forms.XtraForm7, "COCKPIT", #1/15/2009#)
    End Sub

    <Fact>
    Public Sub ConsoleAutoRefreshAndSort()
        Program.OpenMenu(Function(m) m.NavBarItem7)
        AutoRefreshAndSort(Program.Forms.XtraForm39, "CONSOLE", #2/15/2009#)
    End Sub

    ' ---- The production guideline from VIEW_PRODUCTION_GUILD ----

    ''' <summary>An undelivered JIS row of no screen's part type (the view counts it by part number alone).</summary>
    Private Shared Sub AddPendingJis(partno As String)
        ' Delivery status is left to the column default. CSN 900000 is below the JIS CSNs that the
        ' board tests use.
        Db.Execute("INSERT INTO TB_eDIS_JIS (partno, parttype, csn_no, date_sys) VALUES (@p0, 'P9', 900000, '2009-12-31')", partno)
    End Sub

    ''' <summary>
    ''' Case 1: 10 JIS undelivered and nothing to cover them (qty capped at 8). Case 2: two vehicles at
    ''' station 208 and no JIS. Not listed: undelivered JIS covered by stock, and a part flagged nocal.
    ''' </summary>
    Private Shared Sub Guideline(form As Form, code As String, type As String)
        ' The parts are code & "1" to code & "4", one for each guideline case.
        For Each p In {"1", "2", "3", "4"}
            AddPart(code & p, code & p, type)
        Next
        ' Ten pending JIS rows with no stock and no vehicles are expected to list as type "1" with
        ' Qty "8".
        For i = 1 To 10
            AddPendingJis(code & "1")
        Next
        ' Two vehicles at stations starting with 208 are expected to list as type "2" with Qty
        ' "2", one per vehicle.
        For Each station In {"208-A", "208-B"}
            Db.Execute("INSERT INTO TB_eDIS_VC_WORKSHOP (partno, currentstation) VALUES (@p0, @p1)", code & "2", station)
        Next
        ' One pending JIS row is covered by one undelivered stock row, so the part must not be
        ' listed.
        AddPendingJis(code & "3")
        Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (partno, parttype, status_delivery) VALUES (@p0, @p1, 0)", code & "3", type)
        ' A pending JIS row whose part has a workshop row flagged nocal must not be listed.
        AddPendingJis(code & "4")
        Db.Execute("INSERT INTO TB_eDIS_VC_WORKSHOP (partno, currentstation, nocal) VALUES (@p0, '101', 1)", code & "4")

        Dim guide = View(form, "GridControl4")
        ' The guideline grid is filled by the screen's own refresh rather than by a search, so the
        ' test waits until the case-2 part appears.
        Program.WaitFor(Function() Column(guide, "partno").Contains(code & "2"))
        Dim parts = Column(guide, "partno")
        Assert.Equal({"1", "8"}, {Column(guide, "type")(parts.IndexOf(code & "1")), Column(guide, "Qty")(parts.IndexOf(code & "1"))})
        Assert.Equal({"2", "2"}, {Column(guide, "type")(parts.IndexOf(code & "2")), Column(guide, "Qty")(parts.IndexOf(code & "2"))})
        ' Only the type-1 row, JIS demand with nothing to cover it, is expected in red.
        Assert.Equal(Color.Red, CellColor(guide, parts.IndexOf(code & "1"), "partno"))
        Assert.NotEqual(Color.Red, CellColor(guide, parts.IndexOf(code & "2"), "partno"))
        Assert.DoesNotContain(code & "3", parts)
        Assert.DoesNotContain(code & "4", parts)
    End Sub

    <Fact>
    Public Sub CockpitProductionGuideline()
        Program.OpenMenu(Function(m) m.NavBarItem41)
        Guideline(Program.Forms.XtraForm7, "P9CG", "COCKPIT")
    End Sub

    <Fact>
    Public Sub ConsoleProductionGuideline()
        Program.OpenMenu(Function(m) m.NavBarItem7)
        Guideline(Program.Forms.XtraForm39, "P9KG", "CONSOLE")
    End Sub

    ' ---- Font size ----

    ''' <summary>Sets a font size once the grids are filled (before that the screens fail on the missing columns).</summary>
    Private Shared Function FontSize(form As Form, size As String, Optional enter As Boolean = False) As Single
        ' sbSearch is looked up with FirstOrDefault instead of Find, because the live order lists
        ' have no such button and Find would throw. On those screens, ticking auto-refresh fills
        ' the grid instead.
        Dim auto = Find(Of CheckEdit)(form, "CheckEdit1"), search = OnUi(form, Function() form.Controls.Find("sbSearch", True).FirstOrDefault())
        If search Is Nothing Then Program.Run(Sub() auto.Checked = True) Else Click(form, "sbSearch")
        Program.Run(Sub() Find(Of Control)(form, "txtFont").Text = size)
        ' The size is applied either by Enter in txtFont or by sbFont. Both paths are expected to
        ' give the same result.
        If enter Then Program.Press(Find(Of Control)(form, "txtFont"), Keys.Enter) Else Click(form, "sbFont")
        ' Auto-refresh is switched off again, so its timer stops querying before the next test.
        If search Is Nothing Then Program.Run(Sub() auto.Checked = False)
        ' Only GridControl1's row font is read back as the applied size.
        Return Program.Run(Function() View(form, "GridControl1").Appearance.Row.Font.Size)
    End Function

    <Fact>
    Public Sub CockpitFontSize()
        Program.OpenMenu(Function(m) m.NavBarItem41)
        Assert.Equal(14, FontSize(Program.Forms.XtraForm7, "14"))
        ' The size is saved as text in myFontSize_7, a key both twin screens share.
        Assert.Equal("14", Global.eDISV3.My.MySettings.Default.myFontSize_7)
        Assert.Equal(15, FontSize(Program.Forms.XtraForm7, "15", enter:=True))
    End Sub

    <Fact>
    Public Sub ConsoleFontSize()
        Program.OpenMenu(Function(m) m.NavBarItem7)
        Assert.Equal(12, FontSize(Program.Forms.XtraForm39, "12"))
        Assert.Equal("12", Global.eDISV3.My.MySettings.Default.myFontSize_7)
        Assert.Equal(13, FontSize(Program.Forms.XtraForm39, "13", enter:=True))
    End Sub

    ' ---- The live open-order list ----

    Private Shared Sub LiveOrders(form As Form, code As String, type As String)
        AddPart(code & "-FG", code, type)
        AddOrder(code & "X1", code & "-FG", type, Date.Now)
        AddOrder(code & "X2", code & "-FG", type, Date.Now, inStock:=True)
        Dim auto = Find(Of CheckEdit)(form, "CheckEdit1"), list = View(form, "GridControl1")
        ' Unticking first makes sure ticking raises a change, even if a saved setting left the box
        ' checked already.
        Program.Run(Sub()
                        auto.Checked = False
                        auto.Checked = True
                    End Sub)
        ' myRefresh_16 is shared by both twin live lists.
        Assert.Equal("1", Global.eDISV3.My.MySettings.Default.myRefresh_16)
        Assert.Contains(code & "X1", Column(list, "serialno"))
        Assert.DoesNotContain(code & "X2", Column(list, "serialno"))
        Assert.Equal("Component 1", Program.Run(Function() list.Columns("column1").Caption))
        ' The open order's partno1 cell is expected in red.
        Assert.Equal(Color.Red, CellColor(list, Column(list, "serialno").IndexOf(code & "X1"), "partno1"))
        ' X3 is added after the list has loaded, so only a timer refresh can bring it into view.
        AddOrder(code & "X3", code & "-FG", type, Date.Now)
        Program.WaitFor(Function() Column(list, "serialno").Contains(code & "X3"))
        Program.Run(Sub() auto.Checked = False)
        Assert.Equal("0", Global.eDISV3.My.MySettings.Default.myRefresh_16)
    End Sub

    <Fact>
    Public Sub CockpitLiveOrderList()
        ' The setting is cleared before the screen opens, so it opens with Timer1 off, as the next
        ' assertion checks.
        Global.eDISV3.My.MySettings.Default.myRefresh_16 = "0"
        Program.OpenMenu(Function(m) m.NavBarItem42)
        Assert.False(Program.Run(Function() Program.Forms.XtraForm16.Timer1.Enabled))
        LiveOrders(Program.Forms.XtraForm16, "P9CL", "COCKPIT")
    End Sub

    <Fact>
    Public Sub ConsoleLiveOrderList()
        Global.eDISV3.My.MySettings.Default.myRefresh_16 = "0"
        Program.OpenMenu(Function(m) m.NavBarItem8)
        Assert.False(Program.Run(Function() Program.Forms.XtraForm40.Timer1.Enabled))
        LiveOrders(Program.Forms.XtraForm40, "P9KL", "CONSOLE")
    End Sub

    <Fact>
    Public Sub CockpitOrderListFontSize()
        Program.OpenMenu(Function(m) m.NavBarItem42)
        Assert.Equal(16, FontSize(Program.Forms.XtraForm16, "16"))
        Assert.Equal("16", Global.eDISV3.My.MySettings.Default.myFontSize_16)
    End Sub

    <Fact>
    Public Sub ConsoleOrderListFontSize()
        Program.OpenMenu(Function(m) m.NavBarItem8)
        Assert.Equal(18, FontSize(Program.Forms.XtraForm40, "18"))
        Assert.Equal("18", Global.eDISV3.My.MySettings.Default.myFontSize_16)
    End Sub

    ' ---- List orders by date; delete one after the admin log-in ----

    Private Shared Sub ListOrders(form As Form, code As String, type As String, day As Date)
        AddPart(code & "-FG", code, type)
        ' X1 at 07:00 on the first day and X2 at 23:00 on the second day both fall inside the
        ' range. X3, at midnight of the third day, falls outside it. X4 is of the other part type.
        AddOrder(code & "X1", code & "-FG", type, day.AddHours(7))
        AddOrder(code & "X2", code & "-FG", type, day.AddDays(1).AddHours(23))
        AddOrder(code & "X3", code & "-FG", type, day.AddDays(2))
        AddOrder(code & "X4", code & "-FG", If(type = "COCKPIT", "CONSOLE", "COCKPIT"), day)
        ' The range ends on day + 1, and X2 at 23:00 is still expected, so the end date covers its
        ' whole day.
        SetRange(form, day, day.AddDays(1))
        ' Sort index 1 lists the newest first: X2, then X1.
        Program.Run(Sub() Find(Of RadioGroup)(form, "RadioGroup1").SelectedIndex = 1)
        Click(form, "sbSearch")
        Dim list = View(form, "GridControl1")
        Assert.Equal({code & "X2", code & "X1"}, Column(list, "serialno"))
        ' The detail "x" comes from the part master, through each order's part number.
        Assert.Equal({"x", "x"}, Column(list, "detail"))
    End Sub

    Private Shared Sub DeleteOrder(form As Form, code As String, type As String, day As Date)
        AddOrder(code & "X1", code & "-FG", type, day)
        AddOrder(code & "X2", code & "-FG", type, day)
        SetRange(form, day, day)
        ' Delete stays disabled until the admin log-in. The test then waits for it, because
        ' enabling may happen after the log-in call returns.
        Dim delete = Find(Of SimpleButton)(form, "sbDelete"), id = Find(Of TextEdit)(form, "txtID")
        Assert.False(Program.Run(Function() delete.Enabled))
        Program.AdminLogIn(Find(Of SimpleButton)(form, "sbAdmin"))
        Program.WaitFor(Function() delete.Enabled)

        Program.Run(Sub() id.Text = "")
        Click(form, "sbDelete")
        ' With an empty ID the delete is refused with a prompt to enter one.
        Assert.Equal("กรุณากรอก ID ที่ต้องการลบ!!", Program.Messages.Last())
        Dim target = Db.Scalar("SELECT id FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE serialno=@p0", code & "X1")
        Program.Run(Sub() id.Text = CStr(target))
        ' The answer is preset so that the confirmation box, whose text holds the ID, returns Yes.
        Program.Answer = DialogResult.Yes
        Click(form, "sbDelete")
        Assert.Equal("คุณต้องการลบ ID :" & CStr(target) & "  ?", Program.Messages.Last())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE serialno=@p0", code & "X1")))
        ' No search is clicked after the delete, yet the grid shows only X2. So the delete reloads
        ' the list for the set range.
        Assert.Equal({code & "X2"}, Column(View(form, "GridControl1"), "serialno"))
    End Sub

    <Fact>
    Public Sub ListCockpitOrdersByDate()
        Program.OpenMenu(Function(m) m.NavBarItem43)
        ListOrders(Program.Forms.XtraForm17, "P9CR", "COCKPIT", #3/2/2009#)
    End Sub

    <Fact>
    Public Sub ListConsoleOrdersByDate()
        Program.OpenMenu(Function(m) m.NavBarItem9)
        ListOrders(Program.Forms.XtraForm41, "P9KR", "CONSOLE", #4/2/2009#)
    End Sub

    <Fact>
    Public Sub DeleteCockpitOrderAfterAdminLogIn()
        Program.OpenMenu(Function(m) m.NavBarItem43)
        DeleteOrder(Program.Forms.XtraForm17, "P9CD", "COCKPIT", #3/20/2009#)
    End Sub

    <Fact>
    Public Sub DeleteConsoleOrderAfterAdminLogIn()
        Program.OpenMenu(Function(m) m.NavBarItem9)
        DeleteOrder(Program.Forms.XtraForm41, "P9KD", "CONSOLE", #4/20/2009#)
    End Sub

    ' ---- Component usage by date range and sort ----

    Private Shared Sub ComponentUsage(form As Form, code As String, type As String, day As Date)
        ' Two component lines for X1 at 10:00 on the day, with weekno 2 and qty 1.
        For Each c In {"1", "2"}
            Db.Execute("INSERT INTO TB_eDIS_USE_COMPONENT (serial, partfg, partcomponent, qtycomponent, weekno, parttype, date_created) VALUES (@p0, @p1, @p2, 1, 2, @p3, @p4)",
                       code & "X1", code & "-FG", code & "-C" & c, type, day.AddHours(10))
        Next
        ' One row from the day before and one row of the other part type, both serial X0, must be
        ' left out of the list.
        Db.Execute("INSERT INTO TB_eDIS_USE_COMPONENT (serial, partcomponent, parttype, date_created) VALUES (@p0, 'other day', @p1, @p2)", code & "X0", type, day.AddDays(-1))
        Db.Execute("INSERT INTO TB_eDIS_USE_COMPONENT (serial, partcomponent, parttype, date_created) VALUES (@p0, 'other type', @p1, @p2)", code & "X0", If(type = "COCKPIT", "CONSOLE", "COCKPIT"), day)
        SetRange(form, day, day)
        ' Sort index 1 orders the components descending: -C2 before -C1.
        Program.Run(Sub() Find(Of RadioGroup)(form, "RadioGroup1").SelectedIndex = 1)
        Click(form, "sbSearch")
        Dim list = View(form, "GridControl1")
        Assert.Equal({code & "-C2", code & "-C1"}, Column(list, "partcomponent"))
        Assert.Equal("Component Part", Program.Run(Function() list.Columns("partcomponent").Caption))
    End Sub

    <Fact>
    Public Sub ListCockpitComponentUsage()
        Program.OpenMenu(Function(m) m.NavBarItem44)
        ComponentUsage(Program.Forms.XtraForm30, "P9CU", "COCKPIT", #5/2/2009#)
    End Sub

    <Fact>
    Public Sub ListConsoleComponentUsage()
        Program.OpenMenu(Function(m) m.NavBarItem10)
        ComponentUsage(Program.Forms.XtraForm42, "P9KU", "CONSOLE", #6/2/2009#)
    End Sub
End Class
