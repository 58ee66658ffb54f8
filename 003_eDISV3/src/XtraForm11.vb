' Browses and maintains finished-goods stock rows in TB_eDIS_FGSTOCK on a DevExpress grid. A
' search loads rows for a created-date range, optionally narrowed by part type, then
' SettingGridview captions and formats the generated columns. Focusing a grid row copies its id,
' serial number and remark into the text boxes. The delete, stock-out and remark buttons act on
' the serial number held in txtSN, and each re-runs the search afterwards so the grid shows the
' change. Those three buttons are enabled on load only for an administrator user.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls
Imports System.Globalization

Public Class XtraForm11
  Private _CellColorHelper As CellColorHelper
  Public Sub New()
    ' This call is required by the designer.
    Call InitializeComponent()
    ' Built after InitializeComponent because GridView1 is created by that call.
    _CellColorHelper = New CellColorHelper(GridView1)
    ' Add any initialization after the InitializeComponent() call.

  End Sub
  Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
    ' When the main form's connect button reads Offline, the search does nothing and the grid
    ' keeps what it showed before.
    If frmMain.btConnect.Caption = "Offline" Then Exit Sub
    Dim orders As String
    ' Index 0 sorts by id ascending and any other index sorts descending. The word is concatenated
    ' into the SQL because an ORDER BY direction cannot be passed as a parameter.
    If RadioGroup1.SelectedIndex = 0 Then
      orders = "ASC"
    Else
      orders = "DESC"
    End If
    Dim sqlConn As New SqlConnection(ConnectionString)
    Try
    sqlConn.Open()
    Dim strSelect As String
    ' Index 0 means no part-type filter. Load sets this index to 0, so the first search covers all
    ' types.
    If ComboBoxEdit2.SelectedIndex = 0 Then
      ' CONVERT style 120 turns date_created into yyyy-MM-dd text, and the parameters below are
      ' formatted the same way, so BETWEEN compares whole days inclusively. A row created late on
      ' the DateTo day still matches because its time of day is dropped.
      strSelect = "SELECT  * FROM TB_eDIS_FGSTOCK where CONVERT (VARCHAR(10), date_created,120) between @DateFrom And @DateTo order by id " & orders & ""
    Else
      strSelect = "SELECT  * FROM TB_eDIS_FGSTOCK where parttype=@PartType and CONVERT (VARCHAR(10), date_created,120) between @DateFrom And @DateTo order by id " & orders & ""
    End If
    Dim DA As New SqlDataAdapter(strSelect, sqlConn)
    ' The combo text is compared directly with parttype, so the list items must match the stored
    ' values. @PartType is added in both branches even though the first query never references
    ' it.
    DA.SelectCommand.Parameters.AddWithValue("@PartType", ComboBoxEdit2.Text)
    ' Only the date part of each editor is used. If DateFrom is later than DateTo, BETWEEN matches
    ' nothing and an empty table is bound.
    DA.SelectCommand.Parameters.AddWithValue("@DateFrom", Format$(DateEdit1.DateTime, "yyyy-MM-dd"))
    DA.SelectCommand.Parameters.AddWithValue("@DateTo", Format$(DateEdit2.DateTime, "yyyy-MM-dd"))
    Dim ds As New DataSet
    DA.Fill(ds)
    ' The grid generates its columns from this table's columns, and SettingGridview later looks
    ' those columns up by name.
    GridControl1.DataSource = ds.Tables(0)
    Catch ex As Exception
      XtraMessageBox.Show(ex.Message, "Error!")
      ' Exit Sub inside Catch still runs Finally, so the connection closes, but the column fitting
      ' and SettingGridview below are skipped.
      Exit Sub
    Finally
      sqlConn.Close()
    End Try
    GridView1.BestFitColumns()
    ' Column 0 gets a Count summary, which appears in the footer when the ShowFooter option copied
    ' on load is on.
    GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
    ' Called outside the Try, so errors raised in it are not caught here.
    Call SettingGridview()
  End Sub

  Private Sub XtraForm11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    WindowState = FormWindowState.Maximized
    DateEdit1.EditValue = Date.Now
    DateEdit2.EditValue = Date.Now
    ' Both date editors get an en-US culture and a dd-MMM-yyyy mask, so month abbreviations
    ' display in English whatever the machine culture is. The SQL parameters use the editors'
    ' DateTime, not this text.
    DirectCast(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
    DirectCast(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
    DirectCast(DateEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
    DirectCast(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.Culture = New System.Globalization.CultureInfo("en-US")
    DirectCast(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "dd-MMM-yyyy"
    DirectCast(DateEdit2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
    GridView1.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
    ' Each grid view option mirrors the matching check item on the main form, read once when this
    ' form loads.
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
    ComboBoxEdit2.SelectedIndex = 0
    ' The comparison with ADMINISTRATOR is exact and case-sensitive. Any other caption disables
    ' delete, stock-out and remark.
    If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
      sbDelete.Enabled = True
      sbStock.Enabled = True
      sbRemark.Enabled = True
    Else
      sbDelete.Enabled = False
      sbStock.Enabled = False
      sbRemark.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' BeginUpdate/EndUpdate stop the grid from repainting between removing the columns and
  ''' unbinding, and EndUpdate runs even if either step throws.
  ''' </summary>
  Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
    GridControl1.BeginUpdate()
    Try
      GridView1.Columns.Clear()
      GridControl1.DataSource = Nothing
    Finally
      GridControl1.EndUpdate()
    End Try
  End Sub
  ''' <summary>
  ''' Looks up each column by its database field name, so the query result must contain every field
  ''' named below. If one is missing, that caption or format assignment fails, and the caller has no
  ''' handler around this call.
  ''' </summary>
  Private Sub SettingGridview()
    Dim ViewToCopy As GridView = CType(GridControl1.FocusedView, GridView)
    GridView1.OptionsFind.AlwaysVisible = False
    GridView1.ExpandAllGroups()
    GridView1.Columns("id").Caption = "ID"
    GridView1.Columns("model").Caption = "Model"
    GridView1.Columns("partno").Caption = "Part No."
    GridView1.Columns("partname").Caption = "Part Name"
    GridView1.Columns("partcode").Caption = "Part Code"
    GridView1.Columns("serialno").Caption = "Serial No."
    GridView1.Columns("date_created").Caption = "Created Date"
    GridView1.Columns("status_delivery").Caption = "Delivery Status"
    GridView1.Columns("date_delivery").Caption = "Delivery Date"
    GridView1.Columns("remark").Caption = "Remark"
    GridView1.Columns("parttype").Caption = "Type"
    GridView1.GroupSummary.Clear()
    ' Both date columns get an explicit format showing date and time, unlike the date-only editors
    ' used to choose the search range.
    GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
    GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
    GridView1.Columns("date_delivery").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
    GridView1.Columns("date_delivery").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
    GridView1.BestFitColumns()
    ' Every column's filter popup becomes a checked list, so header filter menus offer a checkbox
    ' for each value.
    For index As Integer = 0 To GridView1.Columns.Count - 1
      GridView1.Columns(index).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
    Next
  End Sub

  ''' <summary>
  ''' Removes every row with the serial number in txtSN from the stock, barcode header and barcode
  ''' item tables, but only after a confirmation prompt.
  ''' </summary>
  Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
    Try
      If txtSN.Text <> "" Then
        If XtraMessageBox.Show("คุณต้องการลบ S/N : " & txtSN.Text & " ?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then
          Using sqlConn As New SqlConnection(ConnectionString)
            sqlConn.Open()
            ' All three deletes share one transaction. If any of them fails, everything rolls back
            ' and the error is rethrown to the message in the outer Catch.
            Using sqlTran As SqlTransaction = sqlConn.BeginTransaction
              Try
                Using sqlComm As New SqlCommand
                  sqlComm.Connection = sqlConn
                  sqlComm.Transaction = sqlTran
                  With sqlComm
                    ' The serial number is trimmed before matching here. The stock-out and remark
                    ' updates send txtSN as it was typed.
                    .Parameters.Add("@SN", SqlDbType.VarChar).Value = txtSN.Text.Trim
                    .CommandText = "DELETE FROM TB_eDIS_FGSTOCK WHERE SERIALNO = @SN"
                    .ExecuteNonQuery()
                    .CommandText = "DELETE FROM TB_eDIS_FGBARCODE_HEADER WHERE SERIALNO = @SN"
                    .ExecuteNonQuery()
                    .CommandText = "DELETE FROM TB_eDIS_FGBARCODE_ITEM WHERE SERIALNO = @SN"
                    .ExecuteNonQuery()
                  End With
                End Using
                sqlTran.Commit()
              Catch ex As Exception
                sqlTran.Rollback()
                Throw
              End Try
            End Using
          End Using
          ' Only txtID is cleared here, so txtSN keeps the deleted serial until a grid focus
          ' change overwrites it.
          txtID.Text = Nothing
          txtID.Focus()
          sbSearch.PerformClick()
        End If
      Else
        XtraMessageBox.Show("กรุณาเลือก S/N ที่ต้องการลบ!!")
      End If
    Catch ex As Exception
      XtraMessageBox.Show(ex.Message, "Error!")
    End Try
  End Sub

  Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
    ' FormName is set before the dialog opens, so it holds this form's name while the modal dialog
    ' runs.
    FormName = Me.Name
    XtraForm13.ShowDialog()
    XtraForm13.Focus()
  End Sub

  ''' <summary>
  ''' Marks the serial number in txtSN as delivered by setting status_delivery to 1. The Delivery
  ''' Status column shows the new value after the search re-runs.
  ''' </summary>
  Private Sub sbStock_Click(sender As Object, e As EventArgs) Handles sbStock.Click
    Try
      If txtSN.Text <> "" Then
        Dim msgr As DialogResult
        msgr = XtraMessageBox.Show("คุณต้องการตัดสต๊อค S/N :" & txtSN.Text & "  ?", "ยืนยัน", MessageBoxButtons.YesNo)
        If msgr = Windows.Forms.DialogResult.Yes Then
          Dim con As New SqlConnection
          Dim com As New SqlCommand
          Dim da As New SqlDataAdapter
          Dim ds As New DataSet
          Try
            con.ConnectionString = ConnectionString
            con.Open()
            com.Connection = con
            ' Updates every stock row with that serial number. A serial with no matching row
            ' changes nothing and raises no error, and the form still clears its boxes and
            ' searches again.
            com.CommandText = "update TB_eDIS_FGSTOCK set status_delivery=1 WHERE serialno=@SN"
            com.Parameters.AddWithValue("@SN", txtSN.Text)
            com.ExecuteNonQuery()
          Finally
            ' The connection closes even when the update throws. The exception then reaches the
            ' outer Catch, which shows it, and the boxes are not cleared.
            con.Close()
          End Try
          txtID.Text = Nothing
          txtRemark.Text = Nothing
          txtSN.Text = Nothing
          txtID.Focus()
          sbSearch.PerformClick()
        Else
          Exit Sub
        End If
      Else
        XtraMessageBox.Show("กรุณาเลือก S/N ที่ต้องการตัดสต๊อค!!")
      End If
    Catch ex As Exception
      XtraMessageBox.Show(ex.Message.ToString, "Error!")
    End Try
  End Sub

  Private Sub GridView1_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles GridView1.FocusedColumnChanged
    Try
      Dim View As GridView = TryCast(sender, GridView)
      ' Both focus events fill the same boxes. With no row focused, GetRowCellValue returns
      ' Nothing and ToString throws. The empty Catch here then leaves the boxes holding their
      ' previous values.
      Dim id As String = CType(View.GetRowCellValue(GridView1.FocusedRowHandle, "id"), String)
      Dim serial As String = (View.GetRowCellValue(GridView1.FocusedRowHandle, "serialno")).ToString
      Dim remark As String = (View.GetRowCellValue(GridView1.FocusedRowHandle, "remark")).ToString
      txtID.Text = id
      txtSN.Text = serial
      txtRemark.Text = remark
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Overwrites the remark of every stock row with the serial number in txtSN. An empty txtRemark
  ''' stores an empty string, not NULL.
  ''' </summary>
  Private Sub sbRemark_Click(sender As Object, e As EventArgs) Handles sbRemark.Click
    Try
      If txtSN.Text <> "" Then
        Dim msgr As DialogResult
        msgr = XtraMessageBox.Show("คุณต้องการแก้ไขหมายเหตุ S/N :" & txtSN.Text & "  ?", "ยืนยัน", MessageBoxButtons.YesNo)
        If msgr = Windows.Forms.DialogResult.Yes Then
          Dim con As New SqlConnection
          Dim com As New SqlCommand
          Dim da As New SqlDataAdapter
          Dim ds As New DataSet
          Try
            con.ConnectionString = ConnectionString
            con.Open()
            com.Connection = con
            com.CommandText = "update TB_eDIS_FGSTOCK set remark=@Remark WHERE serialno=@SN"
            com.Parameters.AddWithValue("@Remark", txtRemark.Text)
            com.Parameters.AddWithValue("@SN", txtSN.Text)
            com.ExecuteNonQuery()
          Finally
            con.Close()
          End Try
          ' All three boxes are cleared, so another action needs a grid row to be focused again
          ' first.
          txtID.Text = Nothing
          txtRemark.Text = Nothing
          txtSN.Text = Nothing
          txtID.Focus()
          sbSearch.PerformClick()
        Else
          Exit Sub
        End If
      Else
        XtraMessageBox.Show("กรุณากรอก S/N ที่ต้องการตัดสต๊อค!!")
      End If
    Catch ex As Exception
      XtraMessageBox.Show(ex.Message.ToString, "Error!")
    End Try
  End Sub

  ''' <summary>
  ''' Unlike the column handler, a failure here empties all three boxes. When a search returns no
  ''' rows, the action buttons then find txtSN empty and show their prompt instead of acting on a
  ''' stale serial.
  ''' </summary>
  Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
    Try
      Dim View As GridView = TryCast(sender, GridView)
      Dim id As String = CType(View.GetRowCellValue(GridView1.FocusedRowHandle, "id"), String)
      Dim serial As String = (View.GetRowCellValue(GridView1.FocusedRowHandle, "serialno")).ToString
      Dim remark As String = (View.GetRowCellValue(GridView1.FocusedRowHandle, "remark")).ToString
      txtID.Text = id
      txtSN.Text = serial
      txtRemark.Text = remark
    Catch ex As Exception
      txtID.Text = Nothing
      txtSN.Text = Nothing
      txtRemark.Text = Nothing
    End Try
  End Sub
End Class
