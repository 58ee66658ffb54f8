' Records finished-goods serial numbers scanned into a text box. Each serial is checked against
' the production order plan, rejected if it is already in stock, and matched to a master part by
' its leading characters; it is then inserted into the stock table and flagged in the plan.
' sbAdd_Click drives this flow, calling getProdOrderPlan, getStock and getMaster in that order.
' getMaster also fills the form-level part fields that the insert and the result labels read
' afterward. Each saved scan is also appended to an in-memory DataTable shown in GridView1, whose
' display options are copied from frmMain's settings on load.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.Data


Public Class XtraForm10

    ''' <summary>
    ''' Part fields filled by getMaster from the matching master row and read by sbAdd_Click for the
    ''' grid row, the stock insert and the labels; getMaster sets them to Nothing when no master row
    ''' matches.
    ''' </summary>
    Private model As String
    Private partno As String
    Private Codepart As String
    Private detail As String
    Private TypePart As String
    Private tid As String
    Private tTrim_on As String
    Private tT_on As String
    Private tFlag As Boolean
    Private tPrint As Boolean
    Private tDate As DateTime
    Private tempMax As Integer
    ''' <summary>
    ''' Running row number for the on-screen grid only: it starts at 0, so the first saved scan
    ''' shows as 1, and it is never written to the database.
    ''' </summary>
    Private id As Integer = 0
    Dim AdddsPubs As New DataSet("AddPubs")
    ''' <summary>
    ''' This holds Nothing until the Load handler replaces it with a new table carrying the grid's
    ''' columns, so no rows can be added before Load has run.
    ''' </summary>
    Dim table As DataTable = AdddsPubs.Tables("TB_SEQ")

    Private Sub XtraForm10_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' Each display option of GridView1 mirrors the checked state of the matching item on
        ' frmMain at the moment the form loads.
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

        ' Column names must match those SettingGridview looks up by name, and their order matches
        ' the values passed to Rows.Add in sbAdd_Click.
        table = New DataTable
        table.Columns.Add("id", GetType(Integer))
        table.Columns.Add("model", GetType(String))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("partname", GetType(String))
        table.Columns.Add("serialno", GetType(String))
        table.Columns.Add("date_created", GetType(DateTime))
        GridControl1.DataSource = table
        ' This is called after DataSource is set, so the grid already has columns to caption and
        ' format.
        SettingGridview()
    End Sub

    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        Try
            ' When the main form shows as offline, the scan is ignored without a message and the
            ' text box keeps its content.
            If frmMain.btConnect.Caption = "Offline" Then Return

            ' The checks run in a fixed order: the serial must be in the production order plan,
            ' must not already be in stock, and must match a master part code. Each failure shows
            ' a red status, clears the part labels, echoes the rejected serial and empties the
            ' box.
            If getProdOrderPlan(txtSN.Text) = False Then
                lbStatus.Text = "ไม่มีในระบบสั่งผลิต!!"
                lbStatus.ForeColor = Color.White
                lbStatus.BackColor = Color.Red
                lbPartNo.Text = Nothing
                lbPartName.Text = Nothing
                lbPartCode.Text = Nothing
                lbModel.Text = Nothing
                lbSN.Text = txtSN.Text
                txtSN.Text = Nothing
                txtSN.Focus()
                Return
            End If

            If getStock(txtSN.Text) = True Then
                lbStatus.Text = "ข้อมูลซ้ำ"
                lbStatus.ForeColor = Color.White
                lbStatus.BackColor = Color.Red
                lbPartNo.Text = Nothing
                lbPartName.Text = Nothing
                lbPartCode.Text = Nothing
                lbModel.Text = Nothing
                lbSN.Text = txtSN.Text
                txtSN.Text = Nothing
                txtSN.Focus()
                Return
            End If

            Dim tstatus As String
            Dim tPartCode As String
            ' This tries prefixes of the serial from 4 up to 8 characters, shortest first, and
            ' stops at the first one found in the master table. For ABCD1234X it tries ABCD,
            ' ABCD1, ABCD12 and so on. Mid returns the whole text when asked for more, so a
            ' 5-character serial is looked up unchanged for lengths 5 through 8.
            For i As Integer = 4 To 8
                tPartCode = Mid(txtSN.Text, 1, i)

                ' getMaster fills model, partno, detail, Codepart and TypePart as a side effect,
                ' so it must run before the row and the insert below use them.
                If getMaster(tPartCode) = True Then
                    id = id + 1
                    ' The grid row gets the local clock time while the database row gets the
                    ' server's GETDATE(), so the two timestamps can differ.
                    table.Rows.Add(id, model, partno, detail, txtSN.Text, DateTime.Now)

                    ' Sorting the id column descending keeps the newest scan at the top.
                    GridView1.Columns(0).SortOrder = ColumnSortOrder.Descending
                    GridView1.BestFitColumns()

                    Dim cn As SqlConnection = New SqlConnection
                    Dim cmd As SqlCommand = New SqlCommand
                    Dim sda As SqlDataAdapter = New SqlDataAdapter
                    Dim dsPubs As DataSet = New DataSet
                    cn.ConnectionString = ConnectionString
                    cn.Open()
                    cmd.Connection = cn
                    ' The part code stored here is the matched prefix, while the label below shows
                    ' Codepart as read from the master row.
                    cmd.CommandText = "insert into TB_eDIS_FGSTOCK " &
                        "(model,partno,partname,partcode,serialno,date_created,parttype) VALUES " &
                        "(@model,@partno,@partname,@partcode,@serialno,GETDATE(),@parttype)"
                    cmd.Parameters.AddWithValue("@model", model)
                    cmd.Parameters.AddWithValue("@partno", partno)
                    cmd.Parameters.AddWithValue("@partname", detail)
                    cmd.Parameters.AddWithValue("@partcode", tPartCode)
                    cmd.Parameters.AddWithValue("@serialno", txtSN.Text)
                    cmd.Parameters.AddWithValue("@parttype", TypePart)
                    cmd.ExecuteNonQuery()
                    cn.Close()

                    Dim cnS As SqlConnection = New SqlConnection
                    Dim cmdS As SqlCommand = New SqlCommand
                    Dim sdaS As SqlDataAdapter = New SqlDataAdapter
                    Dim dsPubsS As DataSet = New DataSet
                    cnS.ConnectionString = ConnectionString
                    cnS.Open()
                    cmdS.Connection = cnS
                    ' This marks every plan row with this serial as taken into stock. It runs as a
                    ' separate command after the insert, so if it throws, the inserted stock row
                    ' stays and the exception goes to the message box.
                    cmdS.CommandText = "UPDATE TB_eDIS_PRODUCTION_ORDER_PLAN SET status_fgstock=1 " & _
                        "WHERE serialno=@serialno"
                    cmdS.Parameters.AddWithValue("@serialno", txtSN.Text)
                    cmdS.ExecuteNonQuery()
                    cnS.Close()

                    ' A non-empty tstatus tells the check after the loop that a match was saved.
                    tstatus = tPartCode
                    lbPartNo.Text = partno
                    lbPartName.Text = detail
                    lbPartCode.Text = Codepart
                    lbModel.Text = model
                    lbSN.Text = txtSN.Text
                    lbStatus.Text = "บันทึกเรียบร้อย"
                    lbStatus.ForeColor = Color.White
                    lbStatus.BackColor = Color.DarkGreen
                    txtSN.Text = Nothing
                    txtSN.Focus()

                    Exit For
                Else
                    tstatus = ""
                End If
            Next
            ' An empty tstatus here means that none of the tried prefixes matched a master part
            ' code.
            If tstatus = "" Then
                lbStatus.Text = "ไม่มี partcode นี้ในระบบ!"
                lbStatus.ForeColor = Color.White
                lbStatus.BackColor = Color.Red
                lbPartNo.Text = Nothing
                lbPartName.Text = Nothing
                lbPartCode.Text = Nothing
                lbModel.Text = Nothing
                lbSN.Text = txtSN.Text
                txtSN.Text = Nothing
                txtSN.Focus()
            End If

        Catch ex As Exception
            ' Any exception ends the scan with a message box, and the labels and text box keep
            ' whatever state they had reached.
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub txtSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSN.KeyPress
        Select Case e.KeyChar
            ' Enter, from the keyboard or from a scanner that sends it, saves the serial through
            ' the same click handler.
            Case ChrW(Keys.Enter)
                sbAdd.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Returns True when a master row has the given part code, copying only the first such row's
    ''' fields into the form fields. When no row matches, it clears them and returns False. If the
    ''' query throws, the exception is swallowed and the function returns its default False without
    ''' touching the fields.
    ''' </summary>
    Private Function getMaster(ByVal partcode As String) As Boolean
        Try
            Dim cn As SqlConnection = New SqlConnection
            cn.ConnectionString = ConnectionString
            cn.Open()
            Dim sql As String = "SELECT * FROM " & _
                "TB_eDIS_MASTER " & _
                " WHERE partcode= @partcode"
            Dim cmd As SqlCommand = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@partcode", partcode)
            Dim dr As SqlDataReader = cmd.ExecuteReader()

            If dr.HasRows Then
                While (dr.Read())
                    model = dr.Item("model").ToString
                    partno = dr.Item("partno").ToString
                    detail = dr.Item("detail").ToString
                    Codepart = dr.Item("partcode").ToString
                    TypePart = dr.Item("parttype").ToString

                    dr.Close()
                    cn.Close()
                    getMaster = True
                    Exit Function
                End While
            Else
                model = Nothing
                partno = Nothing
                detail = Nothing
                Codepart = Nothing
                TypePart = Nothing
                dr.Close()
                cn.Close()
                getMaster = False
                Exit Function
            End If
            dr.Close()
            cn.Close()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns True when the serial already has a row in the stock table, which the caller treats
    ''' as a duplicate scan. A swallowed exception leaves the result False, the same as not found.
    ''' </summary>
    Private Function getStock(ByVal serialno As String) As Boolean
        Try
            Dim cn As SqlConnection = New SqlConnection
            cn.ConnectionString = ConnectionString
            cn.Open()
            Dim sql As String = "SELECT * FROM " & _
                "TB_eDIS_FGSTOCK " & _
                " WHERE serialno= @serialno"
            Dim cmd As SqlCommand = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@serialno", serialno)
            Dim dr As SqlDataReader = cmd.ExecuteReader()

            If dr.HasRows Then
                While (dr.Read())
                    dr.Close()
                    cn.Close()
                    getStock = True
                    Exit Function
                End While
            Else
                dr.Close()
                cn.Close()
                getStock = False
                Exit Function
            End If
            dr.Close()
            cn.Close()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns True when the serial exists in the production order plan; only existence is checked,
    ''' not status_fgstock. A swallowed exception yields False, which the caller reports as not in
    ''' the plan.
    ''' </summary>
    Private Function getProdOrderPlan(ByVal serialno As String) As Boolean
        Try
            Dim cn As SqlConnection = New SqlConnection
            cn.ConnectionString = ConnectionString
            cn.Open()
            Dim sql As String = "SELECT * FROM " & _
                "TB_eDIS_PRODUCTION_ORDER_PLAN " & _
                " WHERE serialno= @serialno"
            Dim cmd As SqlCommand = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@serialno", serialno)
            Dim dr As SqlDataReader = cmd.ExecuteReader()

            If dr.HasRows Then
                While (dr.Read())
                    dr.Close()
                    cn.Close()
                    getProdOrderPlan = True
                    Exit Function
                End While
            Else
                dr.Close()
                cn.Close()
                getProdOrderPlan = False
                Exit Function
            End If
            dr.Close()
            cn.Close()
        Catch ex As Exception

        End Try
    End Function


    Private Sub SettingGridview()
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = GridControl1.FocusedView
        GridView1.OptionsFind.AlwaysVisible = False
        GridView1.ExpandAllGroups()

        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("partname").Caption = "Part Name"
        GridView1.Columns("serialno").Caption = "Serial No."

        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        ' Column 0 is id, so its Count summary shows in the footer how many scans this form has
        ' saved.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count

        GridView1.GroupSummary.Clear()

        GridView1.BestFitColumns()

        ' Every column gets a checked-list filter popup, so users can tick values instead of
        ' typing filter conditions.
        For i As Integer = 0 To GridView1.Columns.Count - 1 Step 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub

End Class
