' Shows a banded grid of per-part production counts read from the VIEW_PRODUCTION_GUILD view,
' grouped into Body Shop, Paint Shop and Summary bands, and lets the user tick parts and save
' those ticks. On load the bands and columns are built in code, view options are copied from check
' items on frmMain, and only the tick column is left editable. The load button fills a typed
' DataTable through GetDataTable, binds it, adds footer summaries and shows two workshop
' timestamps from getBS and getTS, while RowCellStyle bolds or colours each cell by its displayed
' text. The reset button tears down and rebuilds the layout, and the save button rewrites
' TB_eDIS_VC_PARTCHK and the nocal flag in TB_eDIS_VC_WORKSHOP from the ticks. The DataTable
' column names, the grid FieldNames and the numeric column indexes used below must stay in step
' with each other.
Imports DevExpress.Data
Imports DevExpress.Printing.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Linq
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Collections.Generic
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSplashScreen
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base


Public Class XtraForm37


    ''' <summary>
    ''' Builds the empty grid layout before any data is bound, so the user sees the bands and
    ''' headers and can set the column width mode before pressing the load button.
    ''' </summary>
    Private Sub XtraForm37_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Dim gridBand0, gridBand1, gridBand2, gridBand3, gridBand4 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
        ' CreateBands must run first: it fills these five variables ByRef and adds the bands to
        ' the view, and CreateColumns then places columns into those same band objects. Swapping
        ' the two calls would pass Nothing bands to CreateColumns.
        CreateBands(gridBand0, gridBand1, gridBand2, gridBand3, gridBand4)
        CreateColumns(gridBand0, gridBand1, gridBand2, gridBand3, gridBand4)
        BandedGridView1.BestFitColumns()

        ' Each of these five blocks copies the Checked state of a matching item on frmMain into
        ' one view option, so the grid opens with the display settings already chosen on the main
        ' form.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            BandedGridView1.OptionsView.ShowAutoFilterRow = True
        Else
            BandedGridView1.OptionsView.ShowAutoFilterRow = False
        End If

        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            BandedGridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            BandedGridView1.OptionsView.EnableAppearanceEvenRow = False
        End If

        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            BandedGridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            BandedGridView1.OptionsView.EnableAppearanceOddRow = False
        End If

        If frmMain.sShowColumnHeaders.Checked = True Then
            BandedGridView1.OptionsView.ShowColumnHeaders = True
        Else
            BandedGridView1.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            BandedGridView1.OptionsView.ShowFooter = True
        Else
            BandedGridView1.OptionsView.ShowFooter = False
        End If

        ' Indexes follow the order in which CreateColumns puts columns into bands. Index 0 is the
        ' "check" column, 1 to 3 are no, model and partno, 4 to 16 are the station columns 101 to
        ' 410, and 17 to 22 are TotalWIP, ค้างส่ง, Stock, WIP, Status and F. Only the tick column
        ' stays editable, which is the value the save button later reads back.
        BandedGridView1.Columns(0).OptionsColumn.ReadOnly = False
        BandedGridView1.Columns(1).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(2).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(3).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(4).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(5).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(6).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(7).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(8).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(9).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(10).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(11).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(12).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(13).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(14).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(15).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(16).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(17).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(18).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(19).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(20).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(21).OptionsColumn.ReadOnly = True
        BandedGridView1.Columns(22).OptionsColumn.ReadOnly = True


        ' Setting Checked raises CheckedChanged whenever the value changes, which turns
        ' ColumnAutoWidth on, so the grid starts by fitting all columns to its width.
        CheckEdit1.Checked = True

    End Sub

    ''' <summary>
    ''' Creates the 23 banded columns and spreads them over the five bands received from
    ''' CreateBands. Each FieldName must match a column name built in GetDataTable, or that grid
    ''' column binds to nothing and stays empty.
    ''' </summary>
    Private Sub CreateColumns(ByVal gridBand0 As DevExpress.XtraGrid.Views.BandedGrid.GridBand _
        , ByVal gridBand1 As DevExpress.XtraGrid.Views.BandedGrid.GridBand _
        , ByVal gridBand2 As DevExpress.XtraGrid.Views.BandedGrid.GridBand _
        , ByVal gridBand3 As DevExpress.XtraGrid.Views.BandedGrid.GridBand _
        , ByVal gridBand4 As DevExpress.XtraGrid.Views.BandedGrid.GridBand)

        ' The "check" column binds to the Boolean column that GetDataTable fills from the view's
        ' nocal field.
        Dim column1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "X", .FieldName = "check"}
        Dim column2 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "No.", .FieldName = "no"}
        Dim column3 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "Model", .FieldName = "model"}
        Dim column4 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "Part No.", .FieldName = "partno"}
        Dim column5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "101-BS_ON (101-SMPV)", .FieldName = "101"}
        Dim column6 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "102-BS_ON (102-SMCV)", .FieldName = "102"}
        Dim column7 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "108-BS_OFF", .FieldName = "108"}
        Dim column8 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "201-PS_ON (PT entrance)", .FieldName = "201"}
        Dim column9 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "204-ELPO sanding entrance", .FieldName = "204"}
        Dim column10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "206-Primer coat entrance", .FieldName = "206"}
        Dim column11 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "207-Top coat in", .FieldName = "207"}
        Dim column12 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "208-Inspection In", .FieldName = "208"}
        Dim column13 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "210-Spot repair", .FieldName = "210"}
        Dim column14 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "211-Heavy repair In", .FieldName = "211"}
        Dim column15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "212-Paint buy-off in", .FieldName = "212"}
        Dim column16 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "213-PS_OFF (Exit of buy-off)", .FieldName = "213"}
        Dim column17 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "410-BDC PBS IN", .FieldName = "410"}


        ' The summary columns use field "TotalWIP" even though the source view names it "Total
        ' WIP"; GetDataTable does that mapping when it copies rows.
        Dim column18 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "Total WIP(A)", .FieldName = "TotalWIP"}
        Dim column19 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "ค้างส่ง(B)", .FieldName = "ค้างส่ง"}
        Dim column20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "Stock(C)", .FieldName = "Stock"}
        Dim column21 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "WIP(D)", .FieldName = "WIP"}
        Dim column22 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "Balance(C+D)-(A+B)", .FieldName = "Status"}
        Dim column23 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() With {.Caption = "(ST+WP)-(PS+OVD)", .FieldName = "F"}


        ' Assign columns to the BandedGrid bands. 
        gridBand0.Columns.Add(column1)

        ' Band 1 holds the identifying columns no, model and partno, band 2 the three body shop
        ' stations, band 3 the ten paint shop stations including 410, and band 4 the six summary
        ' figures.
        gridBand1.Columns.Add(column2)
        gridBand1.Columns.Add(column3)
        gridBand1.Columns.Add(column4)

        gridBand2.Columns.Add(column5)
        gridBand2.Columns.Add(column6)
        gridBand2.Columns.Add(column7)

        gridBand3.Columns.Add(column8)
        gridBand3.Columns.Add(column9)
        gridBand3.Columns.Add(column10)
        gridBand3.Columns.Add(column11)
        gridBand3.Columns.Add(column12)
        gridBand3.Columns.Add(column13)
        gridBand3.Columns.Add(column14)
        gridBand3.Columns.Add(column15)
        gridBand3.Columns.Add(column16)
        gridBand3.Columns.Add(column17)

        gridBand4.Columns.Add(column18)
        gridBand4.Columns.Add(column19)
        gridBand4.Columns.Add(column20)
        gridBand4.Columns.Add(column21)
        gridBand4.Columns.Add(column22)
        gridBand4.Columns.Add(column23)

        ' Each column is made visible explicitly so it shows inside its band in the grid.
        column1.Visible = True
        column2.Visible = True
        column3.Visible = True
        column4.Visible = True
        column5.Visible = True
        column6.Visible = True
        column7.Visible = True
        column8.Visible = True
        column9.Visible = True
        column10.Visible = True
        column11.Visible = True
        column12.Visible = True
        column13.Visible = True
        column14.Visible = True
        column15.Visible = True
        column16.Visible = True
        column17.Visible = True
        column18.Visible = True
        column19.Visible = True
        column20.Visible = True
        column21.Visible = True
        column22.Visible = True
        column23.Visible = True

    End Sub

    ''' <summary>
    ''' Creates five new bands and adds them to the view in this order, which fixes their
    ''' left-to-right placement. The bands are handed back ByRef so the caller can pass them on to
    ''' CreateColumns.
    ''' </summary>
    Private Sub CreateBands(ByRef gridBand0 As DevExpress.XtraGrid.Views.BandedGrid.GridBand, ByRef gridBand1 As DevExpress.XtraGrid.Views.BandedGrid.GridBand, ByRef gridBand2 As DevExpress.XtraGrid.Views.BandedGrid.GridBand, ByRef gridBand3 As DevExpress.XtraGrid.Views.BandedGrid.GridBand,
        ByRef gridBand4 As DevExpress.XtraGrid.Views.BandedGrid.GridBand)

        ' Create bands.
        ' Identifiers are assigned to bands,
        ' which makes it possible to locate a column/band
        ' without using its Caption or FieldName.
        gridBand0 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        gridBand1 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        gridBand2 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        gridBand3 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        gridBand4 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()

        ' Specify the identifiers and display captions for grid bands.
        gridBand1.Name = "PartNo"
        ' gridBand0 gets neither a Name nor a Caption, and gridBand1 an empty Caption, so the tick
        ' column and the identifying columns show no band header text.
        gridBand1.Caption = ""
        gridBand2.Name = "BodyShop"
        gridBand2.Caption = "Body Shop"
        gridBand3.Name = "PaintShop"
        gridBand3.Caption = "Paint Shop"
        gridBand4.Name = "Summary"
        gridBand4.Caption = "Summary"

        ' Add the bands to the BandedGridView.
        BandedGridView1.Bands.Add(gridBand0)
        BandedGridView1.Bands.Add(gridBand1)
        BandedGridView1.Bands.Add(gridBand2)
        BandedGridView1.Bands.Add(gridBand3)
        BandedGridView1.Bands.Add(gridBand4)

        BandedGridView1.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Returns date_created of the lowest-id row for the body workshop, as shown in lbTimeBS after
    ''' a load. It opens and closes its own connection.
    ''' </summary>
    Function getBS() As String

        Dim connSQL As SqlConnection
        connSQL = New SqlConnection()
        connSQL.ConnectionString = Connect.ConnectionString

        ' ORDER BY id ASC with TOP 1 picks the earliest-inserted row for that workshop, for
        ' example id 5 over id 9.
        Dim qString As String = "select TOP 1  date_created from TB_eDIS_VC_WORKSHOP where  workshop='BS1-Body WorkShop' order by id asc"

        Dim querySQL As SqlCommand = New SqlCommand(qString, connSQL)

        connSQL.Open()

        Dim dateCreated As String

        ' ExecuteScalar gives the first column of the first row, which CStr turns into the text
        ' placed in the label.
        dateCreated = CStr(querySQL.ExecuteScalar)

        connSQL.Close()

        Return dateCreated

    End Function

    ''' <summary>
    ''' Same lookup as getBS, but for the paint workshop row; its result fills lbTimePS.
    ''' </summary>
    Function getTS() As String

        Dim connSQL As SqlConnection
        connSQL = New SqlConnection()
        connSQL.ConnectionString = Connect.ConnectionString

        Dim qString As String = "select TOP 1  date_created from TB_eDIS_VC_WORKSHOP where  workshop='PS1-Paint WorkShop' order by id asc"

        Dim querySQL As SqlCommand = New SqlCommand(qString, connSQL)

        connSQL.Open()

        Dim dateCreated As String

        dateCreated = CStr(querySQL.ExecuteScalar)

        connSQL.Close()

        Return dateCreated

    End Function

    ''' <summary>
    ''' Loads and binds the data, then sets widths, summaries and timestamps. Any exception from
    ''' these steps, including from GetDataTable or the two date queries, ends in one error box and
    ''' leaves the rest of the steps undone.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click

        Try
            ' Replacing DataSource rebinds the grid to a freshly built table each time, so a
            ' second click discards any unsaved ticks.
            Dim dtView = GetDataTable()
            GridControl1.DataSource = dtView



            Using g As Graphics = Me.GridControl1.CreateGraphics
                For Each band As GridBand In BandedGridView1.Bands
                    ' MinWidth is the pixel width of the band caption in the header font, rounded
                    ' by CInt, so a caption measuring 58.6 pixels gets a minimum of 59. Bands with
                    ' an empty caption get 0.
                    band.MinWidth = CInt(g.MeasureString(band.Caption, band.AppearanceHeader.Font).Width)
                Next
            End Using

            ' Column 0 counts the rows. Columns 4 to 21, the stations through Status, get sums in
            ' the footer; column 22, F, gets no summary.
            BandedGridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            BandedGridView1.Columns(4).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(5).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(6).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(7).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(8).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(9).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(10).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(11).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(12).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(13).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(14).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(15).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(16).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(17).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(18).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(19).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(20).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            BandedGridView1.Columns(21).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum

            ' Group footers only appear once the user groups by a column; ExpandAllGroups then
            ' opens any groups present.
            BandedGridView1.OptionsView.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
            BandedGridView1.ExpandAllGroups()

            BandedGridView1.BestFitColumns()

            ' Both timestamps are read after the grid work, so an error in these queries still
            ' leaves the grid bound but shows the error box.
            lbTimeBS.Text = getBS()
            lbTimePS.Text = getTS()


        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Called for every cell the grid paints, so each block first reads the row's display text for
    ''' its own station column but only changes the appearance when e.Column is that same column.
    ''' Text other than "0" makes the cell bold; an empty cell also counts as not "0".
    ''' </summary>
    Private Sub BandedGridView1_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles BandedGridView1.RowCellStyle
        Dim View As GridView = CType(sender, GridView)

        'จาก code
        '101-BS_ON (101-SMPV)
        '102-BS_ON (102-SMCV)
        '108-BS_OFF
        '201-PS_ON (PT entrance)
        '204-ELPO sanding entrance
        '206-Primer coat entrance
        '207-Top coat in
        '208-Inspection In
        '210-Spot repair
        '211-Heavy repair In
        '212-Paint buy-off in
        '213-PS_OFF (Exit of buy-off)

        'no             0
        'model          0
        'partno         
        '101-BS_ON (101-SMPV)
        '102-BS_ON (102-SMCV)
        '108-BS_OFF
        '201-PS_ON (PT entrance)
        '204-ELPO sanding entrance
        '206-Primer coat entrance
        '207-Top coat in
        '208-Inspection In
        '210-Spot repair
        '211-Heavy repair In
        '212-Paint buy-off in
        '213-PS_OFF (Exit of buy-off)
        '410-BDC PBS IN
        'Total WIP(A)
        'ค้างส่ง(B)
        'Stock(C)
        'WIP(D)
        'Balance(C+D)-(A+B)
        '(ST+WP)-(PS+OVD)

        'ช่อง
        '101-BS_ON (101-SMPV)
        '102-BS_ON (102-SMCV)
        '108-BS_OFF
        '201-PS_ON (PT entrance)
        '204-ELPO sanding entrance
        '206-Primer coat entrance
        '207-Top coat in
        '208-Inspection In
        '210-Spot repair
        '211-Heavy repair In
        '212-Paint buy-off in
        '213-PS_OFF (Exit of buy-off)

        Dim A As String

        ' GetRowCellDisplayText returns formatted text, so the check compares with the string "0"
        ' rather than a number.
        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("101")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "101" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("102")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "102" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("108")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "108" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("201")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "201" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("204")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "204" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("206")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "206" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("207")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "207" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("208")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "208" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("210")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "210" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("211")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "211" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("212")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "212" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("213")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "213" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        A = View.GetRowCellDisplayText(e.RowHandle, View.Columns("410")).ToString()
        If Not "0" = A Then
            If e.Column.FieldName = "410" Then
                e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
            End If
        End If

        Try
            ' For the four summary counts and Status, CInt converts the display text. Text that is
            ' not a whole number, such as an empty cell, throws and is swallowed by the empty
            ' Catch, leaving that cell with its default look.
            Dim totalWipText As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("TotalWIP")).ToString()
            If e.Column.FieldName = "TotalWIP" Then
                ' TotalWIP cells turn orange whenever their text converts, and are also bold when
                ' the value is above zero; for example, 4 is bold orange and 0 is plain orange.
                If CInt(totalWipText) > 0 Then
                    e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
                    e.Appearance.BackColor = Color.Orange
                Else
                    e.Appearance.BackColor = Color.Orange
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            ' ค้างส่ง, Stock and WIP share one rule: bold when the value is above zero, otherwise
            ' unchanged.
            Dim cellText As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("ค้างส่ง")).ToString()
            If e.Column.FieldName = "ค้างส่ง" Then
                If CInt(cellText) > 0 Then
                    e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
                Else
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            Dim cellText As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("Stock")).ToString()
            If e.Column.FieldName = "Stock" Then
                If CInt(cellText) > 0 Then
                    e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
                Else
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            Dim cellText As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("WIP")).ToString()
            If e.Column.FieldName = "WIP" Then
                If CInt(cellText) > 0 Then
                    e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
                Else
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            ' Status holds the Balance (C+D)-(A+B). Zero or more shows bold on light green, below
            ' zero bold on salmon, so 0 is green and -3 is salmon.
            Dim cellText As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("Status")).ToString()
            If e.Column.FieldName = "Status" Then
                If CInt(cellText) >= 0 Then
                    e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
                    e.Appearance.BackColor = Color.LightGreen
                Else
                    e.Appearance.Font = New Drawing.Font(e.Appearance.Font.FontFamily, e.Appearance.Font.Size, FontStyle.Bold)
                    e.Appearance.BackColor = Color.Salmon
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Copies every row of VIEW_PRODUCTION_GUILD into a new table whose column names and types
    ''' match the grid FieldNames, numbering rows from 1 and showing progress in a wait form.
    ''' </summary>
    Private Function GetDataTable() As DataTable

        Dim Tb As New DataTable
        ' String values added later are converted to these types by the DataTable, so "True"
        ' becomes a Boolean and "12" a Short. A value that cannot convert, for example an empty
        ' string for a Short column, makes Rows.Add throw, and that exception reaches the caller's
        ' Catch.
        Tb.Columns.AddRange(New DataColumn() _
                            {New DataColumn("check", GetType(Boolean)), _
                             New DataColumn("no", GetType(Integer)), _
                             New DataColumn("model", GetType(String)), _
                             New DataColumn("partno", GetType(String)), _
                             New DataColumn("101", GetType(Short)), _
                             New DataColumn("102", GetType(Short)), _
                             New DataColumn("108", GetType(Short)), _
                             New DataColumn("201", GetType(Short)), _
                             New DataColumn("204", GetType(Short)), _
                             New DataColumn("206", GetType(Short)), _
                             New DataColumn("207", GetType(Short)), _
                             New DataColumn("208", GetType(Short)), _
                             New DataColumn("210", GetType(Short)), _
                             New DataColumn("211", GetType(Short)), _
                             New DataColumn("212", GetType(Short)), _
                             New DataColumn("213", GetType(Short)), _
                             New DataColumn("410", GetType(Short)), _
                             New DataColumn("TotalWIP", GetType(Short)), _
                             New DataColumn("ค้างส่ง", GetType(Short)), _
                             New DataColumn("Stock", GetType(Short)), _
                             New DataColumn("WIP", GetType(Short)), _
                             New DataColumn("Status", GetType(Short)), _
                             New DataColumn("F", GetType(Short))})

        ' The connection opens before the Try, so the Finally below only runs once the open has
        ' succeeded.
        Dim conn As SqlConnection = New _
        SqlConnection(Connect.ConnectionString)

        conn.Open()
        Try

        Dim SQL As String = "SELECT * FROM " & vbCrLf & _
        "  VIEW_PRODUCTION_GUILD"
        Dim da As New SqlDataAdapter(SQL, conn)
        Dim ds As DataSet = New DataSet("Pubs")
        ' FillSchema loads the view's column definitions before Fill, so the TB_SEQ table carries
        ' the source types and constraints when rows arrive.
        da.FillSchema(ds, SchemaType.Source, "TB_SEQ")
        da.Fill(ds, "TB_SEQ")

        Dim table As DataTable
        table = ds.Tables("TB_SEQ")

        Dim Count As Integer
        Dim percent As Double
        Count = 0

        ' The wait form is shown inside the Try so the Finally can close it whether the loop
        ' completes or throws.
        SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)

        For Each row As DataRow In table.Rows

            Count = Count + 1

            ' The values are passed in table column order: the view's nocal field feeds "check",
            ' the running Count feeds "no", and "Total WIP" feeds TotalWIP. Only the "211" value
            ' is trimmed before conversion.
            Tb.Rows.Add(row("nocal").ToString(), Count, row("model").ToString(), row("partno").ToString(), row("101").ToString(), row("102").ToString(), row("108").ToString(), row("201").ToString(), row("204").ToString(), row("206").ToString(), row("207").ToString(), row("208").ToString(), row("210").ToString(), row("211").ToString().Trim(), row("212").ToString(), row("213").ToString(), row("410").ToString(), row("Total WIP").ToString(), row("ค้างส่ง").ToString(), row("Stock").ToString(), row("WIP").ToString(), row("Status").ToString(), row("F").ToString())

            ' Percent of rows copied so far, for example row 3 of 8 gives 37.5 and shows "37.5%".
            ' With no rows the loop body never runs, so the division is never reached.
            percent = Count * 100 / table.Rows.Count
            SplashScreenManager.Default.SetWaitFormDescription(Math.Round(percent, 2, MidpointRounding.AwayFromZero).ToString & "%")

        Next

        Finally
            ' Closes the wait form and the connection on both success and failure.
            SplashScreenManager.CloseForm(False)

            conn.Close()
        End Try

        Return Tb

    End Function

    ''' <summary>
    ''' Resets the grid to its start-up layout with no data. The clear runs between BeginUpdate and
    ''' EndUpdate so the view does not repaint while bands and columns are being removed.
    ''' </summary>
    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click

        BandedGridView1.BeginUpdate()

        ' Clear main data source
        GridControl1.DataSource = Nothing

        ' Clear bands and banded columns.
        BandedGridView1.Bands.Clear()
        BandedGridView1.Columns.Clear()

        BandedGridView1.EndUpdate()

        ' Recreate bands and banded columns.
        Dim gridBand0, gridBand1, gridBand2, gridBand3, gridBand4 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
        ' Same rebuild sequence as in Load, with CreateBands before CreateColumns for the same
        ' reason.
        CreateBands(gridBand0, gridBand1, gridBand2, gridBand3, gridBand4)
        CreateColumns(gridBand0, gridBand1, gridBand2, gridBand3, gridBand4)
        BandedGridView1.BestFitColumns()

    End Sub

    ''' <summary>
    ''' With auto width on, the view fits every column into the grid's width; with it off, columns
    ''' keep their own widths and the grid can scroll sideways.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged

        If CheckEdit1.Checked = True Then
            BandedGridView1.OptionsView.ColumnAutoWidth = True
        Else
            BandedGridView1.OptionsView.ColumnAutoWidth = False
        End If

    End Sub

    ''' <summary>
    ''' After a Yes answer, clears TB_eDIS_VC_PARTCHK and writes every row's tick back to the
    ''' database. Each statement uses its own connection and commits on its own, so if a row fails
    ''' partway, the DELETE and the rows before it stay applied. With no data bound, the row count
    ''' is zero and only the DELETE runs.
    ''' </summary>
    Private Sub SimpleButton3_Click(sender As Object, e As EventArgs) Handles SimpleButton3.Click

        If XtraMessageBox.Show("คุณต้องการแก้ไข  ?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then

            Dim connSQL As SqlConnection
            Dim editcmd As SqlCommand

            connSQL = New SqlConnection()
            editcmd = New SqlCommand()

            connSQL.ConnectionString = Connect.ConnectionString

            connSQL.Open()

            editcmd.Connection = connSQL

            ' With no WHERE clause this removes every row, so after the loop the table holds
            ' exactly one entry per ticked grid row.
            Dim UpdString As String = "DELETE FROM TB_eDIS_VC_PARTCHK"

            editcmd.CommandText = UpdString

            editcmd.ExecuteNonQuery()

            connSQL.Close()


            ' Every row of the data source is visited, including rows hidden by the auto-filter
            ' row, so their ticks are written again after the DELETE.
            For i As Integer = 0 To BandedGridView1.DataController.ListSourceRowCount - 1

                ' Reads from the data source by list index rather than visible row handle, so
                ' sorting or grouping in the view does not change which rows are saved.
                Dim partNo As String = BandedGridView1.GetListSourceRowCellValue(i, "partno").ToString().Trim()
                ' The tick is read as text and parsed by CBool, so the cell must hold True or
                ' False; an empty cell gives text CBool cannot parse, and the exception leaves
                ' this handler.
                Dim isChecked As Boolean = CBool(BandedGridView1.GetListSourceRowCellValue(i, "check").ToString().Trim())

                Dim connSQL1 As SqlConnection
                Dim editcmd1 As SqlCommand

                connSQL1 = New SqlConnection()
                editcmd1 = New SqlCommand()

                connSQL1.ConnectionString = Connect.ConnectionString

                connSQL1.Open()

                editcmd1.Connection = connSQL1

                ' Updates every TB_eDIS_VC_WORKSHOP row with this part number. If a part number
                ' appears on several grid rows, the last of them decides the stored value.
                Dim UpdString1 As String = "UPDATE TB_eDIS_VC_WORKSHOP SET nocal=@nocal WHERE partno=@partno"

                editcmd1.CommandText = UpdString1
                ' CStr of the Boolean stores "True" or "False" as text in nocal, which
                ' GetDataTable reads back through the view to restore the ticks on the next load.
                editcmd1.Parameters.AddWithValue("@nocal", CStr(isChecked))
                editcmd1.Parameters.AddWithValue("@partno", partNo)

                editcmd1.ExecuteNonQuery()

                connSQL1.Close()

                ' Only ticked rows are inserted, each stamped with the server's GETDATE(). A part
                ' number ticked on two grid rows is inserted twice.
                If isChecked = True Then

                    Dim connSQL2 As SqlConnection
                    Dim editcmd2 As SqlCommand

                    connSQL2 = New SqlConnection()
                    editcmd2 = New SqlCommand()

                    connSQL2.ConnectionString = Connect.ConnectionString

                    connSQL2.Open()

                    editcmd2.Connection = connSQL2

                    Dim UpdString2 As String = "INSERT INTO TB_eDIS_VC_PARTCHK(partno,datesys) VALUES (@partno,GETDATE())"

                    editcmd2.CommandText = UpdString2
                    editcmd2.Parameters.AddWithValue("@partno", partNo)

                    editcmd2.ExecuteNonQuery()

                    connSQL2.Close()

                End If

            Next

        End If

    End Sub
End Class
