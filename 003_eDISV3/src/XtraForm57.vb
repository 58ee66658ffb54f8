' Runs a scan station that checks each component of a finished unit by barcode before it records
' the unit. The operator picks a part and a planned serial number. The Enter button checks the
' serial against the production plan, finds its master record by serial prefix, and loads the bill
' of materials into GridView1 with pictures in the gallery. Each component scan is matched against
' that list, counted toward the required quantity and logged in GridView2. When every line's
' remaining quantity is zero, a header and one item row per logged scan go to the database, and
' the unit joins the history in GridView3.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.IO
Imports System.Globalization
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars.Ribbon

''' <summary>
''' Holds one scan session in three in-memory tables: a component checklist, the accepted component
''' scans, and the units completed since the form opened. The lookups store their results in form
''' fields such as gStatus, gDate, model and partno. sbEnter_Click reads those fields right after
''' each call, so each call and its reads must stay in that order.
''' </summary>
Public Class XtraForm57
    ''' <summary>
    ''' This field is assigned twice in the constructor, so after construction it refers to the
    ''' helper built for GridView2.
    ''' </summary>
    Private _CellColorHelper As CellColorHelper
    Private xx As Integer = 0
    Private PartList As String
    ''' <summary>
    ''' These DataSets start empty, so Tables(...) returns Nothing. The three table fields hold
    ''' Nothing until the Load handler assigns real tables.
    ''' </summary>
    Private AdddsPubs1 As New System.Data.DataSet("AddPubs1")
    Private table1 As System.Data.DataTable = AdddsPubs1.Tables("GRIDVIEW1")
    Private AdddsPubs2 As New System.Data.DataSet("AddPubs2")
    Private table2 As System.Data.DataTable = AdddsPubs2.Tables("GRIDVIEW2")
    Private AdddsPubs3 As New System.Data.DataSet("AddPubs3")
    Private table3 As System.Data.DataTable = AdddsPubs3.Tables("GRIDVIEW3")

    Public Sub New()
        InitializeComponent()
        _CellColorHelper = New CellColorHelper(GridView1)
        _CellColorHelper = New CellColorHelper(GridView2)
    End Sub

    ''' <summary>
    ''' Applies the main form's grid display switches, sets the plan date and builds the three empty
    ''' tables with their captions. It leaves only the serial box ready for input; the barcode box
    ''' stays disabled until a serial is accepted.
    ''' </summary>
    Private Sub XtraForm57_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.WindowState = FormWindowState.Maximized


            ' The three blocks below copy the state of the main form's check items onto all three
            ' views when this form loads.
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

            DateEdit1.EditValue = Date.Now
            Me.DateEdit1.Properties.Mask.Culture = New System.Globalization.CultureInfo("en-US")
            DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
            DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True


            ' The server's date replaces the local one just set. The date that filters planned
            ' serials in cboSN_GotFocus therefore follows the database server's clock, not this
            ' PC's.
            Dim d As Date = Connect.DateServer()
            DateEdit1.EditValue = Format(d, "yyyy-MM-dd")

            ' These column names must match those in GetMATERIAL and sbClear_Click. The grid is
            ' rebound among these tables, and SettingGridview looks its columns up by field name.
            table1 = New System.Data.DataTable()
            table1.Columns.Add("CHECK", GetType(System.Boolean))
            table1.Columns.Add("ITEM_NO", GetType(System.Int16))
            table1.Columns.Add("COMPONENT", GetType(System.String))
            table1.Columns.Add("PULLCODE", GetType(System.String))
            table1.Columns.Add("COMP_QTY", GetType(System.Double))

            table1.Columns.Add("ACTUAL_QTY", GetType(System.Double))
            table1.Columns.Add("DIFF", GetType(System.String))
            table1.Columns.Add("CHKDUPLICATE", GetType(System.Boolean))


            ' SettingGridview looks columns up by these field names, so the table is bound before
            ' that call.
            GridControl1.DataSource = table1
            GridView1.Appearance.Row.Font = New Font("Tahoma", CSng(15))
            GridView1.Appearance.HeaderPanel.Font = New Font("Tahoma", CSng(15))
            GridView1.Appearance.FooterPanel.Font = New Font("Tahoma", CSng(15))
            GridView1.Appearance.GroupFooter.Font = New Font("Tahoma", CSng(15))
            Call SettingGridview()


            ' Collects one row per accepted component scan. These rows become the item records
            ' written when the unit completes.
            table2 = New System.Data.DataTable()
            table2.Columns.Add("NO", GetType(System.Int16))
            table2.Columns.Add("COMPONENT", GetType(System.String))
            table2.Columns.Add("PULLCODE", GetType(System.String))
            table2.Columns.Add("BARCODE", GetType(System.String))
            table2.Columns.Add("SYSDATE", GetType(System.DateTime))
            GridControl2.DataSource = table2
            GridView2.Appearance.Row.Font = New Font("Tahoma", CSng(15))
            GridView2.Appearance.HeaderPanel.Font = New Font("Tahoma", CSng(15))
            GridView2.Appearance.FooterPanel.Font = New Font("Tahoma", CSng(15))
            GridView2.Appearance.GroupFooter.Font = New Font("Tahoma", CSng(15))
            Call SettingGridview2()

            ' This is the completed-unit history. It is built only here, so its rows last until
            ' the form closes.
            table3 = New System.Data.DataTable()
            table3.Columns.Add("NO", GetType(System.Int16))
            table3.Columns.Add("MATERIAL", GetType(System.String))
            table3.Columns.Add("MATERIAL_NAME", GetType(System.String))
            table3.Columns.Add("MODEL", GetType(System.String))
            table3.Columns.Add("PRODDATE", GetType(System.String))
            table3.Columns.Add("BARCODE", GetType(System.String))

            table3.Columns.Add("SYSDATE", GetType(System.DateTime))
            GridControl3.DataSource = table3
            Call SettingGridview3()

            ' With focus and selection highlighting turned off, the only visual cues are the
            ' colours from the RowCellStyle handler and the status labels.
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



            ' ตั้งค่า Gallery
            GalleryControl1.Gallery.ItemImageLayout = DevExpress.Utils.Drawing.ImageLayoutMode.ZoomInside
            GalleryControl1.Gallery.ImageSize = New Size(120, 90)  ' ขนาดภาพ
            GalleryControl1.Gallery.ShowItemText = True

            ' These groups only fill the gallery until a serial is accepted; getIMAGE then clears
            ' it and builds its own FG and Component groups.
            Dim group As New DevExpress.XtraBars.Ribbon.GalleryItemGroup()
            Dim group2 As New DevExpress.XtraBars.Ribbon.GalleryItemGroup()

            ' ตั้งค่าชื่อของกลุ่ม
            group.Caption = "FG"
            GalleryControl1.Gallery.Groups.Add(group)
            group2.Caption = "COMPONENT"
            GalleryControl1.Gallery.Groups.Add(group2)

            ' Scanning stays locked until sbEnter_Click accepts a serial and enables the barcode
            ' box.
            txtBarcode.Enabled = False
            cboSN.Focus()


            ' Set Language
            Language._englishInput = Language.GetInputLanguageByName("english") ' Convert to English

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sets the captions, a Count summary on the first column and checked-list filter popups for
    ''' GridView1. Every field name used here must exist in the bound table, because Columns(name)
    ''' gives Nothing for a missing column and setting its Caption then throws.
    ''' </summary>
    Private Sub SettingGridview()

        Dim View As GridView = Me.GridControl1.FocusedView
        Me.GridView1.OptionsFind.AlwaysVisible = False 'ถ้าเป็น True แถบ Find จะแสดงอยู่ด่านบนตลอดเวลา
        Me.GridView1.ExpandAllGroups() 'ให้แสดง Column แบบเต็ม
        Me.GridView1.Columns("CHECK").Caption = "X"
        Me.GridView1.Columns("ITEM_NO").Caption = "No."
        Me.GridView1.Columns("COMPONENT").Caption = "Component"
        Me.GridView1.Columns("PULLCODE").Caption = "PullCode"
        Me.GridView1.Columns("ACTUAL_QTY").Caption = "Act.Qty."
        Me.GridView1.Columns("DIFF").Caption = "Diff"
        Me.GridView1.Columns("COMP_QTY").Caption = "Qty"
        Me.GridView1.Columns("CHKDUPLICATE").Caption = "Dup. Chk."
        Me.GridView1.BestFitColumns()

        ' Column 0 is CHECK, so the footer count is the number of BOM lines. It shows when the
        ' footer is enabled.
        Me.GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        Me.GridView1.GroupSummary.Clear()
        For intCol As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(intCol).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next
    End Sub

    ''' <summary>
    ''' Same setup for the scan log. The timestamp shows seconds, so scans made in the same minute
    ''' can still be told apart.
    ''' </summary>
    Private Sub SettingGridview2()

        Dim View As GridView = Me.GridControl2.FocusedView
        Me.GridView2.OptionsFind.AlwaysVisible = False 'ถ้าเป็น True แถบ Find จะแสดงอยู่ด่านบนตลอดเวลา
        Me.GridView2.ExpandAllGroups() 'ให้แสดง Column แบบเต็ม

        Me.GridView2.Columns("NO").Caption = "No."
        Me.GridView2.Columns("COMPONENT").Caption = "Component"
        Me.GridView2.Columns("PULLCODE").Caption = "PullCode"
        Me.GridView2.Columns("SYSDATE").Caption = "DateTime"
        Me.GridView2.Columns("BARCODE").Caption = "Barcode"
        Me.GridView2.Columns("SYSDATE").Caption = "DateTime"
        Me.GridView2.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridView2.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        Me.GridView2.BestFitColumns()

        Me.GridView2.GroupSummary.Clear()
        Me.GridView2.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        For intCol As Integer = 0 To GridView2.Columns.Count - 1
            GridView2.Columns(intCol).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub
    ''' <summary>
    ''' Same setup for the completed-unit history. Its Count footer on NO gives the number of units
    ''' finished in this session.
    ''' </summary>
    Private Sub SettingGridview3()

        Dim View As GridView = Me.GridControl3.FocusedView
        Me.GridView3.OptionsFind.AlwaysVisible = False 'ถ้าเป็น True แถบ Find จะแสดงอยู่ด่านบนตลอดเวลา
        Me.GridView3.ExpandAllGroups() 'ให้แสดง Column แบบเต็ม

        Me.GridView3.Columns("NO").Caption = "No."
        Me.GridView3.Columns("MATERIAL").Caption = "Material"
        Me.GridView3.Columns("MATERIAL_NAME").Caption = "Material Name"
        Me.GridView3.Columns("MODEL").Caption = "Model"
        Me.GridView3.Columns("PRODDATE").Caption = "Pruction Date"
        Me.GridView3.Columns("BARCODE").Caption = "FG Barcode"
        Me.GridView3.Columns("SYSDATE").Caption = "System Date"
        Me.GridView3.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridView3.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        Me.GridView3.Columns(0).SummaryItem.SummaryType =
            DevExpress.Data.SummaryItemType.Count

        Me.GridView3.GroupSummary.Clear()


        For intCol As Integer = 0 To GridView3.Columns.Count - 1
            GridView3.Columns(intCol).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

        Me.GridView3.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Returns the form to its idle state. It clears every field and status label, rebinds
    ''' GridView1 and GridView2 to fresh empty tables, empties the gallery and unlocks the serial
    ''' box. It also runs after each completed unit through PerformClick.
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

        ' Clear GridControl's DataSource
        GridControl1.BeginUpdate()      ' Make sure to call BeginUpdate before updating
        ' The view's columns are dropped along with the data source. Rebinding then creates
        ' columns from the new table instead of keeping the ones bound to the old table's fields.
        Try
            GridView1.Columns.Clear()  ' Clear the columns to avoid conflicts
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()    ' End the update
        End Try

        GridControl2.BeginUpdate()      ' Make sure to call BeginUpdate before updating
        Try
            GridView2.Columns.Clear()  ' Clear the columns to avoid conflicts
            GridControl2.DataSource = Nothing
        Finally
            GridControl2.EndUpdate()    ' End the update
        End Try


        ' New tables are built instead of clearing rows. By now GridView1 may be bound to the
        ' table returned by GetMATERIAL, not to table1, so clearing table1's rows would leave the
        ' shown checklist as it was.
        table1 = New System.Data.DataTable()
        table1.Columns.Add("CHECK", GetType(System.Boolean))
        table1.Columns.Add("ITEM_NO", GetType(System.String))
        table1.Columns.Add("COMPONENT", GetType(System.String))
        table1.Columns.Add("PULLCODE", GetType(System.String))
        table1.Columns.Add("COMP_QTY", GetType(System.Double))
        table1.Columns.Add("ACTUAL_QTY", GetType(System.Double))
        table1.Columns.Add("DIFF", GetType(System.String))
        table1.Columns.Add("CHKDUPLICATE", GetType(System.Boolean))
        GridControl1.DataSource = table1
        Call SettingGridview()


        table2 = New System.Data.DataTable()
        table2.Columns.Add("NO", GetType(System.Int16))
        table2.Columns.Add("COMPONENT", GetType(System.String))
        table2.Columns.Add("PULLCODE", GetType(System.String))
        table2.Columns.Add("BARCODE", GetType(System.String))
        table2.Columns.Add("SYSDATE", GetType(System.DateTime))
        GridControl2.DataSource = table2
        Call SettingGridview2()

        ' The groups are removed and not recreated here; the gallery stays empty until getIMAGE
        ' runs for the next serial.
        GalleryControl1.Gallery.Groups.Clear()
        Me.GalleryControl1.Gallery.DestroyItems()
        txtBarcode.Enabled = False
        cboSN.Enabled = True
        cboSN.Focus()
    End Sub


    ''' <summary>
    ''' getProOrderPlan writes these: gStatus from status_fgstock and gDate from date_created of the
    ''' plan row. sbEnter_Click reads gStatus to reject stocked serials and shows gDate as the
    ''' production date.
    ''' </summary>
    Private gStatus As Boolean
    Private gDate As Date
    ''' <summary>
    ''' Looks up the serial in the production plan. If a row exists, it copies that row's values
    ''' into gStatus and gDate and returns True. With no row, it resets both and returns False. An
    ''' exception is swallowed, and the function returns False, the default for a Boolean function,
    ''' leaving gStatus and gDate unchanged.
    ''' </summary>
    Private Function getProOrderPlan(serialno As String) As Boolean

        Try
            Dim objCmd As System.Data.SqlClient.SqlCommand
            Dim objReader As SqlDataReader
            Dim objConnection As New System.Data.SqlClient.SqlConnection
            objConnection.ConnectionString = Connect.ConnectionString
            objConnection.Open()

            Dim xSQL As String
            xSQL = "SELECT * FROM TB_eDIS_PRODUCTION_ORDER_PLAN " &
               " WHERE serialno= @serialno"

            objCmd = New SqlClient.SqlCommand(xSQL, objConnection)
            objCmd.Parameters.AddWithValue("@serialno", If(serialno, ""))
            objReader = objCmd.ExecuteReader

            ' Only the first row is read, because the Return inside the loop ends the function
            ' after it.
            If objReader.HasRows Then
                While objReader.Read()
                    gStatus = objReader("status_fgstock")
                    gDate = objReader("date_created")
                    objReader.Close()
                    objConnection.Close()
                    Return True
                End While
            Else
                gStatus = False
                gDate = Nothing
                objReader.Close()
                objConnection.Close()
                Return False
            End If
            objReader.Close()
            objConnection.Close()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Handles one component scan on Enter. The scan is charged to the first BOM row whose code
    ''' occurs in the barcode. Then the remaining quantities of all rows are summed; a sum of zero
    ''' completes the unit, saves it and resets the form. Nothing happens when the box is empty or
    ''' the checklist has no rows.
    ''' </summary>
    Private Sub txtBarcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBarcode.KeyPress
        Select Case e.KeyChar

            Case ChrW(Keys.Enter)

                If txtBarcode.Text <> "" Then


                    If GridView1.RowCount >= 1 Then
                        Dim matchCount As Int16 = 0
                        For i As Integer = 0 To GridView1.RowCount - 1
                            Dim Barcode As String = txtBarcode.Text
                            Dim xComponent As String = GridView1.GetRowCellValue(i, "COMPONENT").ToString()
                            Dim xPullCode As String = GridView1.GetRowCellValue(i, "PULLCODE").ToString()
                            Dim xCHKDUPLICATE As Boolean = GridView1.GetRowCellValue(i, "CHKDUPLICATE").ToString()
                            Dim Cal_Code As String
                            ' The pull code takes precedence. The component number is used only
                            ' when the BOM row has no pull code, for example when the LEFT JOIN in
                            ' GetMATERIAL found no component master row.
                            If xPullCode = "" Then
                                Cal_Code = xComponent
                            Else
                                Cal_Code = xPullCode
                            End If
                            ' This is a substring match, not equality: with pull code AB12, a scan
                            ' of X-AB12-0009 matches. Rows are tried in grid order and the loop
                            ' stops at the first match, so if two codes occur in one barcode, the
                            ' earlier row wins.
                            If Barcode.Contains(Cal_Code) Then
                                matchCount += 1

                                ' A row flagged for duplicate checking refuses a barcode that is
                                ' already stored in TB_eDIS_FGBARCODE_ITEM or already logged in
                                ' GridView2 for this unit. Either case shows a red status, clears
                                ' the box and leaves all counts unchanged.
                                If xCHKDUPLICATE = True Then
                                    'ตรวจสอบ Barcode ซ้ำ
                                    If get_CHKDUPLICATE(txtBarcode.Text) = True Then
                                        lbComponentStatus.ForeColor = Color.White
                                        lbComponentStatus.BackColor = Color.Red
                                        lbComponentStatus.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & txtBarcode.Text & " ไม่สามารถ Scan ได้ เนื่องจาก Barcode ซ้ำในระบบ!"
                                        txtBarcode.Text = Nothing
                                        txtBarcode.Focus()
                                        Exit Sub
                                    End If
                                    ' ตรวจสอบ Barcode ซ้ำ ในตาราง
                                    For iqty As Integer = 0 To GridView2.RowCount - 1
                                        Dim xBarcode As String = GridView2.GetRowCellValue(iqty, "BARCODE").ToString()
                                        If xBarcode = txtBarcode.Text Then
                                            lbComponentStatus.ForeColor = Color.White
                                            lbComponentStatus.BackColor = Color.Red
                                            lbComponentStatus.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & txtBarcode.Text & " ไม่สามารถ Scan ได้ เนื่องจาก Barcode ซ้ำในตาราง!"
                                            txtBarcode.Text = Nothing
                                            txtBarcode.Focus()
                                            Exit Sub
                                        End If
                                    Next
                                End If

                                ' Both values arrive as text and are converted implicitly. In
                                ' xActQTY + 1, the text is turned into a number before the
                                ' addition.
                                Dim ComponentQTY As Integer = GridView1.GetRowCellValue(i, "COMP_QTY").ToString()
                                Dim xActQTY As String = GridView1.GetRowCellValue(i, "ACTUAL_QTY").ToString()
                                ' Example with COMP_QTY 3: Actual 1 gives 2, which is below 3, so
                                ' this branch sets Actual to 2 and Diff to 1. Actual 2 gives 3,
                                ' which is equal, so the next branch also ticks CHECK and sets
                                ' Diff to 0. Actual 3 gives 4, which is above, so the scan is
                                ' refused and nothing is logged.
                                If xActQTY + 1 < ComponentQTY Then
                                    GridView1.SetRowCellValue(i, "ACTUAL_QTY", xActQTY + 1)
                                    GridView1.SetRowCellValue(i, "DIFF", ComponentQTY - (xActQTY + 1))
                                    GridView1.UpdateCurrentRow()

                                    Dim newRow As DataRow = table2.NewRow()
                                    ' The number is the count of rows GridView2 currently shows
                                    ' plus one, giving 1, 2, 3 in scan order. It later becomes
                                    ' COMPONENTNO in the item table.
                                    newRow("NO") = GridView2.RowCount() + 1
                                    newRow("COMPONENT") = xComponent
                                    newRow("PULLCODE") = xPullCode
                                    newRow("BARCODE") = txtBarcode.Text
                                    newRow("SYSDATE") = Date.Now
                                    table2.Rows.Add(newRow)
                                    lbComponentStatus.Text = "OK"
                                    lbComponentStatus.ForeColor = Color.White
                                    lbComponentStatus.BackColor = Color.Green
                                    GridView2.BestFitColumns()
                                    lbTempBarcode.Text = Format(Date.Now, "HH:mm:ss") & "  " & txtBarcode.Text
                                    txtBarcode.Text = Nothing
                                    txtBarcode.Focus()

                                ElseIf xActQTY + 1 = ComponentQTY Then
                                    ' Same as the branch above, but it also ticks CHECK, because
                                    ' this scan brings the line to exactly its required quantity.
                                    GridView1.SetRowCellValue(i, "CHECK", True)
                                    GridView1.SetRowCellValue(i, "ACTUAL_QTY", xActQTY + 1)
                                    GridView1.SetRowCellValue(i, "DIFF", ComponentQTY - (xActQTY + 1))
                                    GridView1.UpdateCurrentRow()

                                    Dim newRow As DataRow = table2.NewRow()
                                    newRow("NO") = GridView2.RowCount() + 1
                                    newRow("COMPONENT") = xComponent
                                    newRow("PULLCODE") = xPullCode
                                    newRow("BARCODE") = txtBarcode.Text
                                    newRow("SYSDATE") = Date.Now
                                    table2.Rows.Add(newRow)
                                    lbComponentStatus.Text = "OK"
                                    lbComponentStatus.ForeColor = Color.White
                                    lbComponentStatus.BackColor = Color.Green
                                    GridView2.BestFitColumns()
                                    lbTempBarcode.Text = Format(Date.Now, "HH:mm:ss") & "  " & txtBarcode.Text
                                    txtBarcode.Text = Nothing
                                    txtBarcode.Focus()
                                Else
                                    ' An over-quantity scan still appears in lbTempBarcode as the
                                    ' last barcode read. It gets no GridView2 row, so it is never
                                    ' saved.
                                    lbComponentStatus.Text = "ไม่มีสามารถ Scan ได้เนื่องจาก Component Qty เกิน!"
                                    lbComponentStatus.ForeColor = Color.White
                                    lbComponentStatus.BackColor = Color.Red
                                    lbTempBarcode.Text = Format(Date.Now, "HH:mm:ss") & "  " & txtBarcode.Text
                                    txtBarcode.Text = Nothing
                                    txtBarcode.Focus()
                                End If
                                ' The scan is charged to at most one BOM row.
                                Exit For

                            Else
                                Continue For
                            End If

                        Next

                        ' matchCount is at most 1, because the loop stops at the first match. A
                        ' value of 0 means no BOM code occurs in the barcode.
                        If matchCount = 0 Then
                            lbComponentStatus.ForeColor = Color.White
                            lbComponentStatus.BackColor = Color.Red
                            lbComponentStatus.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & txtBarcode.Text & "  Barcode Component ไม่ถูกต้อง!"
                            txtBarcode.Text = Nothing
                            txtBarcode.Focus()
                        Else
                        End If

                        ' DIFF is stored as text, and each row's value is converted to Int16. No
                        ' branch above lets a Diff go below zero, so the sum is zero only when
                        ' every line has reached its quantity. Example: Diffs of 0, 1 and 0 sum to
                        ' 1, so the unit stays open.
                        Dim DIFF As Int16 = 0
                        For idif As Integer = 0 To GridView1.RowCount - 1
                            Dim rowDiff As Int16 = GridView1.GetRowCellValue(idif, "DIFF").ToString()
                            DIFF += rowDiff

                        Next

                        ' Completion writes one header row for the serial and one item row per
                        ' logged scan. It then adds a history row to GridView3 and resets the
                        ' form.
                        If DIFF = 0 Then
                            ' txtDate holds gDate as formatted by sbEnter_Click. It is converted
                            ' back to a Date here so that only its yyyy-MM-dd part goes into the
                            ' header.
                            Dim xDate As Date = txtDate.Text
                            ' Add data to TB_eDIS_FGBARCODE_HEADER
                            cmdSQLExecute("INSERT INTO TB_eDIS_FGBARCODE_HEADER(SERIALNO,PARTNO,PARTNAME,PROD_DATE,SYSUSER,SYSDATE) VALUES('" & Replace(cboSN.Text, "'", "''") & "','" & Replace(txtMaterial.Text, "'", "''") & "','" & Replace(txtMaterialName.Text, "'", "''") & "','" & Format(xDate, "yyyy-MM-dd") & "','" & userLogIn & "',GETDATE())")

                            ' Add data to TB_eDIS_FGBARCODE_ITEM
                            For i As Integer = 0 To GridView2.RowCount - 1

                                ' Each GridView2 row becomes one TB_eDIS_FGBARCODE_ITEM record for
                                ' the serial in cboSN. The scan time comes from the grid; the
                                ' insert time comes from GETDATE() on the server.
                                Dim xNO As Integer = GridView2.GetRowCellValue(i, "NO").ToString()
                                Dim xCOMPONENT As String = GridView2.GetRowCellValue(i, "COMPONENT").ToString()
                                Dim xBARCODE As String = GridView2.GetRowCellValue(i, "BARCODE").ToString()
                                Dim xSYSDATE As Date = GridView2.GetRowCellValue(i, "SYSDATE").ToString()
                                Dim xPULLCODE As String = GridView2.GetRowCellValue(i, "PULLCODE").ToString()
                                cmdSQLExecute("INSERT INTO TB_eDIS_FGBARCODE_ITEM(SERIALNO,COMPONENTNO,COMPONENT,COMPONENT_BARCODE,COMPONENT_CHKDATE,SYSUSER,SYSDATE,PULLCODE) VALUES('" & Replace(cboSN.Text, "'", "''") & "','" & xNO & "','" & Replace(xCOMPONENT, "'", "''") & "','" & Replace(xBARCODE, "'", "''") & "','" & Format(xSYSDATE, "yyyy-MM-dd HH:mm:ss") & "','" & userLogIn & "',GETDATE(),'" & Replace(xPULLCODE, "'", "''") & "')")
                            Next

                            ' The history row records the unit as sbEnter_Click set it up.
                            ' PRODDATE keeps the display text of txtDate.
                            Dim newRow As DataRow = table3.NewRow()
                            newRow("NO") = GridView3.RowCount() + 1
                            newRow("MATERIAL") = txtMaterial.Text
                            newRow("MATERIAL_NAME") = txtMaterialName.Text
                            newRow("MODEL") = txtMODEL.Text
                            newRow("PRODDATE") = txtDate.Text
                            newRow("BARCODE") = cboSN.Text
                            newRow("SYSDATE") = Date.Now
                            table3.Rows.Add(newRow)
                            GridControl3.DataSource = table3
                            GridView3.BestFitColumns()

                            ' Sorting NO in descending order keeps the newest completed unit at
                            ' the top of the history.
                            GridView3.Columns("NO").SortOrder = DevExpress.Data.ColumnSortOrder.Descending


                            Dim doneSN As String = cboSN.Text
                            ' Resets the form for the next serial. sbClear leaves cboPart and the
                            ' history grid alone, so the operator can continue with the same part
                            ' while the history accumulates. The result is shown after it, which
                            ' clears the status.
                            sbClear.PerformClick()
                            lbSN_Status.Text = "SCAN Component S/N : " & doneSN & " เรียบร้อย!"
                            lbSN_Status.BackColor = Color.Green
                            lbSN_Status.ForeColor = Color.White
                            cboSN.Text = Nothing
                            cboSN.Focus()
                        Else
                            Exit Sub
                        End If

                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Colours only the DIFF cell: green when the line is complete, salmon while it still needs
    ''' scans. The value is read from the row's display text, so it matches what the grid shows.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim View As GridView = sender
        ' This conversion runs for every cell drawn in the row, but its result is used only for
        ' the DIFF column.
        Dim diff As Int16 = View.GetRowCellDisplayText(e.RowHandle, View.Columns("DIFF")).ToString()

        If e.Column.FieldName = "DIFF" Then
            If diff = 0 Then
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Green
            Else
                e.Appearance.ForeColor = Color.Black
                e.Appearance.BackColor = Color.Salmon
            End If
        End If

    End Sub

    ''' <summary>
    ''' Accepts a serial for scanning. It stops when the main form shows Offline, when the serial
    ''' has no production plan row, or when the plan marks it as already received into stock.
    ''' Otherwise a prefix of the serial finds the master part; the checklist, images and header
    ''' fields are loaded and scanning is unlocked.
    ''' </summary>
    Private Sub sbEnter_Click(sender As Object, e As EventArgs) Handles sbEnter.Click

        ' The caption text is the only offline signal used here. When it reads Offline, the
        ' handler returns without a message.
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub
        If getProOrderPlan(cboSN.Text) = False Then
            lbSN_Status.ForeColor = Color.White
            lbSN_Status.BackColor = Color.Red
            lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " ยังไม่ได้ทำการสั่งผลิต"
            cboSN.Text = Nothing
            cboSN.Focus()
            Exit Sub
        End If
        ' A serial already received into stock cannot be scanned again.
        If gStatus = True Then
            lbSN_Status.ForeColor = Color.White
            lbSN_Status.BackColor = Color.Red
            lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " รับเข้า Stock เรียบร้อย"
            cboSN.Text = Nothing
            cboSN.Focus()
            Exit Sub
        End If
        Dim xCode As String
        Dim SCANSN As String

        ' Prefixes of 4 to 8 characters are tried in turn against TB_eDIS_MASTER.partcode, and the
        ' shortest one that exists wins. For serial ABCD1234XYZ the tries are ABCD, ABCD1, ABCD12,
        ' ABCD123 and ABCD1234. Mid returns the whole text when it is shorter than the requested
        ' length, so a short serial is tried whole each time.
        For z As Integer = 4 To 8
            SCANSN = Mid(cboSN.Text, 1, z)
            If getMaster(SCANSN) = True Then
                lbSN_Status.ForeColor = Color.White
                lbSN_Status.BackColor = Color.Green
                lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " เริ่มตรวจสอบประกอบชิ้นงาน!"
                xCode = SCANSN

                ' The getMaster call above has just filled these fields, so this block must stay
                ' directly after a successful lookup.
                txtMaterial.Text = partno
                txtMaterialName.Text = detail
                txtMODEL.Text = model
                txtCode.Text = xCode
                txtType.Text = parttype
                txtDate.Text = Format(gDate, "dd.MM.yyyy HH:mm:ss")
                ' GridView1 is bound to a new table here, while the field table1 keeps the empty
                ' one from Load or sbClear. The scan handler reads and writes only through
                ' GridView1, so it works on this new table.
                GridControl1.DataSource = GetMATERIAL(partno)
                ' The gallery gets one item per BOM row plus one for the finished part.
                If GridView1.RowCount > 0 Then
                    getIMAGE(GridView1.RowCount, txtMaterial.Text)
                End If

                Call SettingGridview()
                GridView1.BestFitColumns()
                cboSN.Enabled = False
                txtBarcode.Enabled = True
                txtBarcode.Focus()
                Exit For
            End If
            ' This line is reached only when a prefix failed, because a match exits the loop
            ' first. After the loop, an empty xCode therefore means no prefix matched.
            xCode = ""
        Next

        If xCode = "" Then
            lbSN_Status.ForeColor = Color.White
            lbSN_Status.BackColor = Color.Green
            lbSN_Status.Text = Format(Date.Now, "dd.MM.yyyy HH:mm:ss") & " " & cboSN.Text & " ไม่มี partcode นี้ในระบบ!!"
            cboSN.Enabled = True
            txtBarcode.Text = Nothing
            txtBarcode.Enabled = False
            cboSN.Text = Nothing
            cboSN.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the gallery for the accepted part. Image 0 is the finished part; images 1 to Item
    ''' come from the COMPONENT values of GridView1 rows 0 to Item-1. Each file name is ImagePath,
    ''' then the code, then .jpg, so ImagePath needs its trailing folder separator. A missing or
    ''' unreadable file leaves that image as Nothing, but the item still appears with its caption.
    ''' </summary>
    Private Function getIMAGE(Item As Int16, MATERIAL As String)
        ' ล้าง GalleryControl1 ก่อนทุกครั้ง
        GalleryControl1.Gallery.Groups.Clear()
        Me.GalleryControl1.Gallery.DestroyItems()

        Dim count As Int16 = Item
        ' VB array bounds are inclusive, so this array holds Item + 1 images: with 3 BOM rows,
        ' indices 0 to 3.
        Dim _images(count) As Image ' ใช้สำหรับเก็บภาพ
        Dim _MATERIAL As String = MATERIAL ' รับค่าจาก MATERIAL
        Dim _COMPONENT As String = ""   ' กำหนดค่าเริ่มต้นของ Component
        Dim _ImagesPath As String = My.Settings.ImagePath

        ' วนลูปเพื่อโหลดภาพทั้งหมด
        For i As Integer = 0 To count
            If i = 0 Then
                ' โหลดภาพสำหรับ FG (MATERIAL.jpg)
                Try
                    _images(i) = Image.FromFile(_ImagesPath & _MATERIAL & ".jpg")
                Catch ex As Exception
                    _images(i) = Nothing ' ถ้าไฟล์ไม่พบ, กำหนดค่าเป็น Nothing
                End Try
            Else
                ' โหลดภาพสำหรับ Component (Component.jpg)
                Try
                    ' The index is i - 1 because the finished-part image takes index 0.
                    _COMPONENT = GridView1.GetRowCellValue(i - 1, "COMPONENT").ToString()
                    _images(i) = Image.FromFile(_ImagesPath & _COMPONENT & ".jpg")
                Catch ex As Exception
                    _images(i) = Nothing ' ถ้าไฟล์ไม่พบ, กำหนดค่าเป็น Nothing
                End Try
            End If
        Next

        ' ตั้งค่า Gallery
        GalleryControl1.Gallery.ItemImageLayout = DevExpress.Utils.Drawing.ImageLayoutMode.ZoomInside
        GalleryControl1.Gallery.ImageSize = New Size(120, 90)  ' ขนาดภาพ
        GalleryControl1.Gallery.ShowItemText = True

        ' The item captions are the part and component codes, which
        ' GalleryControl1_Gallery_ItemDoubleClick turns back into file names.
        Dim group As New DevExpress.XtraBars.Ribbon.GalleryItemGroup()
        Dim group2 As New DevExpress.XtraBars.Ribbon.GalleryItemGroup()

        ' ตั้งค่าชื่อของกลุ่ม
        group.Caption = "FG"
        GalleryControl1.Gallery.Groups.Add(group)
        group2.Caption = "Component"
        GalleryControl1.Gallery.Groups.Add(group2)


        ' เพิ่มภาพทั้งหมดเข้า Gallery
        group.Items.Add(New DevExpress.XtraBars.Ribbon.GalleryItem(_images(0), txtMaterial.Text, ""))

        ' Uses the same offset as the loading loop: item i shows row i - 1.
        For i As Integer = 1 To count
            Dim componentCode As String = GridView1.GetRowCellValue(i - 1, "COMPONENT").ToString()
            group2.Items.Add(New DevExpress.XtraBars.Ribbon.GalleryItem(_images(i), componentCode, ""))
        Next

    End Function

    ''' <summary>
    ''' Enter forwards to sbEnter_Click, just as cboSN_KeyPress does.
    ''' </summary>
    Private Sub txtSERIAL_KeyPress(sender As Object, e As KeyPressEventArgs)
        Select Case e.KeyChar

            Case ChrW(Keys.Enter)

                sbEnter.PerformClick()

        End Select
    End Sub
    ''' <summary>
    ''' getMaster fills these from the matched master row and sets them to Nothing when no row
    ''' matches. sbEnter_Click copies them into the header boxes.
    ''' </summary>
    Private model As String
    Private partno As String
    Private detail As String
    Private Codepart As String
    Private parttype As String


    ''' <summary>
    ''' Follows the same pattern as getProOrderPlan, against TB_eDIS_MASTER by partcode. It returns
    ''' True and copies the first row's values into the fields when a row exists. It returns False
    ''' and clears the fields when no row exists. On a swallowed exception it returns False and
    ''' leaves the fields unchanged.
    ''' </summary>
    Private Function getMaster(partcode As String) As Boolean
        Try
            Dim objCmd As System.Data.SqlClient.SqlCommand
            Dim objReader As SqlDataReader
            Dim objConnection As New System.Data.SqlClient.SqlConnection
            objConnection.ConnectionString = Connect.ConnectionString
            objConnection.Open()

            Dim xSQL As String
            xSQL = "SELECT * FROM TB_eDIS_MASTER " &
               " WHERE partcode= @partcode"

            objCmd = New SqlClient.SqlCommand(xSQL, objConnection)
            objCmd.Parameters.AddWithValue("@partcode", If(partcode, ""))
            objReader = objCmd.ExecuteReader

            If objReader.HasRows Then
                While objReader.Read()
                    model = objReader("model").ToString()
                    partno = objReader("partno").ToString()
                    detail = objReader("detail").ToString()
                    Codepart = objReader("partcode").ToString()
                    parttype = objReader("parttype").ToString()
                    objReader.Close()
                    objConnection.Close()
                    Return True
                End While
            Else
                model = Nothing
                partno = Nothing
                detail = Nothing
                Codepart = Nothing
                parttype = Nothing
                objReader.Close()
                objConnection.Close()
                Return False
            End If
            objReader.Close()
            objConnection.Close()
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Builds a checklist table for a finished part from its BOM. Each BOM line becomes one row
    ''' with CHECK False, ITEM_NO counted from 1, ACTUAL_QTY 0 and DIFF equal to the required
    ''' quantity, so every line starts fully open. The columns must match table1 so that
    ''' SettingGridview can find them.
    ''' </summary>
    Private Function GetMATERIAL(MATERIAL As String) As DataTable
        ' delare DataSet
        Dim AddPubs As New System.Data.DataSet("AddPubs1")
        Dim table As System.Data.DataTable = AddPubs.Tables("GRIDVIEW1")
        ' The lookup above yields Nothing because the DataSet is empty; this line supplies the
        ' real table.
        table = New System.Data.DataTable()
        table.Columns.Add("CHECK", GetType(System.Boolean))
        table.Columns.Add("ITEM_NO", GetType(System.Int16))
        table.Columns.Add("COMPONENT", GetType(System.String))
        table.Columns.Add("PULLCODE", GetType(System.String))
        table.Columns.Add("COMP_QTY", GetType(System.Double))
        table.Columns.Add("ACTUAL_QTY", GetType(System.Double))
        table.Columns.Add("DIFF", GetType(System.String))
        table.Columns.Add("CHKDUPLICATE", GetType(System.Boolean))
        ' Connect Database
        Dim conn As SqlConnection = New SqlConnection(ConnectionString)
        conn.Open()

        ' Add data to Datagrid
        Dim SQL As String = "SELECT A.part_fg,A.part_component,A.qty,B.partname,B.pullcode,A.chkdup FROM TB_eDIS_BOMLIST A
  LEFT OUTER JOIN TB_eDIS_MASTER_COMPONENT B ON (A.part_component = B.partno) WHERE  A.part_fg=@part_fg ORDER BY A.part_component ASC"
        ' The LEFT OUTER JOIN keeps BOM lines that have no component master row. Their pullcode
        ' comes back as DBNull, which ToString turns into an empty string, so scanning falls back
        ' to the component number. Rows come sorted by part_component, which sets the ITEM_NO
        ' order.
        Dim Adapter As SqlDataAdapter = New SqlDataAdapter(SQL, conn)
        Adapter.SelectCommand.Parameters.AddWithValue("@part_fg", If(MATERIAL, ""))
        Dim pubs As DataSet = New DataSet("Pubs")
        ' FillSchema runs before Fill so the result table gets the source's column types and keys
        ' before the rows load.
        Adapter.FillSchema(pubs, SchemaType.Source, "TB_SEQ")
        Adapter.Fill(pubs, "TB_SEQ")
        Dim DataTableSTOR As DataTable = pubs.Tables("TB_SEQ")
        Dim X As Integer = 0

        For Each sRC As DataRow In DataTableSTOR.Rows
            X += 1
            ' Example: a BOM line with qty 2 gives a row with Qty 2, Actual 0 and Diff "2", the
            ' Double stored in the text column.
            table.Rows.Add(New Object() {0,
                                         X,
                                         sRC("part_component").ToString().Trim(),
                                         sRC("pullcode").ToString().Trim(),
                                         CDbl(sRC("qty").ToString()),
                                         0,
                                         CDbl(sRC("qty").ToString()),
                                         sRC("chkdup")})
        Next

        Return table
    End Function


    ''' <summary>
    ''' The salmon background shows that the scan box has lost focus, so scans would not reach it.
    ''' </summary>
    Private Sub txtBarcode_LostFocus(sender As Object, e As EventArgs) Handles txtBarcode.LostFocus
        txtBarcode.BackColor = Color.Salmon
    End Sub

    ''' <summary>
    ''' A new part makes the serial list out of date. The box is emptied and its source dropped.
    ''' When focus moves to it, cboSN_GotFocus reloads serials for the new part before the first
    ''' entry is selected.
    ''' </summary>
    Private Sub cboPart_EditValueChanged(sender As Object, e As EventArgs) Handles cboPart.EditValueChanged
        cboSN.Text = ""
        cboSN.Properties.DataSource = Nothing
        cboSN.Focus()
        cboSN.ItemIndex = 0
    End Sub

    ''' <summary>
    ''' Reports whether the barcode already exists in TB_eDIS_FGBARCODE_ITEM. ExecuteScalar yields
    ''' the first column of the first matching row, or Nothing when no row matches, and
    ''' Convert.ToBoolean(Nothing) is False. On any exception it shows the message and returns
    ''' False, so the scan goes on to the check against GridView2.
    ''' </summary>
    Private Function get_CHKDUPLICATE(COMPONENT_BARCODE As String) As Boolean

        Try

            Dim query As String = "SELECT * FROM TB_eDIS_FGBARCODE_ITEM WHERE COMPONENT_BARCODE=@COMPONENT_BARCODE"

            Using objConnection As New System.Data.SqlClient.SqlConnection(Connect.ConnectionString)

                Dim com As New SqlCommand()
                com.Connection = objConnection
                com.CommandText = query
                com.Parameters.AddWithValue("@COMPONENT_BARCODE", If(COMPONENT_BARCODE, ""))

                objConnection.Open()
                Dim x As Boolean = Convert.ToBoolean(com.ExecuteScalar())
                objConnection.Close()

                Return x

            End Using

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Enter in the part box resets the serial box the same way a change of part does.
    ''' </summary>
    Private Sub cboPart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboPart.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)

                cboSN.Text = ""
                cboSN.Properties.DataSource = Nothing
                cboSN.Focus()
                cboSN.ItemIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Writes one label job for the part number and FG barcode to C:\PRINT\CODE.TXT. It then runs
    ''' C:\PRINT\PRINT.BAT in a hidden window and waits until the batch file exits. Both values are
    ''' upper-cased before they go into the commands.
    ''' </summary>
    Private Function PRINT_FGBARCODE60x35(xPart As String, xFGBarcode As String)

        Threading.Thread.Sleep(200)

        Dim partnoUpper As String = xPart.ToUpper
        Dim fgBarcodeUpper As String = xFGBarcode.ToUpper

        Dim LabelDir As String = "C:\PRINT\"
        If Not System.IO.Directory.Exists(LabelDir) Then
            System.IO.Directory.CreateDirectory(LabelDir)
        End If

        ' The file is deleted and recreated empty, so the append-mode writer below starts from
        ' nothing and the file holds only this job.
        Dim LABEL_TEXT As String = LabelDir + "CODE.TXT"
        If (System.IO.File.Exists(LABEL_TEXT)) Then
            System.IO.File.Delete(LABEL_TEXT)
        End If
        Dim fs As FileStream = Nothing
        If Not File.Exists(LABEL_TEXT) Then
            fs = File.Create(LABEL_TEXT)
            Using (fs)

            End Using
        End If
        ' The SIZE line sets a 60 mm by 35 mm label. The part number goes into the first TEXT
        ' command; the FG barcode goes into the BARCODE command and the second TEXT command, each
        ' inside double quotes.
        Dim CMDAA1 As String = "<xpml><page quantity='0' pitch='35.0 mm'></xpml>SIZE 60 mm, 35 mm"
        Dim CMDAA2 As String = "DIRECTION 0,0"
        Dim CMDAA3 As String = "REFERENCE 0,0"
        Dim CMDAA4 As String = "OFFSET 0 mm"
        Dim CMDAA5 As String = "SET PEEL OFF"
        Dim CMDAA6 As String = "SET CUTTER OFF"
        Dim CMDAA7 As String = "SET PARTIAL_CUTTER OFF"
        Dim CMDAA8 As String = "<xpml></page></xpml><xpml><page quantity='1' pitch='35.0 mm'></xpml>SET TEAR ON"
        Dim CMDAA9 As String = "CLS"
        Dim CMDA10 As String = "CODEPAGE 1254"
        Dim CMDA11 As String = "TEXT 374,220,""1"",180,2,2," & ControlChars.Quote & partnoUpper & ControlChars.Quote
        Dim CMDA12 As String = "BARCODE 399,191,""EAN128"",83,0,180,2,4," & ControlChars.Quote & fgBarcodeUpper & ControlChars.Quote
        Dim CMDA13 As String = "TEXT 347,99,""3"",180,1,1," & ControlChars.Quote & fgBarcodeUpper & ControlChars.Quote
        Dim CMDA14 As String = "PRINT 1,1"
        Dim CMDA15 As String = "<xpml></page></xpml><xpml><end/></xpml>"
        Using myFile As New System.IO.StreamWriter(LABEL_TEXT, True)

            myFile.WriteLine(CMDAA1)
            myFile.WriteLine(CMDAA2)
            myFile.WriteLine(CMDAA3)
            myFile.WriteLine(CMDAA4)
            myFile.WriteLine(CMDAA5)
            myFile.WriteLine(CMDAA6)
            myFile.WriteLine(CMDAA7)
            myFile.WriteLine(CMDAA8)
            myFile.WriteLine(CMDAA9)
            myFile.WriteLine(CMDA10)
            myFile.WriteLine(CMDA11)
            myFile.WriteLine(CMDA12)
            myFile.WriteLine(CMDA13)
            myFile.WriteLine(CMDA14)
            myFile.WriteLine(CMDA15)

        End Using
        Dim startInfo As New ProcessStartInfo("C:\PRINT\PRINT.BAT")
        startInfo.WindowStyle = ProcessWindowStyle.Hidden ' ซ่อน Command Prompt
        Dim printProcess As New Process()
        printProcess.StartInfo = startInfo
        printProcess.Start()

        ' This call blocks the UI thread until the batch file finishes.
        printProcess.WaitForExit() ' รอให้สคริปต์เสร็จ

    End Function


    ''' <summary>
    ''' Opens the double-clicked picture with the program Windows associates with .jpg. The caption
    ''' is the part or component code, so the path is rebuilt exactly as getIMAGE built it. A
    ''' missing file shows a message instead.
    ''' </summary>
    Private Sub GalleryControl1_Gallery_ItemDoubleClick(sender As Object, e As GalleryItemClickEventArgs) Handles GalleryControl1.Gallery.ItemDoubleClick
        Try

            Dim itemName As String = e.Item.Caption ' ชื่อของภาพ
            Dim BasePath As String = My.Settings.ImagePath ' ที่อยู่ของไฟล์ภาพ
            Dim imagePath As String = BasePath & itemName & ".jpg" ' ที่เก็บ

            ' ตรวจสอบว่าไฟล์ภาพมีอยู่จริง
            If File.Exists(imagePath) Then
                Process.Start(imagePath)
            Else
                MsgBox("File Does Not Exist", vbOKOnly, Nothing)
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Reloads the list of CONSOLE parts from TB_eDIS_MASTER each time the box gains focus, so new
    ''' master rows appear without reopening the form. The part number serves as both the display
    ''' text and the value.
    ''' </summary>
    Private Sub cboPart_GotFocus(sender As Object, e As EventArgs) Handles cboPart.GotFocus
        Try
            Dim conn As SqlConnection
            Dim SQL As String
            conn = New SqlConnection(ConnectionString)
            conn.Open()
            SQL = "SELECT model as 'Model',partno as 'PartNo',detail as 'Name',parttype as 'Type',partcode as 'Code' FROM TB_eDIS_MASTER WHERE parttype='CONSOLE' " & " Order by partno asc"

            Dim Adapter As SqlDataAdapter = New SqlDataAdapter(SQL, conn)
            Dim DS As DataSet = New DataSet()

            Adapter.Fill(DS, "Material Code")
            cboPart.Properties.DataSource = DS.Tables("Material Code").DefaultView
            cboPart.Properties.DisplayMember = "PartNo"
            cboPart.Properties.NullText = ""
            cboPart.Properties.ValueMember = "PartNo"

            conn.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the serials offered for the chosen part each time the box gains focus. A serial is
    ''' listed only if it is planned on the date in DateEdit1, belongs to the part in cboPart, is of
    ''' type CONSOLE, is not yet received into stock and has no TB_eDIS_FGBARCODE_HEADER row. A
    ''' completed unit therefore drops out of the list on the next load.
    ''' </summary>
    Private Sub cboSN_GotFocus(sender As Object, e As EventArgs) Handles cboSN.GotFocus
        Try
            Dim conn As SqlConnection
            Dim SQL As String
            conn = New SqlConnection(ConnectionString)
            conn.Open()

            ' The LEFT JOIN with f.serialno IS NULL keeps only plan rows that have no header.
            ' CONVERT style 120 renders date_created as yyyy-MM-dd text, the same format as the
            ' parameter, so any time on that day matches.
            SQL = "
    SELECT p.partno AS 'PartNo', p.model AS 'Model', p.serialno AS 'SerialNo' 
    FROM TB_eDIS_PRODUCTION_ORDER_PLAN p
    LEFT JOIN TB_eDIS_FGBARCODE_HEADER f ON p.serialno = f.serialno
    WHERE CONVERT(VARCHAR(10), p.date_created,120) = @date_created 
    AND p.partno = @partno 
    AND p.parttype = 'CONSOLE' 
    AND p.status_fgstock = 0 
    AND f.serialno IS NULL 
    ORDER BY p.SerialNo ASC"

            Dim Adapter As SqlDataAdapter = New SqlDataAdapter(SQL, conn)
            Adapter.SelectCommand.Parameters.AddWithValue("@date_created", Format(DateEdit1.DateTime, "yyyy-MM-dd"))
            Adapter.SelectCommand.Parameters.AddWithValue("@partno", If(cboPart.Text, ""))
            Dim DS As DataSet = New DataSet()

            Adapter.Fill(DS, "TB_eDIS_PRODUCTION_ORDER_PLAN")
            cboSN.Properties.DataSource = DS.Tables("TB_eDIS_PRODUCTION_ORDER_PLAN").DefaultView
            cboSN.Properties.DisplayMember = "SerialNo"
            cboSN.Properties.NullText = ""
            cboSN.Properties.ValueMember = "SerialNo"

            conn.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the serial box runs the same checks as the Enter button.
    ''' </summary>
    Private Sub cboSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboSN.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                sbEnter.PerformClick()
        End Select
    End Sub
End Class
