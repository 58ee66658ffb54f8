Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Main = eDISV3.frmMain

''' <summary>
''' Reprint (10.1, 10.2), the master data screens of the ribbon (part master, column component,
''' component master, BOM list, VC master), the admin log-in and About, on rows whose
''' part numbers start with "13-" and dates in January 2013.
''' </summary>
Public Class MasterDataTests

    ''' <summary>Opens a screen afresh from frmMain's ribbon button or nav link and returns it.</summary>
    Private Shared Function Open(Of T As Form)(ribbon As Func(Of Main, BarItem), Optional link As Func(Of Main, DevExpress.XtraNavBar.NavBarItem) = Nothing) As T
        ' SignIn returns frmMain, whose ribbon and nav items open the screens.
        Dim m = Program.SignIn()
        Program.Run(Sub()
                        ' Open copies of T are closed first, so the click opens a fresh one in its
                        ' default state. Messages is cleared in the same UI step, so only messages
                        ' raised while opening remain.
                        Application.OpenForms.OfType(Of T)().ToList().ForEach(Sub(f) f.Close())
                        Program.Messages.Clear()
                        ' With no link the ribbon item is clicked, otherwise the first link of the
                        ' nav item; callers that pass a link pass Nothing for ribbon.
                        If link Is Nothing Then ribbon(m).PerformClick() Else link(m).Links(0).PerformClick()
                    End Sub)
        ' Single throws unless exactly one T is open, catching a click that opened none or two.
        Return Program.Run(Function() Application.OpenForms.OfType(Of T)().Single())
    End Function

    Private Shared Function Host(grid As GridControl) As DataGridView
        ' Rows are read from the DataGridView docked to fill the grid control; any other child
        ' DataGridView is passed over.
        Return grid.Controls.OfType(Of DataGridView)().First(Function(g) g.Dock = DockStyle.Fill)
    End Function

    Private Shared Function Cell(grid As GridControl, row As Integer, field As String) As DataGridViewCell
        Dim h = Host(grid)
        ' A column belongs to a field when its Tag is the GridColumn with that FieldName. Columns
        ' without such a tag give Nothing and never match, and First throws when no column has the
        ' field.
        Return h.Rows(row).Cells.Cast(Of DataGridViewCell)().First(Function(c) TryCast(h.Columns(c.ColumnIndex).Tag, Columns.GridColumn)?.FieldName = field)
    End Function

    ''' <summary>The values of one field down the rows shown, as text.</summary>
    Private Shared Function Column(grid As GridControl, field As String) As List(Of String)
        ' Fetches MainView on the UI thread, then reads the field's shown values through
        ' Program.Column.
        Return Program.Column(Program.Run(Function() CType(grid.MainView, GridView)), field)
    End Function

    ''' <summary>The handle of the shown row whose field holds the value.</summary>
    Private Shared Function RowOf(grid As GridControl, field As String, value As String) As Integer
        ' IndexOf gives the first shown row holding the value, or -1 when none does, which the
        ' delete tests check for.
        Return Column(grid, field).IndexOf(value)
    End Function

    ''' <summary>Clicks a row of the grid as the mouse does: the row takes the focus, then RowClick.</summary>
    Private Shared Sub ClickRow(grid As GridControl, row As Integer)
        Program.Run(Sub()
                        Dim h = Host(grid)
                        ' Picks the first visible column tied to a GridColumn, so the click lands
                        ' on a data cell.
                        Dim col = h.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Visible AndAlso c.Tag IsNot Nothing).Index
                        ' CurrentCell is set first so the row has the focus before the click
                        ' event, in the order a mouse press gives.
                        h.CurrentCell = h(col, row)
                        ' OnCellMouseClick is protected, so it is called through reflection with a
                        ' single left click at (1, 1) inside the cell, raising the handlers the
                        ' screen has on cell clicks.
                        GetType(DataGridView).GetMethod("OnCellMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(h, {New DataGridViewCellMouseEventArgs(col, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
                    End Sub)
    End Sub

    ''' <summary>Edits a cell as the user does (a tick for a check box, else typed text); returns the row's error text.</summary>
    Private Shared Function Edit(grid As GridControl, row As Integer, field As String, value As Object) As String
        Return Program.Run(Function()
                               Dim c = Cell(grid, row, field)
                               Dim h = c.DataGridView
                               h.CurrentCell = c
                               ' BeginEdit must succeed; on a read-only cell it fails, and the
                               ' test fails here.
                               Assert.True(h.BeginEdit(False))
                               ' A Boolean ticks or clears a check box cell through its editing
                               ' value; any other value is typed into the editing control as text.
                               If TypeOf value Is Boolean Then CType(c, DataGridViewCheckBoxCell).EditingCellFormattedValue = value Else h.EditingControl.Text = CStr(value)
                               ' EndEdit commits the value, which runs the row check. Its message
                               ' is left in ErrorText, which is empty when the value is accepted.
                               h.EndEdit()
                               Return h.Rows(row).ErrorText
                           End Function)
    End Function

    ''' <summary>Types into the grid's find box, which keeps the rows that contain the text.</summary>
    Private Shared Sub Find(grid As GridControl, text As String)
        ' The find box is the TextBox docked to fill a panel inside the grid control.
        Program.Run(Sub() grid.Controls.OfType(Of Panel)().SelectMany(Function(p) p.Controls.OfType(Of TextBox)()).First(Function(b) b.Dock = DockStyle.Fill).Text = text)
    End Sub

    Private Shared Function Values(sql As String, ParamArray args As Object()) As String()
        ' Flattens the result row by row: every column of the first row, then the second, and so
        ' on, with DBNull turning into "". Two rows of three columns give six strings.
        Return Db.Rows(sql, args).Rows.Cast(Of DataRow)().SelectMany(Function(r) r.ItemArray.Select(Function(v) v.ToString())).ToArray()
    End Function

    ' ---- 10.1 / 10.2 reprint

    Private Shared Sub Label(serial As String, partno As String, sysdate As String)
        ' Every label gets the same production date and user; the part name is "Name " plus the
        ' part number.
        Db.Execute("INSERT INTO TB_eDIS_FGBARCODE_HEADER (SERIALNO,PARTNO,PARTNAME,PROD_DATE,SYSUSER,SYSDATE) VALUES (@p0,@p1,@p2,'2013-01-10','op13',@p3)", serial, partno, "Name " & partno, sysdate)
    End Sub

    Private Shared Function SearchLabels(day As Date) As Global.eDISV3.XtraForm50
        ' Reprint opens from NavBarItem17 rather than a ribbon button.
        Dim form = Open(Of Global.eDISV3.XtraForm50)(Nothing, Function(m) m.NavBarItem17)
        Program.Run(Sub()
                        form.DateEdit1.EditValue = day
                        form.DateEdit2.EditValue = day
                        form.sbSearch.PerformClick()
                    End Sub)
        Return form
    End Function

    <Fact>
    Public Sub ListsTheLabelsPrintedInTheDateRange()
        ' Labels at 08:00 and 23:59 fall inside the searched day, and the one at the next midnight
        ' falls outside.
        Label("13-S98A", "13-p98", "2013-01-13 08:00")
        Label("13-S98B", "13-p98", "2013-01-13 23:59")
        Label("13-S98C", "13-p98", "2013-01-14 00:00")
        Dim form = SearchLabels(#1/13/2013#)
        ' The search therefore takes the end date up to, but not including, the following
        ' midnight.
        Assert.Equal({"13-S98A", "13-S98B"}, Column(form.GridControl1, "SERIALNO"))
        ' No label is ticked after a search.
        Assert.Equal({"False", "False"}, Column(form.GridControl1, "CHK"))
        ' PROD_DATE comes back as a date value, not text.
        Assert.Equal(#1/10/2013#, Program.Run(Function() form.GridView1.GetRowCellValue(0, "PROD_DATE")))
    End Sub

    <Fact>
    Public Sub ReprintsTheTickedLabelsWithTheRemark()
        Label("13-s99a", "13-p99", "2013-01-15 08:00")
        Label("13-s99b", "13-p99", "2013-01-15 09:00")
        Dim spool = "C:/PRINT/LABELS.TXT"
        ' The spool file may already hold labels from earlier runs, so only the text after its old
        ' length is checked.
        Dim before = If(File.Exists(spool), File.ReadAllText(spool).Length, 0)
        Dim form = SearchLabels(#1/15/2013#)
        ' Ticks row 1, the second label.
        Edit(form.GridControl1, 1, "CHK", True)
        Program.Run(Sub()
                        form.txtRemark.Text = "torn 13"
                        form.sbPrint.PerformClick()
                    End Sub)
        ' A confirmation and then a success message; Program.Answer is Yes at this point.
        Assert.Equal({"คุณต้องการ Re Print ใช่หรือไม่ ?", "Re Print สำเร็จ!!"}, Program.Messages)
        ' The remark box is emptied after a reprint.
        Assert.Equal("", Program.Run(Function() form.txtRemark.Text))
        Dim labels = File.ReadAllText(spool).Substring(before)
        ' Part and serial numbers print in capitals although they were stored in lower case, and
        ' the part line is followed directly by the barcode line.
        Assert.Contains("TEXT 279,170,""1"",180,2,2,""13-P99""" & vbLf & "BARCODE 351,141,""EAN128"",83,0,180,2,4,""13-S99B""", labels)
        ' The unticked label is not printed.
        Assert.DoesNotContain("13-S99A", labels)
        ' The reprint record keeps the stored lower case, the part name and the remark, and
        ' USERSYS stays empty.
        Assert.Equal({"13-p99", "Name 13-p99", "13-s99b", "torn 13", ""}, Values("SELECT PARTNO,PARTNAME,SERIALNO,REMARK,USERSYS FROM TB_eDIS_FG_SERIAL_REPRINT WHERE PARTNO='13-p99'"))
    End Sub

    <Fact>
    Public Sub ReprintAsksForARemarkATickAndAYes()
        Label("13-S99R", "13-P99R", "2013-01-16 08:00")
        Dim form = SearchLabels(#1/16/2013#)
        ' First click: there is no remark yet, so it is refused.
        Program.Run(Sub() form.sbPrint.PerformClick())
        ' Second click: a remark but no ticked row, also refused.
        Program.Run(Sub()
                        form.txtRemark.Text = "13"
                        form.sbPrint.PerformClick()
                    End Sub)
        Edit(form.GridControl1, 0, "CHK", True)
        ' The confirmation is answered No, so nothing is printed or recorded.
        Program.Answer = DialogResult.No
        Try
            Program.Run(Sub() form.sbPrint.PerformClick())
        Finally
            ' Set back to Yes in Finally, since the other tests expect their confirmations to be
            ' accepted.
            Program.Answer = DialogResult.Yes
        End Try
        Assert.Equal({"กรุณากรอกเหตุผล!", "กรุณาเลือกรายการ!", "คุณต้องการ Re Print ใช่หรือไม่ ?"}, Program.Messages)
        ' The remark survives the refusals and the No.
        Assert.Equal("13", Program.Run(Function() form.txtRemark.Text))
        Assert.Empty(Values("SELECT ID FROM TB_eDIS_FG_SERIAL_REPRINT WHERE PARTNO='13-P99R'"))
    End Sub

    <Fact>
    Public Sub ListsTheReprintHistoryInEitherOrder()
        ' Two reprints inside the searched day and one on the next, which the search must leave
        ' out.
        For Each row In {("13-S100A", "2013-01-17 10:00"), ("13-S100B", "2013-01-17 23:00"), ("13-S100C", "2013-01-18 08:00")}
            Db.Execute("INSERT INTO TB_eDIS_FG_SERIAL_REPRINT (PARTNO,SERIALNO,REMARK,DATESYS) VALUES ('13-P100',@p0,'r',@p1)", row.Item1, row.Item2)
        Next
        Dim form = Open(Of Global.eDISV3.XtraForm56)(Nothing, Function(m) m.NavBarItem19)
        Dim search = Function(order As Integer)
                         Program.Run(Sub()
                                         form.DateEdit1.EditValue = #1/17/2013#
                                         form.DateEdit2.EditValue = #1/17/2013#
                                         ' Index 0 lists the oldest first and index 1 the newest
                                         ' first, as the two asserts show.
                                         form.RadioGroup1.SelectedIndex = order
                                         form.sbSearch.PerformClick()
                                     End Sub)
                         Return Column(form.GridControl1, "SERIALNO")
                     End Function
        Assert.Equal({"13-S100A", "13-S100B"}, search(0))
        Assert.Equal({"13-S100B", "13-S100A"}, search(1))
        Assert.Equal("Serial No.", Program.Run(Function() form.GridView1.Columns("SERIALNO").Caption))
    End Sub

    ' ---- Part master (XtraForm14)

    Private Shared Function OpenParts(ParamArray parts As String()) As Global.eDISV3.XtraForm14
        For Each p In parts
            ' An empty part number is stored as NULL, and each row's column1 is "c1 " plus the
            ' part number.
            Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,detail,column1) VALUES (@p0,'old',@p1)", If(p = "", Nothing, p), "c1 " & p)
        Next
        Dim form = Open(Of Global.eDISV3.XtraForm14)(Function(m) m.BarButtonItem8)
        ' The part master fills only when Search is pressed.
        Program.Run(Sub() form.sbSearch.PerformClick())
        Return form
    End Function

    <Fact>
    Public Sub LoadsThePartMasterWithComponentCaptionsAndRefusesADuplicatePartNo()
        Dim form = OpenParts("13-P101A", "13-P101B")
        Dim grid = form.GridControl1
        ' Fixed fields and component fields each get their own caption.
        Assert.Equal({"Part No.", "Component 1", "Component 21"}, Program.Run(Function() {"partno", "column1", "column21"}.Select(Function(f) form.GridView1.Columns(f).Caption).ToArray()))
        Dim b = RowOf(grid, "partno", "13-P101B")
        Assert.Equal("c1 13-P101B", Column(grid, "column1")(b))
        ' Setting B's part number to A's is refused with "Duplicate Code", and the cell keeps B's
        ' number.
        Assert.Equal("Duplicate Code", Edit(grid, b, "partno", "13-P101A"))
        Assert.Equal("13-P101B", Column(grid, "partno")(b))
    End Sub

    <Fact>
    Public Sub SavesTheShownRowsUpdatingByPartNoAndInsertingNewOnes()
        Dim form = OpenParts("13-P102A")
        Dim grid = form.GridControl1
        ' Editing and saving need the admin log-in.
        Program.AdminLogIn(form.sbAdmin)
        ' The new-row line sits after all rows, so its index equals RowCount.
        Dim newRow = Program.Run(Function() form.GridView1.RowCount)
        Edit(grid, newRow, "partno", "13-P102B")
        Edit(grid, newRow, "column2", "c2 new")
        ' The find box narrows the grid to the "13-P102" rows, so the save sees the new row and A.
        Find(grid, "13-P102")
        Edit(grid, RowOf(grid, "partno", "13-P102A"), "detail", "new")
        Program.Run(Sub()
                        Program.Messages.Clear()
                        form.sbSave.PerformClick()
                    End Sub)
        ' Two rows saved: A updated and B inserted.
        Assert.Equal({"บันทึกสำเร็จทั้งหมด 2 รายการ"}, Program.Messages)
        Dim user = Environment.UserName
        ' Six values per row, ordered by partno. A keeps column1, gets detail "new" and only
        ' user_edited; B, being new, gets only user_created.
        Assert.Equal({"13-P102A", "new", "c1 13-P102A", "", "", user, "13-P102B", "", "", "c2 new", user, ""},
                     Values("SELECT partno,detail,column1,column2,user_created,user_edited FROM TB_eDIS_MASTER WHERE partno LIKE '13-P102%' ORDER BY partno"))
        ' After saving, the grid still shows the two found rows.
        Assert.Equal(2, Program.Run(Function() form.GridView1.RowCount))
    End Sub

    <Fact>
    Public Sub PartSaveNeedsRowsAndCountsARowWithoutPartNoAsFailed()
        Dim form = Open(Of Global.eDISV3.XtraForm14)(Function(m) m.BarButtonItem8)
        Program.AdminLogIn(form.sbAdmin)
        ' Nothing is shown yet, so the save is refused.
        Program.Run(Sub() form.sbSave.PerformClick())
        Assert.Equal({"ไม่มีข้อมูลที่จะบันทึก"}, Program.Messages)
        ' A row with an empty part number, found below by its detail.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,detail) VALUES ('','13-E102')")
        Program.Run(Sub() form.sbSearch.PerformClick())
        Find(form.GridControl1, "13-E102")
        Program.Run(Sub()
                        Program.Messages.Clear()
                        form.sbSave.PerformClick()
                    End Sub)
        Dim nl = Environment.NewLine
        ' That row fails on its empty part number and is counted as failed; the message names it
        ' as row 1.
        Assert.Equal({$"บันทึกสำเร็จ: 0 รายการ{nl}ล้มเหลว: 1 รายการ{nl}{nl}รายละเอียดข้อผิดพลาด:{nl}แถวที่ 1: Part No. ไม่สามารถว่างได้"}, Program.Messages)
    End Sub

    <Fact>
    Public Sub DeletesAPartById()
        Dim form = OpenParts("13-P103")
        ' The id is read from the table because the screen takes it typed into txtID.
        Dim id = CStr(Db.Scalar("SELECT id FROM TB_eDIS_MASTER WHERE partno='13-P103'"))
        Program.AdminLogIn(form.sbAdmin)
        Program.Run(Sub()
                        form.txtID.Text = id
                        form.sbDelete.PerformClick()
                    End Sub)
        ' The confirmation quotes the id, with two spaces before the "?".
        Assert.Equal({"คุณต้องการลบ ID :" & id & "  ?"}, Program.Messages)
        Assert.Empty(Values("SELECT id FROM TB_eDIS_MASTER WHERE partno='13-P103'"))
        ' The grid no longer shows the deleted row.
        Assert.Equal(-1, RowOf(form.GridControl1, "partno", "13-P103"))
    End Sub

    ' ---- Column component (XtraForm15)

    Private Shared Function OpenColumns(columnid As String, name As String) As Global.eDISV3.XtraForm15
        ' Passing Nothing adds no component row.
        If columnid IsNot Nothing Then Db.Execute("INSERT INTO TB_eDIS_COMPONENT (columnid,columnname) VALUES (@p0,@p1)", columnid, name)
        Dim form = Open(Of Global.eDISV3.XtraForm15)(Function(m) m.BarButtonItem10)
        Program.Run(Sub() form.sbSearch.PerformClick())
        Return form
    End Function

    Private Shared Function MasterColumns() As String()
        ' WHERE 1=0 returns no rows but the full column list of TB_eDIS_MASTER, where each
        ' component has a column.
        Return Db.Rows("SELECT * FROM TB_eDIS_MASTER WHERE 1=0").Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray()
    End Function

    <Fact>
    Public Sub ListsTheComponentColumns()
        Dim form = OpenColumns("c13_104", "13 list")
        Dim row = RowOf(form.GridControl1, "columnid", "c13_104")
        Assert.Equal("13 list", Column(form.GridControl1, "columnname")(row))
        ' column1 comes first in the list.
        Assert.Equal("column1", Column(form.GridControl1, "columnid")(0))
        Assert.Equal("Column Name", Program.Run(Function() form.GridView1.Columns("columnname").Caption))
    End Sub

    <Fact>
    Public Sub AddsAComponentAndItsMasterColumn()
        Dim form = OpenColumns(Nothing, Nothing)
        ' The new component is expected to be named "column" plus one more than the highest id; a
        ' highest id of 20 gives "column21".
        Dim name = "column" & (CInt(Db.Scalar("SELECT MAX(id) FROM TB_eDIS_COMPONENT")) + 1)
        Try
            Program.Run(Sub()
                            form.txtColumnName.Text = "13 added"
                            form.sbAdd.PerformClick()
                        End Sub)
            Assert.Equal({"คุณต้องการเพิ่ม  Column ชื่อ :13 added  ?", "เพิ่มข้อมูลสำเร็จ!!"}, Program.Messages)
            Assert.Equal({name}, Values("SELECT columnid FROM TB_eDIS_COMPONENT WHERE columnname='13 added'"))
            ' Adding a component also adds a master column of the same name.
            Assert.Contains(name, MasterColumns())
            ' The new component is shown in the grid.
            Assert.NotEqual(-1, RowOf(form.GridControl1, "columnid", name))
            ' With the row gone the next add names the same column again, which the master still
            ' has, so its ALTER fails and says so.
            Db.Execute("DELETE FROM TB_eDIS_COMPONENT WHERE columnname='13 added'")
            Program.Run(Sub()
                            Program.Messages.Clear()
                            form.sbAdd.PerformClick()
                        End Sub)
            ' Three messages: the confirmation, then two more, the last naming the column.
            Assert.Equal(3, Program.Messages.Count)
            Assert.Contains(name, Program.Messages(2))
        Finally
            ' Cleanup runs whatever failed: the component row goes, and the master column is
            ' dropped if it is there.
            Db.Execute("DELETE FROM TB_eDIS_COMPONENT WHERE columnname='13 added'")
            If MasterColumns().Contains(name) Then Db.Execute("ALTER TABLE TB_eDIS_MASTER DROP COLUMN " & name)
        End Try
    End Sub

    <Fact>
    Public Sub RenamesTheClickedComponent()
        Dim form = OpenColumns("c13_106", "13 old")
        Dim id = CStr(Db.Scalar("SELECT id FROM TB_eDIS_COMPONENT WHERE columnid='c13_106'"))
        ' Clicking the row loads its name into txtColumnName; the edit then works on the clicked
        ' row.
        ClickRow(form.GridControl1, RowOf(form.GridControl1, "columnid", "c13_106"))
        Assert.Equal("13 old", Program.Run(Function() form.txtColumnName.Text))
        Program.Run(Sub()
                        form.txtColumnName.Text = "13 new"
                        form.sbEdit.PerformClick()
                    End Sub)
        ' The confirmation quotes the component's id.
        Assert.Equal({"คุณต้องการแก้ไข :" & id & "  ?", "แก้ไขสำเร็จ!!"}, Program.Messages)
        Assert.Equal({"13 new"}, Values("SELECT columnname FROM TB_eDIS_COMPONENT WHERE columnid='c13_106'"))
    End Sub

    <Fact>
    Public Sub DeletesTheClickedComponentAndDropsItsMasterColumn()
        ' The master column is created first, so deleting the component has a column to drop.
        Db.Execute("ALTER TABLE TB_eDIS_MASTER ADD c13_107 nvarchar(100)")
        Dim form = OpenColumns("c13_107", "13 drop")
        ClickRow(form.GridControl1, RowOf(form.GridControl1, "columnid", "c13_107"))
        Program.AdminLogIn(form.sbAdmin)
        ' Clear forgets the clicked row, so a delete after it drops no column.
        Program.Run(Sub()
                        form.sbClear.PerformClick()
                        form.sbDelete.PerformClick()
                        ' Search reloads the grid so the row can be clicked again.
                        form.sbSearch.PerformClick()
                    End Sub)
        Assert.Contains("c13_107", MasterColumns())
        ' After a fresh click, Delete removes the row and drops the column.
        ClickRow(form.GridControl1, RowOf(form.GridControl1, "columnid", "c13_107"))
        Program.Run(Sub() form.sbDelete.PerformClick())
        Assert.Equal("ลบข้อมูลสำเร็จ!!", Program.Messages.Last())
        Assert.Empty(Values("SELECT id FROM TB_eDIS_COMPONENT WHERE columnid='c13_107'"))
        Assert.DoesNotContain("c13_107", MasterColumns())
    End Sub

    ' ---- Component master (XtraForm26)

    Private Shared Function Bmp(width As Integer, height As Integer) As Byte()
        ' A blank bitmap of the given size, saved as BMP bytes.
        Using picture As New Bitmap(width, height), stream As New MemoryStream()
            picture.Save(stream, Imaging.ImageFormat.Bmp)
            Return stream.ToArray()
        End Using
    End Function

    Private Shared Function Size(blob As Object) As Size
        ' A stored picture must begin with "BM", the BMP signature, even when it was chosen from a
        ' JPEG.
        Assert.Equal("BM", Text.Encoding.ASCII.GetString(CType(blob, Byte()), 0, 2))
        Using picture = Image.FromStream(New MemoryStream(CType(blob, Byte())))
            Return picture.Size
        End Using
    End Function

    ''' <summary>Opens Component Master and unlocks its editing group through the admin log-in.</summary>
    Private Shared Function OpenComponents() As Global.eDISV3.XtraForm26
        Dim form = Open(Of Global.eDISV3.XtraForm26)(Function(m) m.BarButtonItem11)
        ' The log-in unlocks the editing group, which stays disabled without it. Its messages are
        ' cleared so the tests see only their own.
        Program.AdminLogIn(form.sbAdmin)
        Program.Run(Sub() Program.Messages.Clear())
        Return form
    End Function

    <Fact>
    Public Sub ListsTheComponentMaster()
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname,location,created_date,partimage) VALUES ('13-C108','Clip','L13','2013-01-19',@p0)", Bmp(8, 6))
        Dim form = Open(Of Global.eDISV3.XtraForm26)(Function(m) m.BarButtonItem11)
        Dim row = RowOf(form.GridControl1, "partno", "13-C108")
        ' The picture column shows the stored bytes as an Image of the stored size.
        Assert.Equal(New Size(8, 6), Program.Run(Function() CType(Cell(form.GridControl1, row, "partimage").Value, Image).Size))
        Assert.Equal({"Clip", "L13"}, {Column(form.GridControl1, "partname")(row), Column(form.GridControl1, "location")(row)})
        Assert.Equal("Part No", Program.Run(Function() form.GridView1.Columns("partno").Caption))
        ' Opening without the log-in gives no message, and GroupControl2 stays disabled.
        Assert.Empty(Program.Messages)
        Assert.False(Program.Run(Function() form.GroupControl2.Enabled))
    End Sub

    <Fact>
    Public Sub AddsAComponentWithAPictureFromAJpg()
        ' A fixed name in the temp folder; the file is deleted after the add.
        Dim jpg = Path.Combine(Path.GetTempPath(), "13-c109.jpg")
        Using picture As New Bitmap(40, 30)
            picture.Save(jpg, Imaging.ImageFormat.Jpeg)
        End Using
        Dim form = OpenComponents()
        Program.FileToChoose = jpg
        Program.Run(Sub()
                        ' A double-click on the picture box chooses the picture. OnDoubleClick is
                        ' protected, so it is called through reflection, and FileToChoose, set
                        ' just before, supplies the JPEG.
                        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.txtImage, {EventArgs.Empty})
                        form.txtPartno.Text = "13-C109"
                        form.txtPartname.Text = "Bracket"
                        form.cboLocation.Text = "L13"
                        form.txtPullCode.Text = "PC13"
                        form.sbAdd.PerformClick()
                    End Sub)
        File.Delete(jpg)
        ' Only the confirmation is shown.
        Assert.Equal({"คุณต้องการเพิ่ม Part No  : 13-C109"}, Program.Messages)
        Dim row = Db.Rows("SELECT partname,location,pullcode,created_user,partimage FROM TB_eDIS_MASTER_COMPONENT WHERE partno='13-C109'").Rows.Cast(Of DataRow)().Single()
        ' The first four columns are compared as text; the picture is checked separately.
        Assert.Equal({"Bracket", "L13", "PC13", "operator"}, row.ItemArray.Take(4).Select(Function(v) v.ToString()))
        ' The 40 by 30 JPEG is stored as a 40 by 30 BMP.
        Assert.Equal(New Size(40, 30), Size(row("partimage")))
        Assert.NotEqual(-1, RowOf(form.GridControl1, "partno", "13-C109"))
        ' The part number box is cleared after adding.
        Assert.Equal("", Program.Run(Function() form.txtPartno.Text))
    End Sub

    <Fact>
    Public Sub EditsTheClickedComponentKeepingItsPicture()
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname,partimage) VALUES ('13-C110','Old',@p0)", Bmp(20, 10))
        Dim form = OpenComponents()
        ClickRow(form.GridControl1, RowOf(form.GridControl1, "partno", "13-C110"))
        ' Clicking the row shows its picture in txtImage.
        Assert.Equal(New Size(20, 10), Program.Run(Function() form.txtImage.Image.Size))
        Program.Run(Sub()
                        form.txtPartname.Text = "New"
                        form.txtRemark.Text = "R13"
                        form.sbEdit.PerformClick()
                    End Sub)
        Assert.Equal({"คุณต้องการแก้ไข Part No. : 13-C110 ?"}, Program.Messages)
        Dim row = Db.Rows("SELECT partname,remark,partimage FROM TB_eDIS_MASTER_COMPONENT WHERE partno='13-C110'").Rows(0)
        Assert.Equal({"New", "R13"}, {row(0), row(1)})
        ' Editing without choosing a new picture keeps the stored one at 20 by 10.
        Assert.Equal(New Size(20, 10), Size(row(2)))
    End Sub

    <Fact>
    Public Sub DeletesTheClickedComponent()
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname) VALUES ('13-C111','Gone')")
        Dim form = OpenComponents()
        ClickRow(form.GridControl1, RowOf(form.GridControl1, "partno", "13-C111"))
        Program.Run(Sub() form.sbDelete.PerformClick())
        Assert.Equal({"คุณต้องการลบ Part No. : 13-C111 ใช่หรือไม่ ?"}, Program.Messages)
        Assert.Empty(Values("SELECT id FROM TB_eDIS_MASTER_COMPONENT WHERE partno='13-C111'"))
        Assert.Equal(-1, RowOf(form.GridControl1, "partno", "13-C111"))
    End Sub

    <Fact>
    Public Sub ComponentAddAndEditNeedAPartNoAndAddRefusesADuplicate()
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname) VALUES ('13-C111D','Once')")
        Dim form = OpenComponents()
        Program.Run(Sub()
                        ' Add and Edit with no part number are each refused as incomplete. The
                        ' third click adds a part number already in the table and is refused as a
                        ' duplicate.
                        form.sbAdd.PerformClick()
                        form.sbEdit.PerformClick()
                        form.txtPartno.Text = "13-C111D"
                        form.sbAdd.PerformClick()
                    End Sub)
        Assert.Equal({"ข้อมูลไม่ครบ!", "ข้อมูลไม่ครบ!", "ข้อมูลซ้ำ!"}, Program.Messages)
        ' The existing row is unchanged.
        Assert.Equal({"Once"}, Values("SELECT partname FROM TB_eDIS_MASTER_COMPONENT WHERE partno='13-C111D'"))
    End Sub

    ' ---- BOM list (XtraForm23)

    Private Shared Function OpenBom(fg As String, linked As String, other As String) As Global.eDISV3.XtraForm23
        ' The FG part goes into the part master.
        Db.Execute("INSERT INTO TB_eDIS_MASTER (partno,model,detail) VALUES (@p0,'M13','FG 13')", fg)
        ' Both components go into the component master.
        Db.Execute("INSERT INTO TB_eDIS_MASTER_COMPONENT (partno,partname) VALUES (@p0,'linked'), (@p1,'other')", linked, other)
        ' Only the linked component is in the BOM, with qty 2 and chkdup 1.
        Db.Execute("INSERT INTO TB_eDIS_BOMLIST (part_fg,part_component,qty,chkdup) VALUES (@p0,@p1,2,1)", fg, linked)
        Dim form = Open(Of Global.eDISV3.XtraForm23)(Function(m) m.BarButtonItem12)
        ' Clicking the FG row in GridControl2 loads its BOM into GridControl1.
        ClickRow(form.GridControl2, RowOf(form.GridControl2, "partno", fg))
        Return form
    End Function

    ''' <summary>check, qty and chkdup of a component in the BOM grid.</summary>
    Private Shared Function Bom(form As Global.eDISV3.XtraForm23, component As String) As String
        Dim row = RowOf(form.GridControl1, "partno", component)
        ' Joins the three fields with "|"; a linked component with qty 2 gives "True|2|True".
        Return String.Join("|", {"check", "qty", "chkdup"}.Select(Function(f) Column(form.GridControl1, f)(row)))
    End Function

    <Fact>
    Public Sub ShowsTheFgPartsAndTheBomOfTheClickedOne()
        Dim form = OpenBom("13-F112", "13-C112A", "13-C112B")
        Dim fg = RowOf(form.GridControl2, "partno", "13-F112")
        Assert.Equal({"True", "1", "FG 13"}, {"component", "qty", "partname"}.Select(Function(f) Column(form.GridControl2, f)(fg)))
        ' The group title names the FG part and its number of components.
        Assert.Equal("13-F112 ,Component : 1 Item ", Program.Run(Function() form.GroupControl2.Text))
        Assert.Equal("True|2|True", Bom(form, "13-C112A"))
        ' A component outside the BOM shows unticked with qty 0.
        Assert.Equal("False|0|False", Bom(form, "13-C112B"))
    End Sub

    <Fact>
    Public Sub SavesTheTickedComponentsOfTheBom()
        Dim form = OpenBom("13-F113", "13-C113A", "13-C113B")
        Program.AdminLogIn(form.sbAdmin)
        ' A is unticked, and B is ticked with qty 3.
        Edit(form.GridControl1, RowOf(form.GridControl1, "partno", "13-C113A"), "check", False)
        Dim b = RowOf(form.GridControl1, "partno", "13-C113B")
        Edit(form.GridControl1, b, "check", True)
        Edit(form.GridControl1, b, "qty", "3")
        Program.Run(Sub()
                        Program.Messages.Clear()
                        form.sbSave.PerformClick()
                    End Sub)
        Assert.Equal({"Save Success!"}, Program.Messages)
        ' Only B remains in the BOM, with chkdup false, so saving rewrites the FG's list from the
        ' ticks.
        Assert.Equal({"13-C113B", "3", "False", "operator"}, Values("SELECT part_component,qty,chkdup,created_user FROM TB_eDIS_BOMLIST WHERE part_fg='13-F113'"))
        ' The title follows the saved BOM.
        Assert.Equal("13-F113 ,Component : 1 Item ", Program.Run(Function() form.GroupControl2.Text))
    End Sub

    ' ---- VC master upload (XtraForm34) and list (XtraForm35)

    Private Shared Function LoadVc(ParamArray rows As String()()) As Global.eDISV3.XtraForm34
        Dim book As New NPOI.XSSF.UserModel.XSSFWorkbook()
        ' The sheet is named VC13, which the screen lists as "VC13$".
        Dim sheet = book.CreateSheet("VC13")
        For r = 0 To rows.Length - 1
            Dim cells = sheet.CreateRow(r)
            For c = 0 To rows(r).Length - 1
                cells.CreateCell(c).SetCellValue(rows(r)(c))
            Next
        Next
        ' A fixed file name: each call overwrites it and deletes it once loaded.
        Dim file = Path.Combine(Path.GetTempPath(), "vc13.xlsx")
        Using stream = IO.File.Create(file)
            book.Write(stream)
        End Using
        Dim form = Open(Of Global.eDISV3.XtraForm34)(Function(m) m.BarButtonItem14)
        Program.FileToChoose = file
        ' Open reads the workbook; then the first sheet is chosen and Load fills the grid.
        Program.Run(Sub() form.sbOpen.PerformClick())
        Program.Run(Sub()
                        form.ComboBox1.SelectedIndex = 0
                        form.sbLoad.PerformClick()
                    End Sub)
        IO.File.Delete(file)
        Return form
    End Function

    Private Shared ReadOnly VcHeader As String() = {"Model", "Detail", "VC Code", "Part No"}

    <Fact>
    Public Sub OpensAVcWorkbookAndLoadsASheet()
        Dim form = LoadVc(VcHeader, {"M13", "Door", "13-V114", "13-P114"})
        Assert.Equal({"VC13$"}, Program.Run(Function() form.ComboBox1.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()))
        ' Columns come out as F1 to F4, with the header row shown as the first row.
        Assert.Equal({"VC Code", "13-V114"}, Column(form.GridControl1, "F3"))
        Assert.Equal({"Part No", "13-P114"}, Column(form.GridControl1, "F4"))
    End Sub

    <Fact>
    Public Sub ImportsTheVcSheetUpdatingByVcCode()
        Db.Execute("INSERT INTO TB_eDIS_VC_MASTER (model,detail,vc_code,partno) VALUES ('old','old','13-V115A','old')")
        ' 13-V115A already exists with "old" values, and 13-V115B is new.
        Dim form = LoadVc(VcHeader, {"M13", "Door", "13-V115A", "13-P115A"}, {"M13", "Seat", "13-V115B", "13-P115B"})
        Program.Run(Sub() form.sbImport.PerformClick())
        Assert.Equal({"Import Success.."}, Program.Messages)
        ' A is overwritten from the sheet and gets user_modified; B is inserted with none.
        Assert.Equal({"M13", "Door", "13-V115A", "13-P115A", "operator", "M13", "Seat", "13-V115B", "13-P115B", ""},
                     Values("SELECT model,detail,vc_code,partno,user_modified FROM TB_eDIS_VC_MASTER WHERE vc_code LIKE '13-V115%' ORDER BY vc_code"))
    End Sub

    <Fact>
    Public Sub VcImportRefusesASheetWithoutTheHeader()
        ' With no header row, the first data line is read as the header and refused.
        Dim form = LoadVc({"M13", "Door", "13-V115F", "13-P115F"})
        Program.Run(Sub() form.sbImport.PerformClick())
        Assert.Equal({"Format Error!"}, Program.Messages)
        ' Nothing is written.
        Assert.Empty(Values("SELECT id FROM TB_eDIS_VC_MASTER WHERE vc_code='13-V115F'"))
    End Sub

    Private Shared Function OpenVcList(ParamArray codes As String()) As Global.eDISV3.XtraForm35
        For Each code In codes
            Db.Execute("INSERT INTO TB_eDIS_VC_MASTER (model,detail,vc_code,partno) VALUES ('M13','old',@p0,'13-P')", code)
        Next
        Dim form = Open(Of Global.eDISV3.XtraForm35)(Function(m) m.BarButtonItem13)
        Program.Run(Sub() form.sbSearch.PerformClick())
        Return form
    End Function

    <Fact>
    Public Sub LoadsTheVcListAndRefusesADuplicateVcCode()
        Dim form = OpenVcList("13-V116A", "13-V116B")
        Dim grid = form.GridControl1
        Dim b = RowOf(grid, "vc_code", "13-V116B")
        Assert.Equal("old", Column(grid, "detail")(b))
        Assert.Equal("VC Code", Program.Run(Function() form.GridView1.Columns("vc_code").Caption))
        ' The VC code gets the same duplicate check as the part number in the part master.
        Assert.Equal("Duplicate VC Code", Edit(grid, b, "vc_code", "13-V116A"))
        Assert.Equal("13-V116B", Column(grid, "vc_code")(b))
    End Sub

    <Fact>
    Public Sub SavesTheShownVcRows()
        Dim form = OpenVcList("13-V117A")
        Dim grid = form.GridControl1
        Program.AdminLogIn(form.sbAdmin)
        ' The new-row line's index equals RowCount.
        Dim newRow = Program.Run(Function() form.GridView1.RowCount)
        Edit(grid, newRow, "vc_code", "13-V117B")
        Edit(grid, newRow, "model", "M13B")
        Find(grid, "13-V117")
        Edit(grid, RowOf(grid, "vc_code", "13-V117A"), "detail", "new")
        Program.Run(Sub()
                        Program.Messages.Clear()
                        form.sbSave.PerformClick()
                    End Sub)
        Assert.Equal({"บันทึกสำเร็จ.."}, Program.Messages)
        ' The VC screen records the user as domain\name, unlike the part master.
        Dim user = Environment.UserDomainName & "\" & Environment.UserName
        ' Five values per row: A updated with user_modified, B inserted with user_created.
        Assert.Equal({"13-V117A", "M13", "new", "", user, "13-V117B", "M13B", "", user, ""},
                     Values("SELECT vc_code,model,detail,user_created,user_modified FROM TB_eDIS_VC_MASTER WHERE vc_code LIKE '13-V117%' ORDER BY vc_code"))
    End Sub

    <Fact>
    Public Sub DeletesAVcRowById()
        Dim form = OpenVcList("13-V118")
        Dim id = CStr(Db.Scalar("SELECT id FROM TB_eDIS_VC_MASTER WHERE vc_code='13-V118'"))
        Program.AdminLogIn(form.sbAdmin)
        Program.Run(Sub()
                        form.txtID.Text = id
                        form.sbDelete.PerformClick()
                    End Sub)
        Assert.Equal({"คุณต้องการลบ ID :" & id & "  ?"}, Program.Messages)
        ' The row is gone from the table.
        Assert.Empty(Values("SELECT id FROM TB_eDIS_VC_MASTER WHERE vc_code='13-V118'"))
        ' The row is gone from the grid.
        Assert.Equal(-1, RowOf(form.GridControl1, "vc_code", "13-V118"))
    End Sub

    ' ---- Admin log-in (XtraForm13) and About (XtraForm29)

    <Fact>
    Public Sub AdminLogInRefusesAWrongUserOrPasswordAndUnlocksTheOpeningForm()
        Dim form = Open(Of Global.eDISV3.XtraForm15)(Function(m) m.BarButtonItem10)
        ' Delete stays disabled until the admin log-in.
        Assert.False(Program.Run(Function() form.sbDelete.Enabled))
        ' The clicks run after the dialog step, so that each refusal's message box is answered.
        Program.OnDialog(Of Global.eDISV3.XtraForm13)(Sub(f) f.BeginInvoke(Sub()
                                                                               ' Two refused pairs and then the accepted one, all
                                                                               ' entered in the same dialog.
                                                                               For Each pair In {("admin", "wrong"), ("nobody", "admin123"), ("admin", "admin123")}
                                                                                   f.txtUser.Text = pair.Item1
                                                                                   f.txtPass.Text = pair.Item2
                                                                                   f.sbLogIn.PerformClick()
                                                                               Next
                                                                           End Sub))
        Program.Run(Sub() form.sbAdmin.PerformClick())
        ' Only the two refusals leave a message.
        Assert.Equal({"User หรือ Password ไม่ถูกต้อง!!", "User หรือ Password ไม่ถูกต้อง!!"}, Program.Messages)
        ' The accepted log-in enables Delete on the form that opened the dialog.
        Assert.True(Program.Run(Function() form.sbDelete.Enabled))
    End Sub

    <Fact>
    Public Sub AboutShowsTheReleaseNotes()
        Dim form = Open(Of Global.eDISV3.XtraForm29)(Function(m) m.iAbout)
        ' The release notes begin with the program's name.
        Assert.StartsWith("eDISV3", Program.Run(Function() form.RichEditControl1.Text))
    End Sub
End Class
