''' <summary>Serial number screens: 4.1 create S/N CONSOLE, 4.2 print S/N IP, 4.3 S/N list.</summary>
Public Class SerialNumberTests

    ''' <summary>Puts a part into the master, opens a create screen from frmMain, picks the part, types the quantity and clicks the create button.</summary>
    Private Shared Function Create(Of T As Form)(link As Func(Of Global.eDISV3.frmMain, DevExpress.XtraNavBar.NavBarItem), partno As String, type As String, qty As String) As T
        ' Inserts the master row that the create screen looks up. Parameters bind in argument
        ' order. The part code is the part number without its first three characters, so "I8-C43"
        ' gives "C43", which the tests then use as the start of every expected serial.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,detail,model,partcode,parttype) VALUES (@p0,@p1,@p2,@p3,@p4)", partno, "Name " & partno, "Model " & partno, partno.Substring(3), type)
        Program.OpenMenu(link)
        ' Single makes the test fail if the menu opened no instance of the form or more than one.
        Dim form = Program.Run(Function() Application.OpenForms.OfType(Of T)().Single())
        Program.Run(Sub()
                        ' The message list is cleared inside the same UI call as the click, so
                        ' callers see only the texts raised by this creation.
                        Program.Messages.Clear()
                        Dim find = Function(name As String) form.Controls.Find(name, True).Single()
                        find("cboPart").Focus()
                        find("cboPart").Text = partno
                        find("txtQty").Text = qty
                        ' The click runs the whole create path before this call returns, so the
                        ' asserts that follow see the saved rows and the messages.
                        CType(find("sbPrint"), Button).PerformClick()
                    End Sub)
        Return form
    End Function

    ''' <summary>The date code of today: year code, month code and day (YearServer+MonthServer+dd).</summary>
    Private Shared Function DateCode() As String
        ' The date code is the year code, then the month code, then the two-digit day. For
        ' example, year code "A", month code "B" and the 5th give "AB05".
        Return CStr(Db.Scalar("SELECT CODE FROM TB_YEAR_CODE WHERE YEAR=@p0", Date.Today.Year)) &
               CStr(Db.Scalar("SELECT CODE FROM TB_MONTH_CODE WHERE MONTH=@p0", Date.Today.Month)) & Date.Today.ToString("dd")
    End Function

    Private Shared Function Serials(partno As String) As String()
        ' Ordering by runno lists serials in creation order. It also keeps the pre-inserted "old"
        ' row, with runno 7, ahead of the new runs.
        Return Db.Rows("SELECT serialno FROM TB_eDIS_FG_SERIAL WHERE partno=@p0 ORDER BY runno", partno).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub CreatesConsoleSerialsAfterTodaysLastRun()
        ' An earlier run numbered 7 and dated today makes the screen continue from 8 rather than
        ' start again at 1.
        Db.Execute("INSERT INTO TB_eDIS_FG_SERIAL (partno,runno,serialno,datesys) VALUES ('I8-C43',7,'old',GETDATE())")
        Dim form = Create(Of Global.eDISV3.XtraForm53)(Function(m) m.NavBarItem27, "I8-C43", "CONSOLE", "2")
        ' Each serial is the part code, then the date code, then a three-digit run number. Run 8
        ' gives code & "008".
        Dim code = "C43" & DateCode()
        ' Part name, model and date code are filled from the master row once the part is picked.
        Assert.Equal({"Name I8-C43", "Model I8-C43", DateCode()}, Program.Run(Function() {form.txtPartname.Text, form.txtModel.Text, form.txtDateCode.Text}))
        ' The confirm prompt carries the part number and quantity. It is answered Yes, so the
        ' success text follows it.
        Assert.Equal({"คุณต้องการสร้าง S/N :I8-C43" & vbNewLine & "จำนวน : 2  ?", "สร้างสำเร็จ!"}, Program.Messages)
        Assert.Equal({"old", code & "008", code & "009"}, Serials("I8-C43"))
        ' The grid shows only the two serials created now, not the earlier "old" row.
        Assert.Equal(2, Program.Run(Function() form.GridView1.RowCount))
        Dim plan = Db.Rows("SELECT serialno, model, parttype FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE partno='I8-C43' ORDER BY id")
        ' A CONSOLE part also gets one production plan row per serial, in id order, carrying the
        ' model and type from the master.
        Assert.Equal({code & "008", "Model I8-C43", "CONSOLE", code & "009", "Model I8-C43", "CONSOLE"}, plan.Rows.Cast(Of DataRow)().SelectMany(Function(r) r.ItemArray).ToArray())
        Program.Run(Sub() form.cboPart.Text = "I8-NOPE")
        ' Typing a part that is not in the master leaves the part code box empty.
        Assert.Equal("", Program.Run(Function() form.txtPartCode.Text))
    End Sub

    <Fact>
    Public Sub PrintsALabelPerIpSerial()
        Dim spool = "C:/PRINT/LABELS.TXT"
        ' The length of the spool file before the run is kept so that only the labels printed by
        ' this test are checked. A missing file counts as length 0.
        Dim before = If(IO.File.Exists(spool), IO.File.ReadAllText(spool).Length, 0)
        Create(Of Global.eDISV3.XtraForm54)(Function(m) m.NavBarItem28, "I8-I44", "IP", "2")
        Dim code = "I44" & DateCode()
        ' Last is used because the confirm prompt comes before the success text.
        Assert.Equal("สร้างสำเร็จ!", Program.Messages.Last())
        ' No earlier runs exist for this part, so numbering starts at 001.
        Assert.Equal({code & "001", code & "002"}, Serials("I8-I44"))
        ' Unlike CONSOLE, an IP part creates no production plan rows.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE partno='I8-I44'")))
        Dim labels = IO.File.ReadAllText(spool).Substring(before)
        ' The part-number text line must be followed at once by the barcode line of serial 001, so
        ' the check covers both the label layout and the order.
        Assert.Contains("TEXT 279,170,""1"",180,2,2,""I8-I44""" & vbLf & "BARCODE 351,141,""EAN128"",83,0,180,2,4,""" & code & "001""", labels)
        Assert.Contains("BARCODE 351,141,""EAN128"",83,0,180,2,4,""" & code & "002""", labels)
    End Sub

    <Fact>
    Public Sub QuantityZeroOrNotANumberOrNoCreatesNothing()
        Create(Of Global.eDISV3.XtraForm53)(Function(m) m.NavBarItem27, "I8-Q0", "CONSOLE", "0")
        ' Quantity 0 shows a single message, and, as the last query checks, creates no serial.
        Assert.Single(Program.Messages)
        ' The confirm prompt is answered No for the next creation only. The Finally block restores
        ' Yes even if an assert fails, since the other tests rely on Yes.
        Program.Answer = DialogResult.No
        Try
            Create(Of Global.eDISV3.XtraForm53)(Function(m) m.NavBarItem27, "I8-QN", "CONSOLE", "1")
            Assert.Single(Program.Messages)
        Finally
            Program.Answer = DialogResult.Yes
        End Try
        Create(Of Global.eDISV3.XtraForm53)(Function(m) m.NavBarItem27, "I8-QX", "CONSOLE", "x")
        ' Create clears the messages each time, so these two messages both come from the quantity
        ' "x". The last query shows that neither message led to a row.
        Assert.Equal(2, Program.Messages.Count)
        ' None of the three refused parts got a serial row.
        Assert.Empty(Db.Rows("SELECT id FROM TB_eDIS_FG_SERIAL WHERE partno IN ('I8-Q0','I8-QN','I8-QX')").Rows)
    End Sub

    ''' <summary>Opens 4.3 afresh and searches S/Ns of one day, newest first.</summary>
    Private Shared Function Search(day As Date) As Global.eDISV3.XtraForm55
        Program.SignIn()
        ' Closing any open list form makes the menu open a new one, so no filter state carries
        ' over from an earlier test.
        Program.Run(Sub() Application.OpenForms.OfType(Of Global.eDISV3.XtraForm55)().ToList().ForEach(Sub(f) f.Close()))
        Program.OpenMenu(Function(m) m.NavBarItem29)
        Dim form = Program.Forms.XtraForm55
        Program.Run(Sub()
                        ' Giving both date edits the same day searches exactly that one day.
                        form.DateEdit1.EditValue = day
                        form.DateEdit2.EditValue = day
                        form.RadioGroup1.SelectedIndex = 1
                        form.sbSearch.PerformClick()
                    End Sub)
        Return form
    End Function

    Private Shared Function Listed(form As Global.eDISV3.XtraForm55) As String()
        ' Reads the serialno cell of each grid row in display order, so the result reflects the
        ' form's sort.
        Return Program.Run(Function() Enumerable.Range(0, form.GridView1.RowCount).Select(Function(i) CStr(form.GridView1.GetRowCellValue(i, "serialno"))).ToArray())
    End Function

    <Fact>
    Public Sub ListsTheSerialsOfTheDateRange()
        ' Two times fall inside 5 April, at 08:00 and 23:59. Midnight of the 6th falls outside,
        ' which checks the upper end of the range.
        Db.Execute("INSERT INTO TB_eDIS_FG_SERIAL (partno,serialno,datesys) VALUES ('I8-L45','I8-L45-1','2008-04-05 08:00:00'), ('I8-L45','I8-L45-2','2008-04-05 23:59:00'), ('I8-L45','I8-L45-3','2008-04-06 00:00:00')")
        Dim form = Search(#4/5/2008#)
        ' Newest first puts 23:59 ahead of 08:00, and the row from the 6th is left out.
        Assert.Equal({"I8-L45-2", "I8-L45-1"}, Listed(form))
        Assert.Equal("Serial No.", Program.Run(Function() form.GridView1.Columns("serialno").Caption))
    End Sub

    <Fact>
    Public Sub DeletesByIdOrSerialAfterTheAdminLogIn()
        Db.Execute("INSERT INTO TB_eDIS_FG_SERIAL (partno,serialno,datesys) VALUES ('I8-D46','I8-D46-1','2008-04-07'), ('I8-D46','I8-D46-2','2008-04-07')")
        ' The id is generated by the database, so it is read back to type into the ID box.
        Dim id = CInt(Db.Scalar("SELECT id FROM TB_eDIS_FG_SERIAL WHERE serialno='I8-D46-1'"))
        Dim form = Search(#4/7/2008#)
        ' Delete stays disabled until the admin login succeeds.
        Assert.False(Program.Run(Function() form.sbDelete.Enabled))
        Program.AdminLogIn(form.sbAdmin)
        ' The button is enabled only after the login completes, so the test polls for it rather
        ' than asserting at once.
        Program.WaitFor(Function() form.sbDelete.Enabled)
        Program.Run(Sub()
                        Program.Messages.Clear()
                        ' Option 0 of RadioGroup2 deletes by the ID box. Option 1, used below,
                        ' deletes by the S/N box.
                        form.RadioGroup2.SelectedIndex = 0
                        form.txtID.Text = CStr(id)
                        form.sbDelete.PerformClick()
                    End Sub)
        ' Only the confirm prompt appears, with the id embedded. No success message follows the
        ' delete.
        Assert.Equal({"คุณต้องการลบ ID :" & id & "  ?"}, Program.Messages)
        ' The grid is refreshed after the delete and keeps only the other serial.
        Assert.Equal({"I8-D46-2"}, Listed(form))
        Program.Run(Sub()
                        form.RadioGroup2.SelectedIndex = 1
                        form.txtSN.Text = "I8-D46-2"
                        form.sbDelete.PerformClick()
                    End Sub)
        Assert.Empty(Listed(form))
        ' Both rows are gone from the table itself, not just from the grid.
        Assert.Empty(Serials("I8-D46"))
    End Sub

    <Fact>
    Public Sub DeleteAsksForTheValueAndKeepsTheRowOnNo()
        Db.Execute("INSERT INTO TB_eDIS_FG_SERIAL (partno,serialno,datesys) VALUES ('I8-K46','I8-K46-1','2008-04-08')")
        Dim form = Search(#4/8/2008#)
        Program.AdminLogIn(form.sbAdmin)
        Program.WaitFor(Function() form.sbDelete.Enabled)
        Program.Answer = DialogResult.No
        Try
            ' With both boxes empty, the first two clicks only warn. Only the third, with a serial
            ' filled in, reaches the prompt that is answered No.
            Program.Run(Sub()
                            Program.Messages.Clear()
                            form.RadioGroup2.SelectedIndex = 0
                            form.sbDelete.PerformClick()
                            form.RadioGroup2.SelectedIndex = 1
                            form.sbDelete.PerformClick()
                            form.txtSN.Text = "I8-K46-1"
                            form.sbDelete.PerformClick()
                        End Sub)
        Finally
            Program.Answer = DialogResult.Yes
        End Try
        Assert.Equal({"กรุณากรอก ID ที่ต้องการลบ!!", "กรุณากรอก S/N ที่ต้องการลบ!!", "คุณต้องการลบ S/N :I8-K46-1  ?"}, Program.Messages)
        ' Answering No leaves the row in place.
        Assert.Equal({"I8-K46-1"}, Serials("I8-K46"))
    End Sub
End Class
