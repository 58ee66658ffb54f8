Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The delivery screens: scan delivery (XtraForm4 COCKPIT, XtraForm43 CONSOLE) and
''' cancel delivery (XtraForm9 COCKPIT, XtraForm44 CONSOLE). Each test's rows carry the prefix I7 and
''' negative CSNs, below any other test's, and are removed before and after the test.
''' </summary>
Public Class DeliveryTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test signs in and starts with no I7 rows
    ''' and no delivery screens open.
    ''' </summary>
    Public Sub New()
        Program.SignIn()
        Clean()
    End Sub

    ''' <summary>
    ''' Cleaning again after the test keeps its rows and open boards from reaching other tests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Clean()
    End Sub

    ''' <summary>Each outcome of a sheet scan.</summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub ScanSheetShowsItsState(type As String)
        Part("I7P31", "I7C31", type)
        ' A lower CSN means an earlier sheet. I7S31OK at -7199 is the earliest undelivered sheet,
        ' so it alone can reach "JIS OK".
        Jis(type, "I7S31OK", -7199, "I7P31")
        Jis(type, "I7S31SENT", -7110, "I7P31", delivered:=True)
        ' Giving an undelivered sheet a barcode marks it prepared; see Jis.
        Jis(type, "I7S31PREP", -7109, "I7P31", barcode:="I7C31X")
        Jis(type, "I7S31LATE", -7108, "I7P31")
        ' The part I7P31NONE has no master row, so the screen finds no part code.
        Jis(type, "I7S31NOPART", -7107, "I7P31NONE")
        Dim f = Open(type)
        Dim outcome = Function(sheet As String)
                          ScanInto(f, "txtJIS", sheet)
                          Return Text(f, "lbStatus")
                      End Function
        ' An unknown sheet still shows its number in lbSheetNo.
        Assert.Equal("ไม่มี JIS นี้", outcome("I7S31NONE"))
        Assert.Equal("I7S31NONE", Text(f, "lbSheetNo"))
        Assert.Equal("JIS ส่งแล้ว", outcome("I7S31SENT"))
        Assert.Equal("เตรียมงานแล้ว", outcome("I7S31PREP"))
        Assert.Equal("ไม่มี Part Code!", outcome("I7S31NOPART"))
        ' I7S31LATE has the undelivered I7S31OK before it, so it is offered for preparing. Its
        ' part code is shown.
        Assert.Equal("เตรียมงานส่ง JIS", outcome("I7S31LATE"))
        Assert.Equal("I7C31", Text(f, "lbPartcode"))
        ' CLEAR in the part box resets the screen so that another sheet can be scanned.
        ScanInto(f, "txtPartNo", "CLEAR")
        Assert.Equal("JIS OK", outcome("I7S31OK"))
        Assert.Equal("I7P31", Text(f, "lbPartNo"))
        ' After a sheet is accepted, only the part box takes input.
        Assert.True(Program.Run(Function() Find(f, "txtPartNo").Enabled AndAlso Not Find(f, "txtJIS").Enabled))
    End Sub

    ''' <summary>
    ''' A serial scanned for a sheet with an earlier sheet undelivered prepares it; the earlier
    ''' one, delivered, takes the consecutive prepared sheets after it along. Stock is delivered each time.
    ''' </summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub ScanSerialPreparesOrDelivers(type As String)
        Part("I7P32", "I7C32", type)
        For Each s In {"A", "D", "C", "B"}
            ' The CSNs are A -7203, B -7202, C -7201 and D -7200, inserted out of order, so the
            ' screen must sort by CSN.
            Jis(type, "I7S32" & s, -7203 + Asc(s) - Asc("A"), "I7P32")
            Stock(type, "I7C32" & s)
        Next
        Dim f = Open(type)
        ' B and D are prepared because an earlier sheet is still open. A is the earliest, so it is
        ' delivered and takes B along. C was never scanned, which stops the run, so D stays
        ' prepared.
        For Each s In {"B", "D", "A"}
            ScanInto(f, "txtJIS", "I7S32" & s)
            ScanInto(f, "txtPartNo", "I7C32" & s)
            Assert.Equal("บันทึกเรียบร้อย", Text(f, "lbStatus"))
            ' The stock serial is marked delivered on every scan, whether the sheet was prepared
            ' or delivered.
            Assert.True(Delivered("I7C32" & s))
        Next
        Dim a = JisRow("I7S32A"), b = JisRow("I7S32B"), c = JisRow("I7S32C"), d = JisRow("I7S32D")
        Assert.Equal({"True", "operator", "I7C32A", "I7C32"}, {a("delivery_status"), a("delivery_user"), a("barcode"), a("partcode")}.Select(Function(x) CStr(x)))
        Assert.Equal({True, False, "I7C32B"}, {b("delivery_status"), b("prepare_status"), b("barcode")})
        Assert.Equal({False, False}, {c("delivery_status"), c("prepare_status")})
        Assert.Equal({False, True, "I7C32D"}, {d("delivery_status"), d("prepare_status"), d("barcode")})
        ' D has a prepare date but no delivery date.
        Assert.False(IsDBNull(d("prepare_date")) OrElse Not IsDBNull(d("delivery_date")))
    End Sub

    ''' <summary>Each rejected serial keeps the sheet and changes nothing; CLEAR resets.</summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub ScanSerialRejects(type As String)
        Part("I7P33", "I7C33", type)
        ' The earlier sheet I7S33SENT is already delivered, so I7S33 is the sheet being served.
        Jis(type, "I7S33", -7190, "I7P33")
        Jis(type, "I7S33SENT", -7191, "I7P33", delivered:=True, barcode:="I7C33DUP")
        Stock(type, "I7C33DUP", delivered:=True)
        Dim f = Open(type)
        ScanInto(f, "txtJIS", "I7S33")
        Dim statuses As New List(Of String)
        ' In order, these serials are refused as a bad barcode, a wrong part, a barcode already
        ' used by I7S33SENT, and a serial with no stock row.
        For Each serial In {"I7C33", "XX0001", "I7C33DUP", "I7C33NEW"}
            ScanInto(f, "txtPartNo", serial)
            statuses.Add(Text(f, "lbStatus"))
            ' Every refusal shows the scanned serial and keeps the sheet's part and input state.
            Assert.Equal({serial, "I7P33"}, {Text(f, "lbSN"), Text(f, "lbPartNo")})
            Assert.True(Program.Run(Function() Find(f, "txtPartNo").Enabled AndAlso Not Find(f, "txtJIS").Enabled))
        Next
        Assert.Equal({"Barcode ไม่ถูกต้อง!!", "Part ไม่ถูกต้อง", "Barcode ซ้ำ!!", "ไม่มีใน STOCK"}, statuses)
        Assert.False(CBool(JisRow("I7S33")("delivery_status")))
        ' Lower-case "clear" resets the screen too. Afterwards only the sheet box takes input.
        ScanInto(f, "txtPartNo", "clear")
        Assert.Equal({"", "", ""}, {Text(f, "lbStatus"), Text(f, "lbPartNo"), Text(f, "txtJIS")})
        Assert.True(Program.Run(Function() Not Find(f, "txtPartNo").Enabled AndAlso Find(f, "txtJIS").Enabled))
    End Sub

    ''' <summary>
    ''' The board lists the undelivered sheets with their waiting time, prepared state and
    ''' serial, counts them, and delivers the run of consecutive prepared sheets when one heads it
    ''' (another test's sheet with no start CSN may head it instead).
    ''' </summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub PendingBoard(type As String)
        ' A and B are prepared and consecutive. C is unprepared and was created 95 minutes ago.
        Jis(type, "I7S34A", -7302, "I7P34", barcode:="I7C34A")
        Jis(type, "I7S34B", -7301, "I7P34", barcode:="I7C34B")
        Jis(type, "I7S34C", -7300, "I7P34", minutes:=95)
        Dim f = Open(type)
        Dim view = Grid(f)
        ' The lambda gives the view index of a sheet's row, or -1 if it is not listed.
        Dim row = Function(sheet As String) Enumerable.Range(0, view.RowCount).Where(Function(i) Convert.ToString(view.GetRowCellValue(i, "sheetno")) = sheet).DefaultIfEmpty(-1).First()
        Program.WaitFor(Function() row("I7S34A") >= 0)
        Dim shown As Object = Nothing, heads As Boolean
        ' The current DataSource is kept so the next board refresh can be detected. A heads the
        ' board only if no other sheet sorts before it.
        Program.Run(Sub()
                        shown = view.DataSource
                        heads = row("I7S34A") = 0
                        Assert.Equal({"เตรียมส่ง", "I7C34A"}, {view.GetRowCellValue(row("I7S34A"), "status"), view.GetRowCellValue(row("I7S34A"), "barcode")})
                        ' The waiting time may read 96 if a minute passes during the test.
                        Assert.InRange(CInt(view.GetRowCellValue(row("I7S34C"), "timediff")), 95, 96)
                        Assert.True(IsDBNull(view.GetRowCellValue(row("I7S34C"), "status")))
                        Assert.Equal({Color.Black, Color.Red}, {CellColor(view, row("I7S34A"), "status"), CellColor(view, row("I7S34C"), "timediff")})
                    End Sub)
        ' The test waits until the board reloads. The delivery of a run headed by a prepared sheet
        ' is then checked against `heads`.
        Program.WaitFor(Function() view.DataSource IsNot shown)
        ' When A heads the board, A and B are delivered together. C is never delivered.
        Assert.Equal({heads, heads, False}, {"A", "B", "C"}.Select(Function(s) CBool(JisRow("I7S34" & s)("delivery_status"))))
        Assert.Equal({Not heads, True}, Program.Run(Function() {row("I7S34A") >= 0, row("I7S34C") >= 0}))
        Dim pending = CStr(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_JIS WHERE parttype=@p0 AND delivery_status=0", type))
        ' The count label shows every undelivered row of the type, not only this test's rows.
        Assert.Equal(pending, Program.Run(Function() Find(f, "lbCountStock").Text))
    End Sub

    ''' <summary>The grid font size entered is applied and kept in myFontSize_4 for the next opening.</summary>
    <Theory>
    <InlineData("COCKPIT", 15)>
    <InlineData("CONSOLE", 16)>
    Public Sub FontSizeIsKept(type As String, size As Integer)
        Dim f = Open(type)
        Dim board = Grid(f)
        ' The bgcolor column appears once the board has loaded. Entering the size earlier could be
        ' overwritten by that load.
        Program.WaitFor(Function() board.Columns("bgcolor") IsNot Nothing)
        ScanInto(f, "txtFont", CStr(size))
        ' Closing and reopening the screen shows that the size is reloaded from the setting.
        Program.Run(Sub() f.Close())
        f = Open(type)
        Dim view = Grid(f)
        Assert.Equal(size, Program.Run(Function() CInt(view.Appearance.Row.Font.Size)))
        ' The DataGridView headers are made taller than the header font.
        Assert.True(Program.Run(Function() view.GridControl.Controls.OfType(Of DataGridView)().First().ColumnHeadersHeight > view.Appearance.HeaderPanel.Font.Height))
        Assert.Equal(CStr(size), Text(f, "txtFont"))
        ' Both part types store the size in the same setting, myFontSize_4, as a string.
        Assert.Equal(CStr(size), Global.eDISV3.My.MySettings.Default.myFontSize_4)
    End Sub

    ''' <summary>A scanned sheet number lists the sheet's delivered rows of the type.</summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub FindDeliveredSheet(type As String)
        ' The three rows share one sheet number. Only the delivered row of this type may be
        ' listed.
        Jis(type, "I7S39", -7390, "I7P39", delivered:=True, barcode:="I7C39A")
        Jis(type, "I7S39", -7389, "I7P39")
        Jis(If(type = "COCKPIT", "CONSOLE", "COCKPIT"), "I7S39", -7388, "I7P39", delivered:=True, barcode:="I7C39B")
        Dim f = Open(type, cancel:=True)
        ScanInto(f, "txtJIS", "I7S39")
        Dim view = Grid(f)
        Assert.Equal(1, Program.Run(Function() view.RowCount))
        Assert.Equal("I7C39A", Program.Run(Function() view.GetRowCellValue(0, "barcode")))
    End Sub

    ''' <summary>Confirming the cancel resets the sheet and the stock serials of all its rows, and no other.</summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub CancelDelivery(type As String)
        ' Sheet I7S40 has two delivered rows, each with a delivered stock serial. The similar
        ' sheet I7S40X must stay untouched.
        Jis(type, "I7S40", -7400, "I7P40", delivered:=True, barcode:="I7C40A")
        Stock(type, "I7C40A", delivered:=True)
        Jis(type, "I7S40", -7399, "I7P40", delivered:=True, barcode:="I7C40B")
        Stock(type, "I7C40B", delivered:=True)
        Jis(type, "I7S40X", -7398, "I7P40", delivered:=True, barcode:="I7C40X")
        Stock(type, "I7C40X", delivered:=True)
        Dim f = Open(type, cancel:=True)
        ScanInto(f, "txtJIS", "I7S40")
        ' The message count before the click lets Skip pick out just the confirmation question and
        ' the success message.
        Dim seen = Program.Messages.Count
        Program.Run(Sub() CType(Find(f, "sbConfirm"), Button).PerformClick())
        Assert.Equal({"คุณต้องการยกเลิกการส่ง JIS หมายเลข  :I7S40 ใช่หรือไม่ ?", "ยกเลิกสำเร็จ!!"}, Program.Messages.Skip(seen))
        Dim r = JisRow("I7S40")
        ' Every row of the sheet is reset to undelivered, with no barcode, part code, user or
        ' date.
        Assert.Equal({False, True, True, True, True}, {r("delivery_status"), IsDBNull(r("barcode")), IsDBNull(r("partcode")), IsDBNull(r("delivery_user")), IsDBNull(r("delivery_date"))})
        Assert.Equal({False, False, True}, {Delivered("I7C40A"), Delivered("I7C40B"), Delivered("I7C40X")})
        ' The stock's delivery date is cleared along with its status.
        Assert.True(IsDBNull(Db.Scalar("SELECT date_delivery FROM TB_eDIS_FGSTOCK WHERE serialno='I7C40A'")))
        Dim view = Grid(f)
        Assert.Equal({"", "0"}, {Text(f, "txtJIS"), CStr(Program.Run(Function() view.RowCount))})
    End Sub

    ''' <summary>Cancel rules: a No answer changes nothing; a sheet not delivered asks nothing.</summary>
    <Theory>
    <InlineData("COCKPIT")>
    <InlineData("CONSOLE")>
    Public Sub CancelNeedsDeliveredSheetAndYes(type As String)
        Jis(type, "I7S41", -7410, "I7P41", delivered:=True, barcode:="I7C41A")
        Jis(type, "I7S41OPEN", -7409, "I7P41")
        Dim f = Open(type, cancel:=True)
        Dim seen = Program.Messages.Count
        Try
            ' With the answer No, the question is still asked, but the delivered sheet keeps its
            ' state.
            Program.Answer = DialogResult.No
            ScanInto(f, "txtJIS", "I7S41")
            Program.Run(Sub() CType(Find(f, "sbConfirm"), Button).PerformClick())
            Assert.Equal({"True", "I7C41A"}, {JisRow("I7S41")("delivery_status"), JisRow("I7S41")("barcode")}.Select(Function(x) CStr(x)))
            Program.Answer = DialogResult.Yes
            ScanInto(f, "txtJIS", "I7S41OPEN")
            Program.Run(Sub() CType(Find(f, "sbConfirm"), Button).PerformClick())
            ' The count grows by one message in total: the first question. The undelivered sheet
            ' asks nothing.
            Assert.Equal(1, Program.Messages.Count - seen)
        Finally
            ' The Yes answer is restored even on failure, because other tests rely on it.
            Program.Answer = DialogResult.Yes
        End Try
    End Sub

    ''' <summary>Opens the scan (or cancel) screen of a part type from frmMain's menu and returns it.</summary>
    Private Shared Function Open(type As String, Optional cancel As Boolean = False) As Form
        ' The cancel screens open from NavBarItem32 and 16, and the scan screens from 31 and 15,
        ' for COCKPIT and CONSOLE respectively.
        Program.OpenMenu(Function(m) If(cancel, If(type = "COCKPIT", m.NavBarItem32, m.NavBarItem16),
                                        If(type = "COCKPIT", m.NavBarItem31, m.NavBarItem15)))
        Return Program.Run(Function()
                               Dim forms = Global.eDISV3.My.MyProject.Forms
                               ' The CType to Form gives both branches of If one type.
                               If cancel Then Return If(type = "COCKPIT", CType(forms.XtraForm9, Form), forms.XtraForm44)
                               Return If(type = "COCKPIT", CType(forms.XtraForm4, Form), forms.XtraForm43)
                           End Function)
    End Function

    ''' <summary>The main view of a screen's GridControl1.</summary>
    Private Shared Function Grid(f As Form) As GridView
        Return Program.Run(Function() CType(CType(Find(f, "GridControl1"), DevExpress.XtraGrid.GridControl).MainView, GridView))
    End Function

    ''' <summary>A control of a screen by name; call on the UI thread (inside Program.Run).</summary>
    Private Shared Function Find(f As Form, name As String) As Control
        ' The search covers nested controls. Indexing (0) throws if the name is not found.
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Box(f As Form, name As String) As Control
        Return Program.Run(Function() Find(f, name))
    End Function

    Private Shared Function Text(f As Form, name As String) As String
        Dim c = Box(f, name)
        ' Even the Text read is done inside Program.Run, on the UI thread.
        Return Program.Run(Function() c.Text)
    End Function

    Private Shared Sub ScanInto(f As Form, name As String, value As String)
        Program.Scan(Box(f, name), value)
    End Sub

    ''' <summary>A part of the master whose serials contain its part code.</summary>
    Private Shared Sub Part(partno As String, partcode As String, type As String)
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,partcode,model,parttype) VALUES (@p0,@p1,'I7M',@p2)", partno, partcode, type)
    End Sub

    ''' <summary>A JIS sheet row; its startcsn sorts as its csn does.</summary>
    Private Shared Sub Jis(type As String, sheet As String, csn As Integer, partno As String, Optional delivered As Boolean = False,
            Optional barcode As String = Nothing, Optional minutes As Integer = 0)
        ' The startcsn is csn + 10000 as six digits; for example, -7199 gives "002801". For CSNs
        ' between -10000 and -1 the strings sort as the CSNs do.
        Db.Execute("INSERT INTO TB_eDIS_JIS (sheetno,startcsn,csn_no,partno,partname,model,bgcolor,reqarrivetime,parttype,delivery_status,prepare_status,barcode,date_sys) " &
                   "VALUES (@p0,@p1,@p2,@p3,'Panel','I7M','Red','10:00',@p4,@p5,@p6,@p7,@p8)",
                   sheet, (csn + 10000).ToString("000000"), csn, partno, type, delivered, Not delivered AndAlso barcode IsNot Nothing, barcode, Date.Now.AddMinutes(-minutes))
    End Sub

    Private Shared Sub Stock(type As String, serial As String, Optional delivered As Boolean = False)
        ' A stock row gets a delivery date only when it is delivered. Otherwise Nothing is sent as
        ' NULL.
        Db.Execute("INSERT INTO TB_eDIS_FGSTOCK (serialno,partno,parttype,date_created,status_delivery,date_delivery) VALUES (@p0,'I7',@p1,GETDATE(),@p2,@p3)",
                   serial, type, delivered, If(delivered, CObj(Date.Now), Nothing))
    End Sub

    Private Shared Function JisRow(sheet As String) As DataRow
        ' Only the first row of the sheet is returned, even if the sheet has several.
        Return Db.Rows("SELECT * FROM TB_eDIS_JIS WHERE sheetno=@p0", sheet).Rows(0)
    End Function

    Private Shared Function Delivered(serial As String) As Boolean
        ' CBool throws if the serial has no stock row, because Scalar then returns Nothing.
        Return CBool(Db.Scalar("SELECT status_delivery FROM TB_eDIS_FGSTOCK WHERE serialno=@p0", serial))
    End Function

    ''' <summary>Removes this class's rows and closes its screens, so no board keeps running.</summary>
    Private Shared Sub Clean()
        ' Everything is deleted by the I7 prefix, which only this class's rows carry.
        Db.Execute("DELETE FROM TB_eDIS_JIS WHERE sheetno LIKE 'I7%'")
        Db.Execute("DELETE FROM TB_eDIS_FGSTOCK WHERE serialno LIKE 'I7%'")
        Db.Execute("DELETE FROM TB_eDIS_MASTER WHERE partno LIKE 'I7%'")
        Program.Run(Sub()
                        ' ToList copies the matching forms first, because closing a form removes
                        ' it from OpenForms during the loop.
                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) {"XtraForm4", "XtraForm43", "XtraForm9", "XtraForm44"}.Contains(x.Name)).ToList()
                            f.Close()
                        Next
                    End Sub)
    End Sub
End Class
