' Looks up barcode header records, either by an inclusive date range or by an exact serial number,
' and shows them in a master-detail grid with each header's component items nested under it. On
' load the form copies its grid display options from check items on frmMain, then picks the first
' search mode, which shows the date panel. The search button builds a header query and a detail
' query from the same filter and fills each into its own DataTable. It then relates the two tables
' on SERIALNO in one DataSet and binds that to the grid. SettingGridview formats the master view,
' while ViewRegistered formats each detail view when the grid creates it.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports System.Data.OleDb
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports System.Globalization
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Public Class XtraForm48
    ''' <summary>
    ''' Only ConSQL and CloseSQL use this shared connection; ViewDataDataTable declares its own
    ''' local connection of the same name and ignores this one.
    ''' </summary>
    Private con As New SqlClient.SqlConnection

    ''' <summary>
    ''' Indexes 0 and 3 show the date panel and reset both dates to today; any other index shows the
    ''' serial panel, clears it and focuses it. Both panels are moved to the same point, so the
    ''' visible one always occupies that slot.
    ''' </summary>
    Private Sub ComboBoxEdit1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEdit1.SelectedIndexChanged
        If ComboBoxEdit1.SelectedIndex = 0 Or ComboBoxEdit1.SelectedIndex = 3 Then
            DateEdit1.EditValue = Date.Now
            DateEdit2.EditValue = Date.Now
            PanelControl1.Visible = False
            PanelControl2.Visible = True
            PanelControl2.Location = New Point(197, 4)
        Else
            TextEdit1.Text = Nothing
            PanelControl1.Visible = True
            PanelControl2.Visible = False
            PanelControl1.Location = New Point(197, 4)
            TextEdit1.Focus()
        End If
    End Sub

    Private Sub XtraForm48_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        DateEdit1.EditValue = Date.Now
        DateEdit2.EditValue = Date.Now

        ' Fixing the culture to en-US keeps the three-letter month in dd-MMM-yyyy English whatever
        ' the machine's regional settings are.
        DateEdit1.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit1.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit1.Properties.Mask.UseMaskAsDisplayFormat = True

        DateEdit2.Properties.Mask.Culture = New CultureInfo("en-US")
        DateEdit2.Properties.Mask.EditMask = "dd-MMM-yyyy"
        DateEdit2.Properties.Mask.UseMaskAsDisplayFormat = True

        GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways

        ' Each option is read from frmMain only once, here, so toggling those check items later
        ' does not change a form that is already open.
        If frmMain.sShowAutoFilterRow.Checked = True Then
            GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            GridView1.OptionsView.ShowAutoFilterRow = False
        End If

        If frmMain.sColumnAutoWidth.Checked = True Then
            GridView1.OptionsView.ColumnAutoWidth = True
        Else
            GridView1.OptionsView.ColumnAutoWidth = False
        End If

        If frmMain.sEnableAppearanceEvenRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If

        If frmMain.sEnableAppearanceOddRow.Checked = True Then
            GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            GridView1.OptionsView.EnableAppearanceOddRow = False
        End If

        If frmMain.sShowColumnHeaders.Checked = True Then
            GridView1.OptionsView.ShowColumnHeaders = True
        Else
            GridView1.OptionsView.ShowColumnHeaders = False
        End If

        If frmMain.sShowFooter.Checked = True Then
            GridView1.OptionsView.ShowFooter = True
        Else
            GridView1.OptionsView.ShowFooter = False
        End If


        ' Set last, after the dates and masks exist, so that the SelectedIndexChanged handler can
        ' run and lay out the date panel when the index changes.
        ComboBoxEdit1.SelectedIndex = 0
    End Sub

    Private Sub sbSearch2_Click(sender As Object, e As EventArgs) Handles sbSearch2.Click
        ' While the main form's button reads "Offline", the search exits without a message.
        If frmMain.btConnect.Caption = "Offline" Then
            Return
        End If

        Try
            ' Clearing the columns as well as the data source lets the grid rebuild its columns
            ' from the new tables instead of keeping the previous layout; BeginUpdate/EndUpdate
            ' makes this a single repaint.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()
            End Try

            Dim column As String = ""
            Dim cmd As String = ""
            Dim cmddetail As String = ""
            ' Mode 0 turns SYSDATE into 'yyyy-MM-dd' text (style 120, first 10 characters) and
            ' compares it as a string. This ignores the time of day, so both end days are fully
            ' included, and the ISO order makes string order match date order.
            If ComboBoxEdit1.SelectedIndex = 0 Then

                column = "SYSDATE"
                cmd = "SELECT * FROM TB_eDIS_FGBARCODE_HEADER WHERE " _
                                  & "CONVERT (VARCHAR(10)," & column & ", 120)  between '" &
                                  Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' " &
                                  "And '" &
                                  Format(DateEdit2.DateTime, "yyyy-MM-dd") & "' ORDER BY ID ASC"

                ' The LEFT JOIN adds the part name from the component master but keeps items with
                ' no matching part, whose COMPONENT_NAME is then null.
                cmddetail = "SELECT 
  A.ID,
  A.SERIALNO,
  A.COMPONENTNO,
  A.COMPONENT,
  B.partname AS 'COMPONENT_NAME',
  A.COMPONENT_CHKDATE,
  A.COMPONENT_BARCODE,
A.PULLCODE,
  A.SYSUSER,
  A.SYSDATE,
A.OLD_COMPONENT_BARCODE,
A.REMARK,
A.SYSDATE_EDIT 
FROM 
  dbo.TB_eDIS_FGBARCODE_ITEM A LEFT JOIN TB_eDIS_MASTER_COMPONENT B ON A.COMPONENT=B.partno WHERE " _
                                      & "CONVERT (VARCHAR(10),A." & column & ", 120)  between '" &
                                      Format(DateEdit1.DateTime, "yyyy-MM-dd") & "' " &
                                      "And '" &
                                      Format(DateEdit2.DateTime, "yyyy-MM-dd") & "' ORDER BY A.ID ASC"
            ElseIf ComboBoxEdit1.SelectedIndex = 1 Then
                Try
                    ' Mode 1 matches SERIALNO exactly; doubling each single quote keeps a typed
                    ' quote inside the SQL literal, so O'1 becomes 'O''1'.
                    column = "SERIALNO"
                    cmd = "SELECT * FROM TB_eDIS_FGBARCODE_HEADER WHERE " & column & "='" & Replace(TextEdit1.Text, "'", "''") & "' " _
                              & "ORDER BY ID ASC"

                    cmddetail = "SELECT 
  A.ID,
  A.SERIALNO,
  A.COMPONENTNO,
  A.COMPONENT,
  B.partname AS 'COMPONENT_NAME',
  A.COMPONENT_CHKDATE,
  A.COMPONENT_BARCODE,
A.PULLCODE,
  A.SYSUSER,
  A.SYSDATE,
A.OLD_COMPONENT_BARCODE,
A.REMARK,
A.SYSDATE_EDIT 
FROM 
  dbo.TB_eDIS_FGBARCODE_ITEM A LEFT JOIN TB_eDIS_MASTER_COMPONENT B ON A.COMPONENT=B.partno WHERE " _
                                      & " A." & column & "='" & Replace(TextEdit1.Text, "'", "''") & "' " _
                                      & "ORDER BY A.ID ASC"
                Catch ex As Exception
                    cmd = ""
                    cmddetail = ""
                End Try

            End If

            Dim ds As New DataSet()
            ' The two queries run one after the other, each on its own connection, so the header
            ' and the detail rows are not read as one consistent snapshot.
            Dim dt As DataTable = ViewDataDataTable(cmd)
            Dim dt2 As DataTable = ViewDataDataTable(cmddetail)
            dt.TableName = "HEADER"
            dt2.TableName = "DETAIL"
            ds.Tables.Add(dt)
            ds.Tables.Add(dt2)
            Try
                ' By default the relation also adds a unique constraint on the header SERIALNO and
                ' a foreign key on the detail SERIALNO. Duplicate header serials or detail rows
                ' without a parent make Add throw; the error is swallowed and the grid binds
                ' without nested rows.
                ds.Relations.Add("ITEMS COMPONENT", dt.Columns("SERIALNO"), dt2.Columns("SERIALNO"))
            Catch ex As Exception

            End Try

            GridControl1.DataSource = ds
            ' DataMember picks HEADER as the master level; the grid reaches DETAIL through the
            ' relation.
            GridControl1.DataMember = "HEADER"
            ' Assumes the master view has a first column after binding, which holds even for zero
            ' rows because Fill keeps the table schema; its footer then shows the header row
            ' count.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            SettingGridview()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fires for each detail view the grid creates when a master row is expanded, so captions and
    ''' formats must be set on every new view. Field names that the detail query does not return,
    ''' such as the ETEST ones, simply never match.
    ''' </summary>
    Private Sub gridControl1_ViewRegistered(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.ViewOperationEventArgs) Handles GridControl1.ViewRegistered
        Dim view As GridView = CType(e.View, GridView)
        For Each col As GridColumn In view.Columns

            If col.FieldName = "SERIALNO" Then
                col.Caption = "Serial No."
            End If
            If col.FieldName = "COMPONENTNO" Then
                col.Caption = "Componment No."
            End If
            If col.FieldName = "COMPONENT" Then
                col.Caption = "Component"
                col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            End If
            If col.FieldName = "COMPONENT_NAME" Then
                col.Caption = "Component Name"
            End If
            If col.FieldName = "COMPONENT_BARCODE" Then
                col.Caption = "Component Barcode"
            End If

            If col.FieldName = "SYSUSER" Then
                col.Caption = "User"
            End If

            If col.FieldName = "PULLCODE" Then
                col.Caption = "PullCode"
            End If

            If col.FieldName = "OLD_COMPONENT_BARCODE" Then
                col.Caption = "Old Component Barcode"
            End If

            If col.FieldName = "REMARK" Then
                col.Caption = "Remark"
            End If


            If col.FieldName = "COMPONENT_CHKDATE" Then
                col.Caption = "Check Date"
                col.DisplayFormat.FormatType = FormatType.DateTime
                col.DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
            End If

            If col.FieldName = "SYSDATE_EDIT" Then
                col.Caption = "Comp. Edit Date"
                col.DisplayFormat.FormatType = FormatType.DateTime
                col.DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
            End If

            If col.FieldName = "SYSDATE" Then
                col.Caption = "Print Date"
                col.DisplayFormat.FormatType = FormatType.DateTime
                col.DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
            End If

            If col.FieldName = "ETEST" Then
                col.Caption = "ETest Status"
            End If
            If col.FieldName = "ETEST_SYSUER" Then
                col.Caption = "ETest User"
            End If

            If col.FieldName = "ETEST_DATE" Then
                col.Caption = "ETest Date"
                col.DisplayFormat.FormatType = FormatType.DateTime
                col.DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
            End If

        Next
        view.BestFitColumns()
    End Sub

    Sub ConSQL()
        con.ConnectionString = Connect.ConnectionString
        con.Open()
    End Sub

    Sub CloseSQL()
        con.Close()
    End Sub

    ''' <summary>
    ''' Opens a fresh connection for each call and closes it when the Using block ends. A query that
    ''' returns no rows still yields a table with its columns.
    ''' </summary>
    Function ViewDataDataTable(ByVal cmd As String) As DataTable

        Dim dt As New DataTable
        Using con As New SqlConnection(Connect.ConnectionString)
            con.Open()
            Dim adapter As New SqlDataAdapter(New SqlCommand(cmd, con))
            adapter.Fill(dt)
        End Using
        Return dt

    End Function

    ''' <summary>
    ''' Resets the grid the same way a search does and clears the serial text, but leaves both dates
    ''' unchanged.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        TextEdit1.Text = Nothing
        TextEdit1.Focus()
    End Sub

    ''' <summary>
    ''' The header query is SELECT *, so which columns exist depends on the table; SetColumnCaption
    ''' and the Nothing checks skip any field that is absent.
    ''' </summary>
    Private Sub SettingGridview()

        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()

        SetColumnCaption(GridView1, "ID", "ID")
        SetColumnCaption(GridView1, "SERIALNO", "Serial No.")
        SetColumnCaption(GridView1, "PARTNO", "Part No.")
        SetColumnCaption(GridView1, "PARTNAME", "Part Name")
        SetColumnCaption(GridView1, "SYSUSER", "User")
        SetColumnCaption(GridView1, "SYSDATE", "Print Date")
        SetColumnCaption(GridView1, "PROD_DATE", "Production Date")

        If GridView1.Columns("PROD_DATE") IsNot Nothing Then
            GridView1.Columns("PROD_DATE").DisplayFormat.FormatType = FormatType.DateTime
            GridView1.Columns("PROD_DATE").DisplayFormat.FormatString = "dd.MM.yyyy"
        End If

        If GridView1.Columns("SYSDATE") IsNot Nothing Then
            GridView1.Columns("SYSDATE").DisplayFormat.FormatType = FormatType.DateTime
            GridView1.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        End If

        ' Group summaries are removed, and every master column gets a checked-list filter popup.
        GridView1.GroupSummary.Clear()

        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

        GridView1.BestFitColumns()
    End Sub

    Private Sub SetColumnCaption(ByVal view As GridView, ByVal fieldName As String, ByVal caption As String)

        ' Looking up a missing field name returns Nothing here, so the caption is only set when
        ' the column exists.
        If view.Columns(fieldName) IsNot Nothing Then
            view.Columns(fieldName).Caption = caption
        End If
    End Sub

    ''' <summary>
    ''' Expanding and collapsing are delegated to shared helpers on Connect, applied to the master
    ''' view.
    ''' </summary>
    Private Sub sbExpand_Click(sender As Object, e As EventArgs) Handles sbExpand.Click
        Connect.ViewExpandAll(GridView1)
    End Sub
    Private Sub sbCollapse_Click(sender As Object, e As EventArgs) Handles sbCollapse.Click
        Connect.ViewCollapseAll(GridView1)
    End Sub

End Class
