' Runs a station that checks a finished console unit's components against its bill of materials by
' barcode scanning, then records the result and prints an FG label. The operator picks a part and
' a planned serial for the date. sbEnter_Click checks the serial against the production plan and
' looks up its master data by serial prefix. It then loads the BOM into GridView1 and component
' images into the gallery. Each scan in txtBarcode fills a BOM row and logs the barcode in
' GridView2. When every row's DIFF reaches zero, the serial is written to several tables, a label
' is printed, the unit is added to GridView3 and the form is cleared for the next serial.
Imports System.ComponentModel
Imports System.IO
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraBars.Ribbon
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Data.SqlTypes


''' <summary>
''' All state lives in form fields: gStatus/gDate come from getProOrderPlan, the master fields come
''' from getMaster, and the three DataTables back the three grids. The methods therefore have to run
''' in the order serial check, master lookup, BOM load, then scans.
''' </summary>
Public Class XtraForm45

    Dim _CellColorHelper As CellColorHelper
    Dim xx As Integer = 0
    Dim PartList As String
    ''' <summary>
    ''' A freshly created DataSet has no tables, so looking up "GRIDVIEW1" by name yields Nothing.
    ''' The table fields stay Nothing until the Load handler assigns real tables.
    ''' </summary>
    Dim AdddsPubs1 As New DataSet("AddPubs1")
    Dim table1 As DataTable = AdddsPubs1.Tables("GRIDVIEW1")
    Dim AdddsPubs2 As New DataSet("AddPubs2")
    Dim table2 As DataTable = AdddsPubs2.Tables("GRIDVIEW2")
    Dim AdddsPubs3 As New DataSet("AddPubs3")
    Dim table3 As DataTable = AdddsPubs3.Tables("GRIDVIEW3")

    ''' <summary>
    ''' Set by getMaster from the TB_eDIS_MASTER row that matched a serial prefix, and copied into
    ''' the text boxes by sbEnter_Click. All five are reset to Nothing when no row matches.
    ''' </summary>
    Dim model As String
    Dim partno As String
    Dim Codepart As String
    Dim detail As String
    Dim parttype As String

    ''' <summary>
    ''' Set by getProOrderPlan from the plan row of the entered serial. gStatus is status_fgstock
    ''' (already stocked), and gDate is the plan's date_created, later shown as the production date.
    ''' </summary>
    Private gStatus As Boolean
    Private gDate As Date
    Public Sub New()


        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CellColorHelper = New CellColorHelper(GridView1)
        _CellColorHelper = New CellColorHelper(GridView2)

    End Sub

    ''' <summary>
    ''' Prepares all three grids, the date filter and the gallery. It leaves the form waiting for a
    ''' serial in cboSN. Any exception is shown as a message box, and the rest of the setup is
    ''' skipped.
    ''' </summary>
    Private Sub XtraForm45_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.WindowState = FormWindowState.Maximized


            ' The three display options mirror checkboxes on frmMain and are applied identically
            ' to all three grids.
            If frmMain.sColumnAutoWidth.Checked = True Then
                GridView1.OptionsView.ColumnAutoWidth = True
                GridView2.OptionsView.ColumnAutoWidth = True
                GridView3.OptionsView.ColumnAutoWidth = True
            Else
                GridView1.OptionsView.ColumnAutoWidth = False
                GridView2.OptionsView.ColumnAutoWidth = False
                GridView3.OptionsView.ColumnAutoWidth = False
            End If

            If frmMain.sShowColumnHeaders.Checked = True Then
                GridView1.OptionsView.ShowColumnHeaders = True
                GridView2.OptionsView.ShowColumnHeaders = True
                GridView3.OptionsView.ShowColumnHeaders = True
            Else
                GridView1.OptionsView.ShowColumnHeaders = False
                GridView2.OptionsView.ShowColumnHeaders = False
                GridView3.OptionsView.ShowColumnHeaders = False
            End If

            If frmMain.sShowFooter.Checked = True Then
                GridView1.OptionsView.ShowFooter = True
                GridView2.OptionsView.ShowFooter = True
                GridView3.OptionsView.ShowFooter = True
            Else
                GridView1.OptionsView.ShowFooter = False
                GridView2.OptionsView.ShowFooter = False
                GridView3.OptionsView.ShowFooter = False
            End If

            ' The date edit first takes the local clock and is then overwritten with the value
            ' from DateServer. cboSN_GotFocus filters planned serials by this date.
            DateEdit1.EditValue = Date.Now()
            DateEdit1.Properties.Mask.Culture = New CultureInfo("en-US")
            DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
            DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

            Dim dtDateNow As DateTime = DateServer()
            DateEdit1.EditValue = Format(dtDateNow, "yyyy-MM-dd")

            ' The BOM table starts empty; GetMATERIAL replaces it later. DIFF is a string column,
            ' so every reader converts it back to a number.
            table1 = New DataTable
            table1.Columns.Add("CHECK", GetType(Boolean))
            table1.Columns.Add("ITEM_NO", GetType(Short))
            table1.Columns.Add("COMPONENT", GetType(String))
            table1.Columns.Add("PULLCODE", GetType(String))
            table1.Columns.Add("COMP_QTY", GetType(Double))
            table1.Columns.Add("ACTUAL_QTY", GetType(Double))
            table1.Columns.Add("DIFF", GetType(String))
            table1.Columns.Add("CHKDUPLICATE", GetType(Boolean))

            ' Binding comes before SettingGridview because the grid builds its columns from the
            ' table on binding. The caption lookups by field name need those columns to exist.
            GridControl1.DataSource = table1
            GridView1.Appearance.Row.Font = New Font("Tahoma", 15)
            GridView1.Appearance.HeaderPanel.Font = New Font("Tahoma", 15)
            GridView1.Appearance.FooterPanel.Font = New Font("Tahoma", 15)
            GridView1.Appearance.GroupFooter.Font = New Font("Tahoma", 15)

            SettingGridview()

            ' Log of accepted component scans for the current serial. Its rows become the
            ' TB_eDIS_FGBARCODE_ITEM inserts once the BOM is complete.
            table2 = New DataTable
            table2.Columns.Add("NO", GetType(Short))
            table2.Columns.Add("COMPONENT", GetType(String))
            table2.Columns.Add("PULLCODE", GetType(String))
            table2.Columns.Add("BARCODE", GetType(String))
            table2.Columns.Add("SYSDATE", GetType(DateTime))

            GridControl2.DataSource = table2
            GridView2.Appearance.Row.Font = New Font("Tahoma", 15)
            GridView2.Appearance.HeaderPanel.Font = New Font("Tahoma", 15)
            GridView2.Appearance.FooterPanel.Font = New Font("Tahoma", 15)
            GridView2.Appearance.GroupFooter.Font = New Font("Tahoma", 15)


            SettingGridview2()

            ' List of units finished during this session. sbClear does not rebuild it, so it keeps
            ' growing across serials until the form closes.
            table3 = New DataTable
            table3.Columns.Add("NO", GetType(Short))
            table3.Columns.Add("MATERIAL", GetType(String))
            table3.Columns.Add("MATERIAL_NAME", GetType(String))
            table3.Columns.Add("MODEL", GetType(String))
            table3.Columns.Add("PRODDATE", GetType(String))
            table3.Columns.Add("BARCODE", GetType(String))
            table3.Columns.Add("SYSDATE", GetType(DateTime))
            GridControl3.DataSource = table3

            SettingGridview3()

            ' Hiding focus and selection highlights lets the colors from GridView1_RowCellStyle
            ' show through unchanged.
            GridView1.OptionsView.ShowIndicator = False
            GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
            GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView1.OptionsSelection.EnableAppearanceHideSelection = False

            GridView2.OptionsView.ShowIndicator = False
            GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
            GridView2.OptionsSelection.EnableAppearanceFocusedCell = False
            GridView2.OptionsSelection.EnableAppearanceFocusedRow = False
            GridView2.OptionsSelection.EnableAppearanceHideSelection = False
            ' Creates the two empty gallery groups. getIMAGE clears them and rebuilds them with
            ' the pictures of the loaded part.
            GalleryControl1.Gallery.ItemImageLayout = DevExpress.Utils.Drawing.ImageLayoutMode.Stretch
            GalleryControl1.Gallery.ImageSize = New System.Drawing.Size(120, 90)
            GalleryControl1.Gallery.ShowItemText = True
            Dim groupProducts As New GalleryItemGroup()
            groupProducts.Caption = "FG"
            GalleryControl1.Gallery.Groups.Add(groupProducts)

            Dim groupComponents As New GalleryItemGroup()
            groupComponents.Caption = "COMPONENT"
            GalleryControl1.Gallery.Groups.Add(groupComponents)

            ' Scanning stays off until sbEnter_Click accepts a serial; it then disables cboSN and
            ' enables txtBarcode.
            txtBarcode.Enabled = False
            cboSN.Focus()
            _englishInput = GetInputLanguageByName("english")

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sets captions, a row count and checked-list filters on GridView1. It must run after a table
    ''' has been bound, because the column lookups by field name depend on the generated columns.
    ''' </summary>
    Private Sub SettingGridview()

        Dim item As DevExpress.XtraGrid.Views.Grid.GridView = GridControl1.FocusedView
        GridView1.OptionsFind.AlwaysVisible = False

        GridView1.ExpandAllGroups()

        GridView1.Columns("CHECK").Caption = "X"
        GridView1.Columns("ITEM_NO").Caption = "No."
        GridView1.Columns("COMPONENT").Caption = "Component"
        GridView1.Columns("PULLCODE").Caption = "PullCode"
        GridView1.Columns("ACTUAL_QTY").Caption = "Act.Qty."
        GridView1.Columns("DIFF").Caption = "Diff"
        GridView1.Columns("COMP_QTY").Caption = "Qty"
        GridView1.Columns("CHKDUPLICATE").Caption = "Dup. Chk."

        GridView1.BestFitColumns()

        ' The first column's footer summary counts rows. It is visible only when the footer option
        ' from frmMain is on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Clear()

        ' Each column's filter popup becomes a checked list of that column's distinct values.
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub

    ''' <summary>
    ''' Same setup as SettingGridview for the scan log grid. SYSDATE additionally gets a date-time
    ''' display format.
    ''' </summary>
    Private Sub SettingGridview2()

        Dim item As DevExpress.XtraGrid.Views.Grid.GridView = GridControl2.FocusedView
        GridView2.OptionsFind.AlwaysVisible = False

        GridView2.ExpandAllGroups()

        GridView2.Columns("NO").Caption = "No."
        GridView2.Columns("COMPONENT").Caption = "Component"
        GridView2.Columns("PULLCODE").Caption = "PullCode"
        GridView2.Columns("SYSDATE").Caption = "DateTime"
        GridView2.Columns("BARCODE").Caption = "Barcode"
        GridView2.Columns("SYSDATE").Caption = "DateTime"
        ' Only the display changes; the stored value stays a full DateTime that is later written
        ' to the database.
        GridView2.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView2.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView2.BestFitColumns()

        GridView2.GroupSummary.Clear()
        GridView2.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

        For i As Integer = 0 To GridView2.Columns.Count - 1
            GridView2.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub

    ''' <summary>
    ''' Same setup for the finished-unit grid. It runs once on load, because sbClear never rebinds
    ''' GridControl3.
    ''' </summary>
    Private Sub SettingGridview3()

        Dim item As DevExpress.XtraGrid.Views.Grid.GridView = GridControl3.FocusedView
        GridView3.OptionsFind.AlwaysVisible = False

        GridView3.ExpandAllGroups()


        GridView3.Columns("NO").Caption = "No."
        GridView3.Columns("MATERIAL").Caption = "Material"
        GridView3.Columns("MATERIAL_NAME").Caption = "Material Name"
        GridView3.Columns("MODEL").Caption = "Model"
        GridView3.Columns("PRODDATE").Caption = "Pruction Date"
        GridView3.Columns("BARCODE").Caption = "FG Barcode"
        GridView3.Columns("SYSDATE").Caption = "System Date"
        GridView3.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView3.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView3.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

        GridView3.GroupSummary.Clear()

        For i As Integer = 0 To GridView3.Columns.Count - 1
            GridView3.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

        GridView3.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Returns the form to its initial state for a new serial. It empties all entry fields and
    ''' status labels, rebinds fresh BOM and scan tables, and empties the gallery. It is also called
    ''' through PerformClick at the end of a completed unit.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click

        sbEnter.Enabled = True

        txtBarcode.Text = Nothing
        txtDate.Text = Nothing
        txtMaterial.Text = Nothing
        txtMaterialName.Text = Nothing
        lbCompQty.Text = Nothing
        lbComponentStatus.Text = Nothing
        lbComponentStatus.ForeColor = Color.Black
        lbComponentStatus.BackColor = Nothing
        txtType.Text = Nothing

        txtMODEL.Text = Nothing
        txtCode.Text = Nothing
        lbSN_Status.Text = Nothing
        lbSN_Status.ForeColor = Color.Black
        lbSN_Status.BackColor = Color.White

        cboSN.Text = Nothing

        ' Clearing the columns before unbinding lets the grid regenerate columns from the new
        ' table. BeginUpdate/EndUpdate in Try/Finally keeps the grid from repainting halfway, even
        ' if a step throws.
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try

        GridControl2.BeginUpdate()
        Try
            GridView2.Columns.Clear()
            GridControl2.DataSource = Nothing
        Finally
            GridControl2.EndUpdate()
        End Try

        ' The rebuilt BOM table has no rows, so GridView1.RowCount is 0 and txtBarcode_KeyPress
        ' ignores scans until a new serial loads a BOM.
        table1 = New DataTable
        table1.Columns.Add("CHECK", GetType(Boolean))
        table1.Columns.Add("ITEM_NO", GetType(String))
        table1.Columns.Add("COMPONENT", GetType(String))
        table1.Columns.Add("PULLCODE", GetType(String))
        table1.Columns.Add("COMP_QTY", GetType(Double))
        table1.Columns.Add("ACTUAL_QTY", GetType(Double))
        table1.Columns.Add("DIFF", GetType(String))
        table1.Columns.Add("CHKDUPLICATE", GetType(Boolean))

        GridControl1.DataSource = table1
        SettingGridview()

        table2 = New DataTable
        table2.Columns.Add("NO", GetType(Short))
        table2.Columns.Add("COMPONENT", GetType(String))
        table2.Columns.Add("PULLCODE", GetType(String))
        table2.Columns.Add("BARCODE", GetType(String))
        table2.Columns.Add("SYSDATE", GetType(DateTime))

        GridControl2.DataSource = table2
        SettingGridview2()

        ' Both groups and their items are removed, leaving the gallery empty until getIMAGE runs
        ' again.
        GalleryControl1.Gallery.Groups.Clear()
        GalleryControl1.Gallery.DestroyItems()

        ' Scanning is disabled and serial entry re-enabled, so the next input must be a serial.
        txtBarcode.Enabled = False
        cboSN.Enabled = True
        cboSN.Focus()

    End Sub

    ''' <summary>
    ''' Looks up a serial in TB_eDIS_PRODUCTION_ORDER_PLAN. It returns True and fills gStatus/gDate
    ''' when a row exists. With no row it returns False and resets both. If an exception occurs, the
    ''' Catch is empty and the function ends without a Return, so it yields False and leaves
    ''' gStatus/gDate as they were.
    ''' </summary>
    Private Function getProOrderPlan(ByVal serialno As String) As Boolean

        Try
            Dim cmd As SqlCommand
            Dim read As SqlDataReader
            Dim Comstr As String
            Dim Con As New System.Data.SqlClient.SqlConnection


            'Create Connection
            Con.ConnectionString = ConnectionString
            Con.Open()
            Comstr = "SELECT * FROM TB_eDIS_PRODUCTION_ORDER_PLAN  WHERE serialno= @serialno"
            cmd = New SqlCommand(Comstr, Con)
            ' A Nothing serial is sent as an empty string, so the query runs and simply finds no
            ' row.
            cmd.Parameters.AddWithValue("@serialno", If(serialno, ""))
            read = cmd.ExecuteReader

            ' Only the first row is read: the reader and connection are closed and the function
            ' returns from inside the loop.
            If read.HasRows = True Then
                While read.Read

                    gStatus = read("status_fgstock")
                    gDate = read("date_created")

                    read.Close()
                    Con.Close()
                    Return True
                End While
            Else
                gStatus = False
                gDate = Nothing


                read.Close()
                Con.Close()
                Return False
            End If
            read.Close()
            Con.Close()


        Catch EX As Exception

        End Try

    End Function

    ''' <summary>
    ''' On Enter, matches the scanned barcode to the first BOM row whose code appears inside it.
    ''' Duplicate rules and quantity limits are applied before the scan counts. After each scan the
    ''' DIFF column is totalled, and when it reaches zero the whole unit is saved, printed and
    ''' cleared.
    ''' </summary>
    Private Sub txtBarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarcode.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If txtBarcode.Text <> "" Then

                ' Scans are handled only when the BOM grid holds at least one row. With none,
                ' Enter does nothing.
                If GridView1.RowCount >= 1 Then
                    Dim matchCount As Short = 0

                    ' Rows are tried in the grid's current order, and the loop stops at the first
                    ' match. When two rows' codes both occur in one barcode, only the earlier row
                    ' receives the scan.
                    For i As Integer = 0 To GridView1.RowCount - 1

                        Dim checkSCANBARCODE As String
                        Dim component As String
                        Dim CheckDup As Boolean
                        Dim componentTemp As String

                        checkSCANBARCODE = txtBarcode.Text

                        component = GridView1.GetRowCellValue(i, "COMPONENT").ToString
                        Dim PULLCODE As String = GridView1.GetRowCellValue(i, "PULLCODE").ToString


                        ' The cell's value is turned into text and implicitly converted back to
                        ' Boolean, so the column must hold a True/False value for the conversion
                        ' to succeed.
                        CheckDup = GridView1.GetRowCellValue(i, "CHKDUPLICATE").ToString

                        ' A component with a pull code is recognized by that pull code; otherwise
                        ' its part number is the text looked for in the barcode.
                        If PULLCODE = "" Then
                            componentTemp = component
                        Else
                            componentTemp = PULLCODE
                        End If


                        Dim result As Boolean
                        ' This is a substring test, not equality. With componentTemp "AB12", a
                        ' scan of "X-AB12-0007" matches, while "AB1" alone does not.
                        result = checkSCANBARCODE.Contains(componentTemp)
                        If result = True Then
                            matchCount = matchCount + 1

                            ' For rows flagged for duplicate checking, a barcode is rejected first
                            ' if TB_eDIS_FGBARCODE_ITEM already holds it. It is then rejected if
                            ' it is already in this serial's scan log. Either case ends the
                            ' handler before any count changes.
                            If CheckDup = True Then

                                If get_CHKDUPLICATE(txtBarcode.Text) = True Then
                                    lbComponentStatus.ForeColor = Color.White
                                    lbComponentStatus.BackColor = Color.Red
                                    lbComponentStatus.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") + " " + txtBarcode.Text + " ไม่สามารถ Scan ได้ เนื่องจาก Barcode ซ้ำในระบบ!"
                                    txtBarcode.Text = Nothing
                                    txtBarcode.Focus()
                                    Return
                                End If

                                For j As Integer = 0 To GridView2.RowCount - 1

                                    Dim checkbarcode As String
                                    checkbarcode = GridView2.GetRowCellValue(j, "BARCODE").ToString
                                    If checkbarcode = txtBarcode.Text Then
                                        lbComponentStatus.ForeColor = Color.White
                                        lbComponentStatus.BackColor = Color.Red
                                        lbComponentStatus.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") + " " + txtBarcode.Text + " ไม่สามารถ Scan ได้ เนื่องจาก Barcode ซ้ำในตาราง!"
                                        txtBarcode.Text = Nothing
                                        txtBarcode.Focus()
                                        Return
                                    End If
                                Next
                            End If

                            ' Both values are read as text and converted implicitly, so "sumqty +
                            ' 1" is numeric addition. Example: COMP_QTY 3 and ACTUAL_QTY 1 give 2
                            ' < 3, so ACTUAL_QTY becomes 2 and DIFF becomes 1.
                            Dim qty As Integer = GridView1.GetRowCellValue(i, "COMP_QTY").ToString
                            Dim sumqty As String = GridView1.GetRowCellValue(i, "ACTUAL_QTY").ToString

                            ' A scan below the required quantity: the count goes up, the row stays
                            ' unchecked, and the barcode is logged.
                            If sumqty + 1 < qty Then
                                GridView1.SetRowCellValue(i, "ACTUAL_QTY", sumqty + 1)
                                GridView1.SetRowCellValue(i, "DIFF", qty - (sumqty + 1))
                                GridView1.UpdateCurrentRow()

                                Dim NewRow As DataRow
                                NewRow = table2.NewRow()
                                ' Log numbers run 1, 2, 3… from the row count before the add. They
                                ' become COMPONENTNO in the item inserts.
                                NewRow("NO") = GridView2.RowCount + 1
                                NewRow("COMPONENT") = component
                                NewRow("PULLCODE") = PULLCODE
                                NewRow("BARCODE") = txtBarcode.Text
                                NewRow("SYSDATE") = Date.Now
                                table2.Rows.Add(NewRow)

                                lbComponentStatus.Text = "OK"
                                lbComponentStatus.ForeColor = Color.White
                                lbComponentStatus.BackColor = Color.Green
                                GridView2.BestFitColumns()
                                lbTempBarcode.Text = Format(Date.Now, "HH:mm:ss") + "  " + txtBarcode.Text

                                txtBarcode.Text = Nothing
                                txtBarcode.Focus()

                            ElseIf sumqty + 1 = qty Then

                                ' The scan that reaches the required quantity exactly: the row is
                                ' ticked and DIFF becomes 0. Example: COMP_QTY 3 with ACTUAL_QTY 2
                                ' gives 3 = 3.
                                GridView1.SetRowCellValue(i, "CHECK", True)
                                GridView1.SetRowCellValue(i, "ACTUAL_QTY", sumqty + 1)
                                GridView1.SetRowCellValue(i, "DIFF", qty - (sumqty + 1))
                                GridView1.UpdateCurrentRow()

                                Dim NewRow As DataRow
                                NewRow = table2.NewRow()
                                NewRow("NO") = GridView2.RowCount + 1
                                NewRow("COMPONENT") = component
                                NewRow("PULLCODE") = PULLCODE
                                NewRow("BARCODE") = txtBarcode.Text
                                NewRow("SYSDATE") = Date.Now
                                table2.Rows.Add(NewRow)

                                lbComponentStatus.Text = "OK"
                                lbComponentStatus.ForeColor = Color.White
                                lbComponentStatus.BackColor = Color.Green
                                GridView2.BestFitColumns()
                                lbTempBarcode.Text = Format(Date.Now, "HH:mm:ss") + "  " + txtBarcode.Text

                                txtBarcode.Text = Nothing
                                txtBarcode.Focus()
                            Else
                                ' The row is already complete (for example, ACTUAL_QTY 3 of 3), so
                                ' the scan is refused and nothing is logged.
                                lbComponentStatus.Text = "ไม่มีสามารถ Scan ได้เนื่องจาก Component Qty เกิน!"
                                lbComponentStatus.ForeColor = Color.White
                                lbComponentStatus.BackColor = Color.Red
                                lbTempBarcode.Text = Format(Date.Now, "HH:mm:ss") + "  " + txtBarcode.Text

                                txtBarcode.Text = Nothing
                                txtBarcode.Focus()
                            End If
                            ' Leaving after the first matching row means one scan never adds to
                            ' two rows.
                            Exit For
                        Else
                            matchCount = matchCount + 0
                        End If
                    Next

                    ' For a Short, Nothing compares as 0, so this branch runs only when no row's
                    ' code occurred in the barcode.
                    If matchCount = Nothing Then
                        lbComponentStatus.ForeColor = Color.White
                        lbComponentStatus.BackColor = Color.Red
                        lbComponentStatus.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") + " " + txtBarcode.Text + "  Barcode Component ไม่ถูกต้อง!"
                        txtBarcode.Text = Nothing
                        txtBarcode.Focus()
                    Else

                    End If
                    ' DIFF starts at COMP_QTY and falls by one per accepted scan, never below
                    ' zero, because over-quantity scans are refused. The total is therefore zero
                    ' only when every row is complete. Example: two rows at DIFF 0 and 1 total 1,
                    ' so the unit is not saved yet.
                    Dim diffTotal As Short = 0
                    For i As Integer = 0 To GridView1.RowCount - 1
                        Dim rowDiff As Short = GridView1.GetRowCellValue(i, "DIFF").ToString
                        diffTotal += rowDiff
                    Next

                    ' Completion writes, in order: the plan row flagged as stocked, an FG stock
                    ' row, the serial marked used, a barcode header and one item row per logged
                    ' scan. The label is then printed. Each value typed or loaded into the form
                    ' goes through SqlText because these statements are built by concatenation.
                    If diffTotal = Nothing Then
                        '--- Update Serial Production Order
                        cmdSQLExecute("UPDATE TB_eDIS_PRODUCTION_ORDER_PLAN SET status_fgstock=1 WHERE serialno='" & SqlText(cboSN.Text) & "'")

                        '--- Insert Lot Barcode FG Stock
                        cmdSQLExecute("insert into TB_eDIS_FGSTOCK (model,partno,partname,partcode,serialno,date_created,parttype) VALUES ('" & SqlText(txtMODEL.Text) & "','" & SqlText(txtMaterial.Text) & "','" & SqlText(txtMaterialName.Text) & "','" & SqlText(txtCode.Text) & "','" & SqlText(cboSN.Text) & "',GETDATE(),'" & SqlText(txtType.Text) & "')")

                        '--- Update Status Use
                        cmdSQLExecute("UPDATE TB_eDIS_FG_SERIAL SET status_use=1,date_use=GETDATE() WHERE serialno='" & SqlText(cboSN.Text) & "'")

                        ' txtDate holds gDate as "dd.MM.yyyy HH:mm:ss". Here it is converted back
                        ' to a Date, so the header can store it as yyyy-MM-dd.
                        Dim prodDate As Date = txtDate.Text
                        '---  Insert Barcode Header
                        cmdSQLExecute("INSERT INTO TB_eDIS_FGBARCODE_HEADER(SERIALNO,PARTNO,PARTNAME,PROD_DATE,SYSUSER,SYSDATE) VALUES('" & SqlText(cboSN.Text) & "','" & SqlText(txtMaterial.Text) & "','" & SqlText(txtMaterialName.Text) & "','" & Format(prodDate, "yyyy-MM-dd") & "','" & SqlText(userLogIn) & "',GETDATE())")

                        '--- Insert Barcode Item
                        For i As Integer = 0 To GridView2.RowCount - 1
                            ' Each log row is read from the grid and its DateTime is reformatted
                            ' to yyyy-MM-dd HH:mm:ss. This keeps the scan time of every component
                            ' rather than the save time.
                            Dim NO As Integer = GridView2.GetRowCellValue(i, "NO").ToString
                            Dim COMPONENT As String = GridView2.GetRowCellValue(i, "COMPONENT").ToString
                            Dim BARCODE As String = GridView2.GetRowCellValue(i, "BARCODE").ToString
                            Dim SYSDATE As DateTime = GridView2.GetRowCellValue(i, "SYSDATE").ToString
                            Dim PULLCODE As String = GridView2.GetRowCellValue(i, "PULLCODE").ToString
                            cmdSQLExecute("INSERT INTO TB_eDIS_FGBARCODE_ITEM(SERIALNO,COMPONENTNO,COMPONENT,COMPONENT_BARCODE,COMPONENT_CHKDATE,SYSUSER,SYSDATE,PULLCODE) VALUES('" & SqlText(cboSN.Text) & "','" & NO & "','" & SqlText(COMPONENT) & "','" & SqlText(BARCODE) & "','" & Format(SYSDATE, "yyyy-MM-dd HH:mm:ss") & "','" & SqlText(userLogIn) & "',GETDATE(),'" & SqlText(PULLCODE) & "')")
                        Next

                        '--- INCLUDE PRINT CODE
                        PRINT_FGBARCODE50x25(txtMaterial.Text, cboSN.Text)

                        ' After the label is printed, the unit is added to the session list with
                        ' the serial as its FG barcode.
                        Dim NewRow As DataRow
                        NewRow = table3.NewRow()
                        NewRow("NO") = GridView3.RowCount + 1
                        NewRow("MATERIAL") = txtMaterial.Text
                        NewRow("MATERIAL_NAME") = txtMaterialName.Text
                        NewRow("MODEL") = txtMODEL.Text
                        NewRow("PRODDATE") = txtDate.Text
                        NewRow("BARCODE") = cboSN.Text
                        NewRow("SYSDATE") = Date.Now
                        table3.Rows.Add(NewRow)

                        GridControl3.DataSource = table3
                        GridView3.BestFitColumns()
                        ' Sorting NO descending puts the most recently finished unit at the top of
                        ' GridView3.
                        GridView3.Columns("NO").SortOrder = DevExpress.Data.ColumnSortOrder.Descending


                        lbSN_Status.Text = "Print FG : " & cboSN.Text & " เรียบร้อย!"
                        lbSN_Status.BackColor = Color.Green
                        lbSN_Status.ForeColor = Color.White

                        ' Clearing through the button reuses sbClear's full reset, leaving the
                        ' form ready for the next serial with cboSN focused.
                        sbClear.PerformClick()
                        cboSN.Text = Nothing
                        cboSN.Focus()
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colors only the DIFF cell: green when the row's remaining quantity is zero, salmon
    ''' otherwise. The DIFF text is read for every cell but used only for that column.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim view As GridView = CType(sender, GridView)
        Dim DIFF As Short = view.GetRowCellDisplayText(e.RowHandle, view.Columns("DIFF")).ToString()

        If e.Column.FieldName = "DIFF" Then
            If DIFF = 0 Then
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Green
            Else
                e.Appearance.ForeColor = Color.Black
                e.Appearance.BackColor = Color.Salmon
            End If

        End If
    End Sub

    ''' <summary>
    ''' Accepts a serial: it must be in the production plan and not yet stocked. Its master part is
    ''' then found by prefix, after which the BOM and images are loaded and the form switches to
    ''' component scanning. It does nothing when frmMain's connect button reads "Offline".
    ''' </summary>
    Private Sub sbEnter_Click(sender As Object, e As EventArgs) Handles sbEnter.Click

        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub
        End If
        ' getProOrderPlan must run first, because the gStatus check below and the production date
        ' shown later both come from the fields it sets.
        If getProOrderPlan(cboSN.Text) = False Then
            lbSN_Status.ForeColor = Color.White
            lbSN_Status.BackColor = Color.Red
            lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " ยังไม่ได้ทำการสั่งผลิต"
            cboSN.Text = Nothing
            cboSN.Focus()
            Exit Sub
        End If
        ' A planned serial already flagged status_fgstock is refused, so one unit cannot be
        ' stocked twice.
        If gStatus = True Then
            lbSN_Status.ForeColor = Color.White
            lbSN_Status.BackColor = Color.Red
            lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " รับเข้า Stock เรียบร้อย"
            cboSN.Text = Nothing
            cboSN.Focus()
            Exit Sub
        End If
        Dim CodeTemp As String
        Dim Code As String

        ' The part code is a prefix of the serial of 4 to 8 characters, tried shortest first, and
        ' the first hit wins. Example: serial "ABCD12345" tries "ABCD", "ABCD1", … "ABCD1234". If
        ' the serial is shorter than i, Mid returns the whole serial.
        For i As Integer = 4 To 8

            Code = Mid(cboSN.Text, 1, i)

            If getMaster(Code) = True Then
                lbSN_Status.ForeColor = Color.White
                lbSN_Status.BackColor = Color.Green
                lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " เริ่มตรวจสอบประกอบชิ้นงาน!"
                CodeTemp = Code


                ' These values come from the fields getMaster just filled for the matching prefix.
                txtMaterial.Text = partno
                txtMaterialName.Text = detail
                txtMODEL.Text = model
                txtCode.Text = CodeTemp
                txtType.Text = parttype

                txtDate.Text = Format(gDate, "dd.MM.yyyy HH:mm:ss")


                ' Binding a new table replaces the grid's source. SettingGridview runs afterwards
                ' to set captions on the regenerated columns.
                GridControl1.DataSource = GetMATERIAL(partno)

                ' Images are loaded only when the BOM has rows; otherwise the gallery keeps its
                ' previous state.
                If GridView1.RowCount > 0 Then

                    getIMAGE(GridView1.RowCount, txtMaterial.Text)
                End If


                SettingGridview()

                GridView1.BestFitColumns()
                ' Serial entry is locked while its components are scanned; sbClear unlocks it.
                cboSN.Enabled = False
                txtBarcode.Enabled = True

                txtBarcode.Focus()
                Exit For
            Else
                CodeTemp = ""

            End If
        Next
        ' CodeTemp is "" only when no prefix from 4 to 8 characters matched a master part code.
        ' The serial is then cleared for re-entry.
        If CodeTemp = "" Then
            lbSN_Status.ForeColor = Color.White
            lbSN_Status.BackColor = Color.Green
            lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " ไม่มี partcode นี้ในระบบ!!"
            cboSN.Enabled = True
            txtBarcode.Text = Nothing
            txtBarcode.Enabled = False
            cboSN.Text = Nothing
            cboSN.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the gallery with one picture for the finished part and one per BOM row. Pictures
    ''' come from files named after the part or component. A file that cannot be loaded leaves an
    ''' item with no image, not an error.
    ''' </summary>
    Private Function getIMAGE(ByVal Item As Short, MATERIAL As String)

        GalleryControl1.Gallery.Groups.Clear()
        GalleryControl1.Gallery.DestroyItems()

        ' VB array bounds are inclusive, so Item + 1 slots are allocated. Example: 3 BOM rows give
        ' images(0..3), where slot 0 is the FG and slots 1–3 are rows 0–2.
        Dim images(Item) As Image

        Dim ComponentTemp As String = MATERIAL
        Dim ComponentName As String = ""
        ' The setting is joined directly to the name, so it must end with a path separator for the
        ' file name to resolve.
        Dim ImageLink As String = My.Settings.ImagePath

        For i As Integer = 0 To Item
            ' Slot 0 is the finished part, named by MATERIAL. The others are offset by one into
            ' the grid rows.
            If i = 0 Then
                Try
                    images(i) = Image.FromFile(ImageLink & ComponentTemp & ".jpg")
                Catch ex As Exception
                    images(i) = Nothing
                End Try
            Else
                Try
                    ComponentName = GridView1.GetRowCellValue(i - 1, "COMPONENT").ToString
                    images(i) = Image.FromFile(ImageLink & ComponentName & ".jpg")
                Catch ex As Exception
                    images(i) = Nothing
                End Try
            End If
        Next

        GalleryControl1.Gallery.ItemImageLayout = DevExpress.Utils.Drawing.ImageLayoutMode.Stretch
        GalleryControl1.Gallery.ImageSize = New System.Drawing.Size(120, 90)
        GalleryControl1.Gallery.ShowItemText = True
        Dim groupProducts As New GalleryItemGroup()
        groupProducts.Caption = "FG"
        GalleryControl1.Gallery.Groups.Add(groupProducts)

        Dim groupComponents As New GalleryItemGroup()
        groupComponents.Caption = "Component"
        GalleryControl1.Gallery.Groups.Add(groupComponents)
        ' Captions are the part and component names, which GalleryControl1_Gallery_ItemDoubleClick
        ' uses to find the same image files again.
        groupProducts.Items.Add(New GalleryItem(images(0), txtMaterial.Text, String.Empty))

        For i As Integer = 1 To Item
            Dim COMPONENT As String = GridView1.GetRowCellValue(i - 1, "COMPONENT").ToString
            groupComponents.Items.Add(New GalleryItem(images(i), COMPONENT, String.Empty))

        Next

    End Function

    ''' <summary>
    ''' Forwards Enter to sbEnter, the same way cboSN_KeyPress does.
    ''' </summary>
    Private Sub txtSERIAL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) Then

            sbEnter.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Looks up a part code in TB_eDIS_MASTER and copies the first row's fields into the form
    ''' fields. When no row exists, the fields are set to Nothing and it returns False. After an
    ''' exception it returns False and leaves the fields unchanged.
    ''' </summary>
    Private Function getMaster(ByVal partcode As String) As Boolean

        Try
            Dim cmd As SqlCommand
            Dim read As SqlDataReader
            Dim Comstr As String
            Dim Con As New System.Data.SqlClient.SqlConnection


            'Create Connection
            Con.ConnectionString = ConnectionString
            Con.Open()
            Comstr = "SELECT * FROM TB_eDIS_MASTER  WHERE partcode= @partcode"
            cmd = New SqlCommand(Comstr, Con)
            cmd.Parameters.AddWithValue("@partcode", If(partcode, ""))
            read = cmd.ExecuteReader

            If read.HasRows = True Then
                While read.Read

                    model = read("model").ToString
                    partno = read("partno").ToString
                    detail = read("detail").ToString
                    Codepart = read("partcode").ToString
                    parttype = read("parttype").ToString

                    read.Close()
                    Con.Close()
                    Return True
                End While
            Else
                model = Nothing
                partno = Nothing
                detail = Nothing
                Codepart = Nothing
                parttype = Nothing

                read.Close()
                Con.Close()
                Return False
            End If
            read.Close()
            Con.Close()


        Catch EX As Exception

        End Try

    End Function

    ''' <summary>
    ''' Builds a BOM table for a finished part, using the same columns as table1. Each row starts
    ''' with ACTUAL_QTY 0 and DIFF equal to the required quantity, so a row is complete once DIFF
    ''' reaches zero.
    ''' </summary>
    Private Function GetMATERIAL(ByVal MATERIAL As String) As DataTable

        ' These locals shadow the form fields of the same name. The returned table is a separate
        ' object, and the field table1 is not the grid's source afterwards.
        Dim AdddsPubs1 As New DataSet("AddPubs1")
        Dim table1 As DataTable = AdddsPubs1.Tables("GRIDVIEW1")
        table1 = New DataTable

        table1.Columns.Add("CHECK", GetType(Boolean))
        table1.Columns.Add("ITEM_NO", GetType(Short))
        table1.Columns.Add("COMPONENT", GetType(String))
        table1.Columns.Add("PULLCODE", GetType(String))
        table1.Columns.Add("COMP_QTY", GetType(Double))
        table1.Columns.Add("ACTUAL_QTY", GetType(Double))
        table1.Columns.Add("DIFF", GetType(String))
        table1.Columns.Add("CHKDUPLICATE", GetType(Boolean))

        Dim conn As SqlConnection = New SqlConnection(ConnectionString)
        conn.Open()
        ' The left join keeps BOM lines that have no component master row. Their pull code is
        ' DBNull, which becomes "" below, so scans match on the component number instead.
        Dim Adap1 As SqlDataAdapter = New SqlDataAdapter("SELECT A.part_fg,A.part_component,A.qty,B.partname,B.pullcode,A.chkdup FROM TB_eDIS_BOMLIST A
  LEFT OUTER JOIN TB_eDIS_MASTER_COMPONENT B ON (A.part_component = B.partno) WHERE  A.part_fg=@material ORDER BY A.part_component ASC", conn)
        Adap1.SelectCommand.Parameters.AddWithValue("@material", If(MATERIAL, ""))
        Dim ds As DataSet = New DataSet("Pubs")
        Adap1.FillSchema(ds, SchemaType.Source, "TB_SEQ")
        Adap1.Fill(ds, "TB_SEQ")
        conn.Close()

        Dim TableNext As DataTable = ds.Tables("TB_SEQ")
        Dim dataRow As DataRow

        Dim ITEM_NO As Integer = 0
        For Each dataRow In TableNext.Rows
            ITEM_NO += 1

            ' Example: a line with qty 2 becomes CHECK False, the next ITEM_NO, the trimmed
            ' component, COMP_QTY 2, ACTUAL_QTY 0 and DIFF "2". The chkdup value is copied as
            ' stored.
            table1.Rows.Add(New Object() {0, ITEM_NO, dataRow("part_component").ToString.Trim, dataRow("pullcode").ToString.Trim, CDbl(dataRow("qty").ToString), 0, CDbl(dataRow("qty").ToString), dataRow("chkdup")})
        Next

        Return table1

    End Function

    ''' <summary>
    ''' Turns the scan box salmon whenever it loses focus.
    ''' </summary>
    Private Sub txtBarcode_LostFocus(sender As Object, e As EventArgs) Handles txtBarcode.LostFocus
        txtBarcode.BackColor = Color.Salmon

    End Sub

    ''' <summary>
    ''' Picking another part clears the serial and its list. Moving focus to cboSN raises
    ''' cboSN_GotFocus, which reloads serials for the new part before ItemIndex 0 selects the first.
    ''' </summary>
    Private Sub cboPart_EditValueChanged(sender As Object, e As EventArgs) Handles cboPart.EditValueChanged
        cboSN.Text = ""
        cboSN.Properties.DataSource = Nothing
        cboSN.Focus()
        cboSN.ItemIndex = 0
    End Sub

    ''' <summary>
    ''' Checks whether a component barcode was already saved to TB_eDIS_FGBARCODE_ITEM.
    ''' ExecuteScalar returns the first column of the first matching row, converted to Boolean. With
    ''' no row it returns Nothing, which converts to False. Any exception is shown, and the function
    ''' then returns False.
    ''' </summary>
    Private Function get_CHKDUPLICATE(ByVal COMPONENT_BARCODE As String) As Boolean

        Try

            Dim str As String = "SELECT * FROM TB_eDIS_FGBARCODE_ITEM WHERE COMPONENT_BARCODE=@barcode"
            '  Connection String. 
            Using myConnection As New SqlConnection(ConnectionString)
                Dim myCommand As New SqlCommand, result As Boolean
                ' Create the SqlCommand object.
                myCommand.Connection = myConnection
                myCommand.CommandText = str
                myCommand.Parameters.AddWithValue("@barcode", If(COMPONENT_BARCODE, ""))
                myConnection.Open()
                ' Obtain the result. 
                result = Convert.ToBoolean(myCommand.ExecuteScalar)
                myConnection.Close()
                Return result
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Same reset as cboPart_EditValueChanged, triggered by Enter.
    ''' </summary>
    Private Sub cboPart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboPart.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            cboSN.Text = ""
            cboSN.Properties.DataSource = Nothing
            cboSN.Focus()
            cboSN.ItemIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Writes printer command text for a 60 mm by 35 mm label to C:\PRINT\CODE.TXT. It then runs
    ''' C:\PRINT\PRINT.BAT hidden and blocks until the batch file exits. Part number and barcode are
    ''' upper-cased before printing.
    ''' </summary>
    Private Function PRINT_FGBARCODE60x35(ByVal xPart As String, ByVal xFGBarcode As String)

        Thread.Sleep(200)
        Dim PartnoTemp As String = xPart.ToUpper
        Dim FGBarcodeTemp As String = xFGBarcode.ToUpper

        Dim NewFile As String
        ' The folder is created if missing. The command file is deleted and recreated empty, so
        ' the append writer below starts from an empty file each time.
        Dim mydir As String = "C:\PRINT\"
        If Not Directory.Exists(mydir) Then
            Directory.CreateDirectory(mydir)
        End If

        NewFile = (mydir & "CODE.TXT")

        If File.Exists(NewFile) = True Then
            File.Delete(NewFile)
        End If

        Dim fs As FileStream = Nothing

        If (Not File.Exists(NewFile)) Then
            fs = File.Create(NewFile)

            Using (fs)
                '' add any info for file in here (optional)
            End Using
        End If

        ' Label size and pitch are 35 mm; the text and EAN128 barcode positions are in printer
        ' dots and rotated 180 degrees.
        Dim SIZErOLL As String = "<xpml><page quantity='0' pitch='35.0 mm'></xpml>SIZE 60 mm, 35 mm"
        Dim DIRECTION As String = "DIRECTION 0,0"
        Dim REFERENCE As String = "REFERENCE 0,0"
        Dim OFFSET As String = "OFFSET 0 mm"
        Dim SET_PEEL As String = "SET PEEL OFF"
        Dim SET_CUTTER As String = "SET CUTTER OFF"
        Dim SET_PARTIAL_CUTTER As String = "SET PARTIAL_CUTTER OFF"
        Dim SET_TEAR As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='35.0 mm'></xpml>SET TEAR ON"
        Dim CLS As String = "CLS"
        Dim CODEPAGE As String = "CODEPAGE 1254"
        Dim TEXT_PARTNO As String = "TEXT 374,220,""1"",180,2,2,""" & PartnoTemp & """"
        Dim BARCODE As String = "BARCODE 399,191,""EAN128"",83,0,180,2,4,""" & FGBarcodeTemp & """"
        Dim TEXT_BARCODE As String = "TEXT 347,99,""3"",180,1,1,""" & FGBarcodeTemp & """"

        Dim PRINT As String = "PRINT 1,1"
        Dim ENDPRINT As String = "<xpml></page></xpml><xpml><end/></xpml>"

        ' The lines are written in a fixed order: setup commands, then CLS, the part text, the
        ' barcode and its text, and finally PRINT.
        Using sw As StreamWriter = New StreamWriter(NewFile, True)

            sw.WriteLine(SIZErOLL)
            sw.WriteLine(DIRECTION)
            sw.WriteLine(REFERENCE)
            sw.WriteLine(OFFSET)
            sw.WriteLine(SET_PEEL)
            sw.WriteLine(SET_CUTTER)
            sw.WriteLine(SET_PARTIAL_CUTTER)
            sw.WriteLine(SET_TEAR)
            sw.WriteLine(CLS)
            sw.WriteLine(CODEPAGE)
            sw.WriteLine(TEXT_PARTNO)
            sw.WriteLine(BARCODE)
            sw.WriteLine(TEXT_BARCODE)

            sw.WriteLine(PRINT)
            sw.WriteLine(ENDPRINT)

        End Using

        '--- Make Sure you have a folder in C: called PRINT and your code label  text file is called Print.bat
        Dim processStartInfo As New ProcessStartInfo("C:\PRINT\PRINT.BAT")
        ' WaitForExit holds the UI thread until the batch file finishes, so the next scan is not
        ' taken while a label is being sent.
        processStartInfo.WindowStyle = ProcessWindowStyle.Hidden

        Dim process As New Process
        process.StartInfo = processStartInfo
        process.Start()
        process.WaitForExit()
    End Function
    ''' <summary>
    ''' Same steps as PRINT_FGBARCODE60x35 for a 50 mm by 25 mm label with its own coordinates. This
    ''' size is the one called when a unit is completed.
    ''' </summary>
    Private Function PRINT_FGBARCODE50x25(ByVal xPart As String, ByVal xFGBarcode As String)

        Thread.Sleep(200)
        Dim PartnoTemp As String = xPart.ToUpper
        Dim FGBarcodeTemp As String = xFGBarcode.ToUpper

        Dim NewFile As String
        Dim mydir As String = "C:\PRINT\"
        If Not Directory.Exists(mydir) Then
            Directory.CreateDirectory(mydir)
        End If

        NewFile = (mydir & "CODE.TXT")

        If File.Exists(NewFile) = True Then
            File.Delete(NewFile)
        End If

        Dim fs As FileStream = Nothing

        If (Not File.Exists(NewFile)) Then
            fs = File.Create(NewFile)

            Using (fs)
                '' add any info for file in here (optional)
            End Using
        End If

        ' Pitch 25 mm matches the label height; the positions are smaller than in the 60×35 layout
        ' to fit the narrower label.
        Dim SIZErOLL As String = "<xpml><page quantity='0' pitch='25.0 mm'></xpml>SIZE 50 mm, 25 mm"
        Dim DIRECTION As String = "DIRECTION 0,0"
        Dim REFERENCE As String = "REFERENCE 0,0"
        Dim OFFSET As String = "OFFSET 0 mm"
        Dim SET_PEEL As String = "SET PEEL OFF"
        Dim SET_CUTTER As String = "SET CUTTER OFF"
        Dim SET_PARTIAL_CUTTER As String = "SET PARTIAL_CUTTER OFF"
        Dim SET_TEAR As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='25.0 mm'></xpml>SET TEAR ON"
        Dim CLS As String = "CLS"
        Dim CODEPAGE As String = "CODEPAGE 1254"
        Dim TEXT_PARTNO As String = "TEXT 279,170,""1"",180,2,2,""" & PartnoTemp & """"
        Dim BARCODE As String = "BARCODE 351,141,""EAN128"",83,0,180,2,4,""" & FGBarcodeTemp & """"
        Dim TEXT_BARCODE As String = "TEXT 300,49,""3"",180,1,1,""" & FGBarcodeTemp & """"

        Dim PRINT As String = "PRINT 1,1"
        Dim ENDPRINT As String = "<xpml></page></xpml><xpml><end/></xpml>"

        Using sw As StreamWriter = New StreamWriter(NewFile, True)

            sw.WriteLine(SIZErOLL)
            sw.WriteLine(DIRECTION)
            sw.WriteLine(REFERENCE)
            sw.WriteLine(OFFSET)
            sw.WriteLine(SET_PEEL)
            sw.WriteLine(SET_CUTTER)
            sw.WriteLine(SET_PARTIAL_CUTTER)
            sw.WriteLine(SET_TEAR)
            sw.WriteLine(CLS)
            sw.WriteLine(CODEPAGE)
            sw.WriteLine(TEXT_PARTNO)
            sw.WriteLine(BARCODE)
            sw.WriteLine(TEXT_BARCODE)

            sw.WriteLine(PRINT)
            sw.WriteLine(ENDPRINT)

        End Using

        '--- Make Sure you have a folder in C: called PRINT and your code label  text file is called Print.bat
        Dim processStartInfo As New ProcessStartInfo("C:\PRINT\PRINT.BAT")
        processStartInfo.WindowStyle = ProcessWindowStyle.Hidden

        Dim process As New Process
        process.StartInfo = processStartInfo
        process.Start()
        process.WaitForExit()
    End Function

    ''' <summary>
    ''' Opens the full image file of a double-clicked gallery item in the default viewer. The file
    ''' path is rebuilt from the item caption, the same way getIMAGE loaded it.
    ''' </summary>
    Private Sub GalleryControl1_Gallery_ItemDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.GalleryItemClickEventArgs) Handles GalleryControl1.Gallery.ItemDoubleClick
        Try
            Dim strImageName As String = e.Item.Caption
            Dim strImagePath As String = My.Settings.ImagePath
            Dim strImage As String = strImagePath & strImageName & ".jpg"

            If File.Exists(strImage) Then
                Process.Start(strImage)
            Else
                MsgBox("File Does Not Exist")
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each time the part box gets focus, its list is reloaded with CONSOLE master parts ordered by
    ''' part number. The part number is both the shown and the stored value.
    ''' </summary>
    Private Sub cboPart_GotFocus(sender As Object, e As EventArgs) Handles cboPart.GotFocus
        Try
            Dim conn As SqlConnection = New SqlConnection(ConnectionString)
            conn.Open()

            Dim ad As SqlDataAdapter = New SqlDataAdapter("SELECT model as 'Model',partno as 'PartNo',detail as 'Name',parttype as 'Type',partcode as 'Code' FROM TB_eDIS_MASTER WHERE parttype='CONSOLE'  Order by partno asc", conn)
            Dim DS As DataSet = New DataSet
            ad.Fill(DS, "Material Code")
            cboPart.Properties.DataSource = DS.Tables("Material Code").DefaultView
            cboPart.Properties.DisplayMember = "PartNo"
            cboPart.Properties.NullText = ""
            cboPart.Properties.ValueMember = "PartNo"

            conn.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the serial box gets focus, its list is reloaded with planned serials for the
    ''' selected part and the chosen date that are not yet stocked. A serial finished in this
    ''' session therefore drops out on the next reload.
    ''' </summary>
    Private Sub cboSN_GotFocus(sender As Object, e As EventArgs) Handles cboSN.GotFocus
        Try
            Dim conn As SqlConnection = New SqlConnection(ConnectionString)
            conn.Open()

            ' Plan dates are compared as yyyy-MM-dd text, because style 120 converts date_created
            ' to that form. Any time of day is ignored.
            Dim ad As SqlDataAdapter = New SqlDataAdapter("SELECT partno as 'PartNo',model as 'Model',serialno as 'SerialNo' FROM TB_eDIS_PRODUCTION_ORDER_PLAN WHERE  CONVERT (VARCHAR(10), date_created,120) = '" & Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' and partno=@partno and parttype='CONSOLE' and status_fgstock=0 Order by SerialNo ASC", conn)
            ad.SelectCommand.Parameters.AddWithValue("@partno", If(cboPart.Text, ""))
            Dim DS As DataSet = New DataSet
            ad.Fill(DS, "TB_eDIS_PRODUCTION_ORDER_PLAN")
            cboSN.Properties.DataSource = DS.Tables("TB_eDIS_PRODUCTION_ORDER_PLAN").DefaultView
            cboSN.Properties.DisplayMember = "SerialNo"
            cboSN.Properties.NullText = ""
            cboSN.Properties.ValueMember = "SerialNo"

            conn.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the serial box submits it through sbEnter, the same path as clicking the button.
    ''' </summary>
    Private Sub cboSN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboSN.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            sbEnter.PerformClick()
        End If
    End Sub
End Class
