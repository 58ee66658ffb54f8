' Lets a user look up a JIS sheet's delivered COCKPIT rows and cancel that delivery. The sheet
' number typed in txtJIS is the only input, and every step reads it. sbSearch_Click shows the
' sheet's rows with delivery_status=1 in the grid. sbConfirm_Click first calls getBarcode to check
' that delivered rows exist, then asks the user to confirm. After that, getSN runs before the
' finished-goods stock reset, and the JIS rows are reset last. Both the search and the cancel do
' nothing while the main form's connect button reads "Offline".
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Public Class XtraForm9
     ''' <summary>
     ''' Set by getSN to the barcode of the sheet's first COCKPIT row.
     ''' </summary>
     Private sn As String
    ''' <summary>
    ''' Pressing Enter with text in the sheet box runs the search as if sbSearch were clicked, and
    ''' an empty box is ignored.
    ''' </summary>
    Private Sub txtJIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJIS.KeyPress
        With e
            If .KeyChar = ChrW(Keys.Enter) Then
                If txtJIS.Text <> "" Then
                    sbSearch.PerformClick()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies each display toggle from the main form's checked menu items onto GridView1, so this
    ''' grid follows the same view settings as the rest of the application.
    ''' </summary>
    Private Sub XtraForm9_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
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
    End Sub
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        If frmMain.btConnect.Caption = "Offline" Then
            Exit Sub

        End If
        Try
            ' The BeginUpdate/EndUpdate pair sits in Try/Finally so the grid repaints once and is
            ' not left locked if clearing throws. Clearing the columns lets the grid build fresh
            ' ones from the new table's schema when it is rebound.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()
            End Try
            Using connection As New SqlConnection(Connect.ConnectionString)
            connection.Open()
            ' Only COCKPIT rows of the typed sheet that are still marked delivered are listed. An
            ' unknown or already cancelled sheet fills an empty table, so the grid comes up empty
            ' rather than raising an error.
            Dim strsql As String = "SELECT  id,
  delivery_status,
  sheetno,
  startcsn,
  reqarrivetime,model,
  partno,
  partname,date_sys,
  delivery_date,
  barcode,
  partcode FROM TB_eDIS_JIS where sheetno=@sheetno and parttype='COCKPIT' and delivery_status=1"
            Dim adapter As New SqlDataAdapter(strsql, connection)
            adapter.SelectCommand.Parameters.AddWithValue("@sheetno", txtJIS.Text)
            Dim ds As New DataSet()
            adapter.Fill(ds)
            GridControl1.DataSource = ds.Tables(0)
            connection.Close()
            End Using
            GridView1.BestFitColumns()
            ' Column 0 is id, the first selected field, so its footer summary shows how many rows
            ' the sheet has.
            GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
            ' Must run after binding, because SettingGridview looks up the columns by their field
            ' names and those columns only exist once the table is bound.
            Call SettingGridview()
        Catch ex As Exception
            ' A failure at any point, from opening the connection to captioning the columns, is
            ' shown as a message, and the grid stays cleared.
            XtraMessageBox.Show(ex.Message.ToString)
            Exit Sub
        End Try
    End Sub
    Private Sub SettingGridview()
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(GridControl1.FocusedView, DevExpress.XtraGrid.Views.Grid.GridView)

        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("sheetno").Caption = "Sheet No."
        GridView1.Columns("startcsn").Caption = "Start CSN"
        GridView1.Columns("reqarrivetime").Caption = "Req Arrive Time"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partname").Caption = "Part Name"
        GridView1.Columns("date_sys").Caption = "Date Created"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("barcode").Caption = "FG Barcode"
        GridView1.GroupSummary.Clear()
        GridView1.Columns("date_sys").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_sys").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("delivery_status").Caption = "Delivery Status"
        GridView1.Columns("delivery_date").Caption = "Delivery Date"
        GridView1.Columns("delivery_date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("delivery_date").DisplayFormat.FormatString = "yyyy-MM-dd HH:mm:ss"
        GridView1.BestFitColumns()
        ' Every column gets a checked-list filter popup, including columns added by a future
        ' change to the query.
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub
    ''' <summary>
    ''' ExecuteScalar returns the first column of the first matching row, which is id, and CBool
    ''' turns it into the result. When no row matches, ExecuteScalar returns Nothing and CBool gives
    ''' False. A True result therefore means the sheet has at least one delivered COCKPIT row.
    ''' Exceptions reach the caller's Catch.
    ''' </summary>
    Private Function getBarcode(sheetNo As String) As Boolean
        Dim strsql As String
        Using Connection As SqlConnection = New SqlConnection(Connect.ConnectionString)
        strsql = "SELECT  id,
  delivery_status,
  sheetno,
  startcsn,
  reqarrivetime,model,
  partno,
  partname,date_sys,
  delivery_date,
  barcode,
  partcode FROM TB_eDIS_JIS where sheetno=@sheetno and parttype='COCKPIT' and delivery_status=1"
        Dim sqlCommand As SqlCommand = New SqlCommand(strsql, Connection)
        sqlCommand.Parameters.AddWithValue("@sheetno", sheetNo)
        Connection.Open()
        Dim Result As Boolean = CBool(sqlCommand.ExecuteScalar())
        Connection.Close()
        Return Result
        End Using
    End Function
    Private serialbarcode As String
    Function GetSerialNumber(ByVal sheetNo As String)
        Try
            Dim reader As SqlDataReader
            Dim connection As New SqlConnection()
            connection.ConnectionString = Connect.ConnectionString
            connection.Open()
            Dim query As String = "SELECT  id,
    delivery_status,
    sheetno,
    startcsn,
    reqarrivetime,model,
    partno,
    partname,date_sys,
    delivery_date,
    barcode,
    partcode FROM TB_eDIS_JIS where sheetno=@sheetno and parttype='COCKPIT' and delivery_status=1"
            Dim command As SqlCommand = New SqlCommand(query, connection)
            command.Parameters.AddWithValue("@sheetno", sheetNo)
            reader = command.ExecuteReader()
            If reader.HasRows Then
                While (reader.Read())
                    serialbarcode = reader.Item("barcode")
                End While
            Else
                serialbarcode = Nothing
            End If
            reader.Close()

            connection.Close()

        Catch ex As Exception

        End Try
    End Function
    Private Sub sbConfirm_Click(sender As Object, e As EventArgs) Handles sbConfirm.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then
                Exit Sub
            End If
            ' Cancelling is offered only while the sheet still has delivered rows. Otherwise the
            ' click ends silently with no message.
            If getBarcode(txtJIS.Text) = True Then
                If XtraMessageBox.Show("คุณต้องการยกเลิกการส่ง JIS หมายเลข  :" & txtJIS.Text & " ใช่หรือไม่ ?", " ยืนยัน ?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' getSN succeeds for any COCKPIT row of the sheet whatever its status, so once
                    ' getBarcode has returned True this check normally passes as well.
                    If getSN(txtJIS.Text) = True Then
                        Dim cn As New SqlConnection()
                        Dim cm As New SqlCommand()

                        Dim da As New SqlDataAdapter()
                        Dim ds As New DataSet()
                        Try
                            cn.ConnectionString = Connect.ConnectionString
                            cn.Open()
                            cm.Connection = cn
                            ' This must run before the JIS update below. That update nulls the
                            ' barcodes of the sheet's rows, which link the sheet to its
                            ' finished-goods stock rows.
                            cm.CommandText = "UPDATE TB_eDIS_FGSTOCK SET  status_delivery=0,date_delivery=null where serialno IN (SELECT barcode FROM TB_eDIS_JIS WHERE sheetno=@sheetno and parttype='COCKPIT') and parttype='COCKPIT'"
                            cm.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                            cm.ExecuteNonQuery()
                        Finally
                            cn.Close()
                        End Try
                    End If
                    ' This update runs once the user has said Yes, whatever getSN returned. It
                    ' sets every COCKPIT row of the sheet back to delivery_status 0 and clears its
                    ' part code, barcode, delivery user and date. Afterwards getBarcode returns
                    ' False for the sheet, so confirming a second time does nothing.
                    Dim cn3 As New SqlConnection()
                    Dim cm3 As New SqlCommand()
                    Try
                        cn3.ConnectionString = Connect.ConnectionString
                        cn3.Open()
                        cm3.Connection = cn3
                        cm3.CommandText = "UPDATE TB_eDIS_JIS SET delivery_status=0,partcode=null,barcode=null,delivery_user=null,delivery_date=null where sheetno =@sheetno and parttype='COCKPIT'"
                        cm3.Parameters.AddWithValue("@sheetno", txtJIS.Text)
                        cm3.ExecuteNonQuery()
                        XtraMessageBox.Show("ยกเลิกสำเร็จ!!")
                        ' The rows on screen no longer match the search, so the form is cleared to
                        ' match.
                        sbClear.PerformClick()
                    Finally
                        cn3.Close()
                    End Try
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the first COCKPIT row for the sheet whatever its delivery_status and keeps its barcode
    ''' in sn. Returns False when no row exists. Exceptions are passed on to the caller.
    ''' </summary>
    Private Function getSN(Sheetno As String) As Boolean
        Try
            Dim reader As SqlDataReader
            Using connection As New SqlConnection()
            connection.ConnectionString = Connect.ConnectionString
            connection.Open()
            Dim query As String = "SELECT * FROM TB_eDIS_JIS  WHERE sheetno= @sheetno and parttype='COCKPIT'"
            Dim command As SqlCommand = New SqlCommand(query, connection)
            command.Parameters.AddWithValue("@sheetno", Sheetno)
            reader = command.ExecuteReader()
            ' The loop stops after the first row read. When a sheet has several COCKPIT rows, sn
            ' takes whichever row the server returns first, because the query has no ORDER BY.
            If reader.HasRows Then
                While (reader.Read())
                    sn = reader.Item("barcode").ToString
                    ' Assigning to the function's own name sets the value it returns.
                    getSN = True
                    Exit While
                End While
            Else
                sn = Nothing
                getSN = False
            End If
            reader.Close()

            connection.Close()
            End Using

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Clears the grid the same way the search does, then empties the sheet box and puts focus
    ''' there for the next entry.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        GridControl1.BeginUpdate()
        Try
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        txtJIS.Text = Nothing
        txtJIS.Focus()
    End Sub
End Class
