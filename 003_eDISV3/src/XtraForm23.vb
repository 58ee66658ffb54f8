' Lists master parts with their component counts and lets a user edit the bill of materials for
' one selected finished-goods part. Load and sbRefresh_Click fill the left grid (GridView2) from
' TB_eDIS_MASTER and query TB_eDIS_BOMLIST for each part. Clicking a row there stores its part
' number in hPartFG, and GetTable then fills GridView1 with every component from
' TB_eDIS_MASTER_COMPONENT. Existing links come back checked, with their qty and chkdup. Save uses
' hPartFG to insert, update or delete the BOMLIST link for each component row, then refreshes the
' left grid. getFGComponent hands qty and chkdup back through the form fields tempQty and
' tempChkdup, so a caller must read them right after calling it.
Imports System
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data
Public Class XtraForm23

    ''' <summary>
    ''' Builds table2 and binds it to GridControl2. Each master row costs two more queries (getFG
    ''' and getCountComponent), each on its own connection, so 100 parts means 201 round trips.
    ''' sbRefresh_Click repeats this load logic, so a change here must be made there as well.
    ''' </summary>
    Sub XtraForm23_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        table2 = New DataTable()
        table2.Columns.Add("model", GetType(String))
        table2.Columns.Add("partno", GetType(String))
        table2.Columns.Add("partname", GetType(String))
        table2.Columns.Add("component", GetType(Boolean))
        table2.Columns.Add("qty", GetType(Int16))

        Dim sql As String = String.Empty
        ' The detail column is copied into table2's partname column.
        sql = "SELECT model,partno,detail FROM TB_eDIS_MASTER order by model,partno asc"
        Dim _con As New SqlConnection(Connect.ConnectionString)

        _con.Open()
        Dim adapter As New SqlDataAdapter(sql, _con)
        Dim ds As New DataSet("Pubs")
        Dim table As DataTable


        ' FillSchema followed by Fill loads the result under the key TB_SEQ, which is only a name
        ' inside this DataSet.
        adapter.FillSchema(ds, SchemaType.Source, "TB_SEQ")
        adapter.Fill(ds, "TB_SEQ")
        _con.Close()
        table = ds.Tables("TB_SEQ")
        Dim dr2 As DataRow

        Dim boolComponent As Boolean
        Dim intCountComponent As Int16
        For Each dr2 In table.Rows
            ' getFG gives False for a part with no BOM rows, because ExecuteScalar then returns
            ' Nothing and CBool(Nothing) is False.
            boolComponent = getFG(dr2("partno").ToString())
            ' The Integer count is narrowed into an Int16 variable and column, so a count above
            ' 32767 would overflow.
            intCountComponent = getCountComponent(dr2("partno").ToString())
            table2.Rows.Add(dr2("model").ToString(), dr2("partno").ToString(), dr2("detail").ToString(), boolComponent, intCountComponent)
        Next


        GridControl2.DataSource = table2

        GridView2.Columns("model").Caption = "Model"
        GridView2.Columns("partno").Caption = "Part No."
        GridView2.Columns("partname").Caption = "Part Name"
        GridView2.Columns("component").Caption = "Status"
        ' The column is hidden but still feeds GridView2_RowStyle, which colours rows whose value
        ' is True.
        GridView2.Columns("component").Visible = False
        GridView2.Columns("qty").Caption = "Component"

        GridView2.BestFitColumns()

        lbItemList.Text = GridView2.RowCount

        ' These four GridView1 options copy the main form's toggles once, at load time; changing a
        ' toggle later does not affect a form that is already open.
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
        ' Turning off focus and selection appearance lets the focused row keep its RowStyle
        ' colours, so a checked row stays visibly marked.
        GridView1.OptionsView.ShowIndicator = False
        GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None

        GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        GridView1.OptionsSelection.EnableAppearanceHideSelection = False


        ' Saving is enabled only when the main form's user caption equals ADMINISTRATOR exactly;
        ' any other caption leaves sbSave disabled.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbSave.Enabled = True
        Else
            sbSave.Enabled = False
        End If

    End Sub
    Private Sub GridView2_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView2.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Negative row handles belong to non-data rows such as group or filter rows, which have no
        ' component value to read.
        If e.RowHandle >= 0 Then
            Dim CheckFG As Boolean = CBool(View.GetRowCellValue(e.RowHandle, View.Columns("component")))
            If CheckFG Then
                e.Appearance.BackColor = Color.PaleGreen
            End If
        End If
    End Sub

    Private Function GetTable() As DataTable
        Dim ds As New DataSet("AddPubs")
        Dim table As DataTable = ds.Tables("TB_SEQ")
        table = New DataTable()
        table.Columns.Add("check", GetType(Boolean))
        table.Columns.Add("partno", GetType(String))
        table.Columns.Add("partname", GetType(String))
        table.Columns.Add("qty", GetType(Integer))
        table.Columns.Add("chkdup", GetType(Boolean))


        Dim _con As New SqlConnection(Connect.ConnectionString)
        _con.Open()
        Dim Sqlquery As String = "SELECT partno,partname FROM TB_eDIS_MASTER_COMPONENT ORDER BY partno ASC"
        Dim adapter As New SqlDataAdapter(Sqlquery, _con)
        Dim ds2 As New DataSet("Pubs")

        adapter.FillSchema(ds2, SchemaType.Source, "TB_SEQ")
        adapter.Fill(ds2, "TB_SEQ")
        _con.Close()
        Dim table2 As DataTable = ds2.Tables("TB_SEQ")

        Dim dr2 As DataRow


        For Each dr2 In table2.Rows
            Dim result As Integer
            ' On a database error getFGComponent shows a message and falls through to return
            ' False, so the row appears unchecked.
            Dim boolComponent As Boolean = getFGComponent(hPartFG, dr2("partno").ToString())
            ' The integer 1 or 0 is stored into the Boolean check column, where 1 becomes True.
            If boolComponent Then result = 1 Else result = 0

            table.Rows.Add(result, dr2("partno").ToString(), dr2("partname").ToString(), tempQty, tempChkdup)
        Next

        Return table
    End Function
    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.RowHandle >= 0 Then
            ' Rows ticked in the Choose column get blue text and a YellowGreen-to-Yellow gradient
            ' background, from BackColor to BackColor2.
            Dim [check] As Boolean = CBool(View.GetRowCellValue(e.RowHandle, View.Columns("check")))

            If [check] Then
                e.Appearance.ForeColor = Color.Blue
                e.Appearance.BackColor = Color.YellowGreen
                e.Appearance.BackColor2 = Color.Yellow
            End If
        End If
    End Sub

    Private Sub GridView1_CellValueChanging(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles GridView1.CellValueChanging
        Try
            Dim chk As Boolean = CBool(GridView1.GetFocusedRowCellValue("check").ToString)

            Dim qty As String = GridView1.GetFocusedRowCellValue("qty").ToString

            Dim PartNoComponent As String = GridView1.GetFocusedRowCellValue("partno").ToString

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' COUNT(part_component) skips rows whose component is NULL. A Nothing argument is sent as an
    ''' empty string. If the query fails, Finally still closes the connection and the exception
    ''' passes up to the caller.
    ''' </summary>
    Public Function getCountComponent(ByVal part_fg As String) As Integer
        Dim objConnect As New SqlConnection
        objConnect.ConnectionString = Connect.ConnectionString
        Dim objStr As String = "select Count(part_component) as CountIem from TB_eDIS_BOMLIST where  part_fg=@part_fg"
        Dim objCmd As New SqlCommand(objStr, objConnect)
        objCmd.Parameters.AddWithValue("@part_fg", If(part_fg, String.Empty))
        objConnect.Open()
        Dim _result As Object = Nothing
        Try
            _result = objCmd.ExecuteScalar()
        Finally
            objConnect.Close()
        End Try

        Return CInt(_result)
    End Function
    ''' <summary>
    ''' Returns the first column of the first matching BOM row, converted with CBool; with no rows
    ''' the result is False.
    ''' </summary>
    Public Function getFG(ByVal part_fg As String) As Boolean
        Dim objConnect As New SqlConnection
        objConnect.ConnectionString = Connect.ConnectionString
        Dim objStr As String = "select  * from TB_eDIS_BOMLIST where  part_fg=@part_fg"
        Dim objCmd As New SqlCommand(objStr, objConnect)
        objCmd.Parameters.AddWithValue("@part_fg", If(part_fg, String.Empty))
        objConnect.Open()
        Dim _result As Boolean = CBool(objCmd.ExecuteScalar())
        objConnect.Close()

        Return _result
    End Function
    ''' <summary>
    ''' Returns True when a link row exists for the pair and copies its qty and chkdup into tempQty
    ''' and tempChkdup. Only the first row is read, because the loop returns inside its first pass.
    ''' With no rows the fields are reset to 0 and False. On an exception a message is shown and the
    ''' function returns False, leaving the fields unchanged.
    ''' </summary>
    Public Function getFGComponent(ByVal part_fg As String, ByVal part_component As String) As Boolean

        Dim Reader As SqlDataReader = Nothing
        Dim Connection As New SqlConnection
        Try
            Connection.ConnectionString = Connect.ConnectionString
            Connection.Open()
            Dim StrSql As String = "select qty,chkdup from TB_eDIS_BOMLIST where  part_fg=@part_fg and part_component=@part_component"
            Dim objCmd As New SqlCommand(StrSql, Connection)
            objCmd.Parameters.AddWithValue("@part_fg", If(part_fg, String.Empty))
            objCmd.Parameters.AddWithValue("@part_component", If(part_component, String.Empty))
            Reader = objCmd.ExecuteReader()
            If Reader.HasRows Then

                While Reader.Read

                    ' A NULL chkdup or qty makes CBool or CInt throw, which leads to the Catch
                    ' below.
                    tempChkdup = CBool(Reader("chkdup"))
                    tempQty = CInt(Reader("qty"))


                    Reader.Close()
                    Connection.Close()
                    Return True
                End While
            Else
                tempChkdup = False
                tempQty = 0
                Reader.Close()
                Connection.Close()
                Return False
            End If
            Reader.Close()
            Connection.Close()
        Catch ex As Exception
            If Reader IsNot Nothing Then Reader.Close()
            Connection.Close()
            XtraMessageBox.Show(ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' tempQty and tempChkdup carry the values that getFGComponent found back to its caller.
    ''' hPartFG is the part selected in GridView2 and is the part_fg key for every BOM read and
    ''' write.
    ''' </summary>
    Dim tempQty As Integer
    Dim tempChkdup As Boolean
    Dim hPartFG As String
    Dim hCountItem As String

    ''' <summary>
    ''' After the grid paints, a 1-pixel gray line is drawn over the top of each visible data row.
    ''' The rectangles are rebuilt on every paint because row bounds change with scrolling and
    ''' resizing.
    ''' </summary>
    Private Sub gridControl2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl2.Paint
        Dim gridControl As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(gridControl.MainView, GridView)

        UpdateLines1(view)
        For Each line As Rectangle In lines1
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line
    End Sub
    Dim lines1 As New List(Of Rectangle)()
    Private Sub UpdateLines1(ByVal view As GridView)
        lines1.Clear()
        Dim info As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        ' OfType keeps only data rows, so group rows get no line.
        Dim rows As List(Of GridDataRowInfo) = info.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As DateTime = DateTime.MinValue
        Dim ri As GridDataRowInfo
        For i As Integer = 0 To rows.Count - 1
            ri = rows(i)

            ' Top - 1 puts the line just above the row. For a row at Top 40, Left 0 and Width 300,
            ' the rectangle is (0, 39, 300, 1).
            lines1.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    ''' <summary>
    ''' Does the same as gridControl2_Paint but for GridControl1, with its own list, so neither grid
    ''' clears the other's rectangles.
    ''' </summary>
    Private Sub gridControl1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint
        Dim gController As GridControl = CType(sender, GridControl)
        Dim gView As GridView = CType(gController.MainView, GridView)

        UpdateLines(gView)
        For Each line As Rectangle In lines
            e.Graphics.FillRectangle(Brushes.Gray, line)
        Next line
    End Sub
    Dim lines As New List(Of Rectangle)()
    Private Sub UpdateLines(ByVal view As GridView)
        lines.Clear()
        Dim info As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim rows As List(Of GridDataRowInfo) = info.RowsInfo.OfType(Of GridDataRowInfo)().ToList()
        Dim lastDate As DateTime = DateTime.MinValue
        Dim ri As GridDataRowInfo
        For i As Integer = 0 To rows.Count - 1
            ri = rows(i)

            lines.Add(New Rectangle(ri.Bounds.Left, ri.Bounds.Top - 1, ri.Bounds.Width, 1))
        Next i
    End Sub

    ''' <summary>
    ''' GridView1.RowCount counts only the rows that pass the current auto-filter, so filtered-out
    ''' components are neither saved nor deleted. No transaction is used, so an error stops the loop
    ''' and leaves earlier rows already written.
    ''' </summary>
    Private Sub sbSave_Click(sender As Object, e As EventArgs) Handles sbSave.Click

        Try

            For ii As Integer = 0 To GridView1.RowCount - 1
                ' The cell value is converted through its text, so "True" and "False" become
                ' Boolean values.
                Dim [check] As Boolean = CBool(GridView1.GetRowCellValue(ii, "check").ToString)
                Dim partno_fg As String = hPartFG
                Dim partno As String = GridView1.GetRowCellValue(ii, "partno").ToString
                Dim qty As String = GridView1.GetRowCellValue(ii, "qty").ToString
                Dim chkdup As Boolean = CBool(GridView1.GetRowCellValue(ii, "chkdup").ToString)

                Dim cnn1 As New SqlConnection
                Dim SDA1 As New SqlDataAdapter
                Dim DS1 As New DataSet
                Dim SQL1 As String = ""
                cnn1.ConnectionString = Connect.ConnectionString
                Try
                If [check] = True Then

                    ' getFGComponent is used here only as an existence test to choose between
                    ' INSERT and UPDATE. If it hits a read error it returns False, which leads to
                    ' an insert attempt.
                    If Not getFGComponent(partno_fg, partno) Then

                        cnn1.Open()
                        SQL1 = "insert into TB_eDIS_BOMLIST (part_fg,part_component,qty,chkdup,created_user,created_date) values (@part_fg,@part_component,@qty,@chkdup,@created_user,getdate())"
                        Dim CMD As New SqlCommand(SQL1, cnn1)
                        CMD.Connection = cnn1
                        CMD.Parameters.AddWithValue("@part_fg", If(hPartFG, String.Empty))
                        CMD.Parameters.AddWithValue("@part_component", partno)
                        ' qty is sent as text, and SQL Server converts it to the column's type.
                        ' Non-numeric text makes ExecuteNonQuery throw, and the outer Catch shows
                        ' the message.
                        CMD.Parameters.AddWithValue("@qty", qty)
                        ' chkdup is sent as the text True or False, which SQL Server converts to a
                        ' bit.
                        CMD.Parameters.AddWithValue("@chkdup", CStr(chkdup))
                        CMD.Parameters.AddWithValue("@created_user", If(Connect.userLogIn, String.Empty))
                        CMD.ExecuteNonQuery()
                        cnn1.Close()

                    Else
                        cnn1.Open()

                        SQL1 = "UPDATE TB_eDIS_BOMLIST SET qty=@qty,chkdup=@chkdup where part_fg=@part_fg and part_component=@part_component"
                        Dim CMD As New SqlCommand(SQL1, cnn1)
                        CMD.Connection = cnn1
                        CMD.Parameters.AddWithValue("@qty", qty)
                        CMD.Parameters.AddWithValue("@chkdup", CStr(chkdup))
                        CMD.Parameters.AddWithValue("@part_fg", If(hPartFG, String.Empty))
                        CMD.Parameters.AddWithValue("@part_component", partno)
                        CMD.ExecuteNonQuery()
                        cnn1.Close()

                    End If
                Else
                    ' An unchecked row always issues a DELETE. When no link exists, the DELETE
                    ' affects zero rows, so every unchecked component ends up unlinked.
                    cnn1.Open()

                    SQL1 = "delete from TB_eDIS_BOMLIST where part_fg=@part_fg and part_component=@part_component"
                    Dim CMD As New SqlCommand(SQL1, cnn1)
                    CMD.Connection = cnn1
                    CMD.Parameters.AddWithValue("@part_fg", If(hPartFG, String.Empty))
                    CMD.Parameters.AddWithValue("@part_component", partno)
                    CMD.ExecuteNonQuery()
                    cnn1.Close()
                End If
                Finally
                    ' Finally closes the connection even when a command throws; closing a
                    ' connection that is already closed has no effect.
                    cnn1.Close()
                End Try


            Next
            Dim CountItem As Integer
            ' The group header is rebuilt from the saved BOM so it shows the new component count.
            CountItem = (getCountComponent(hPartFG))
            GroupControl2.Text = hPartFG & " ,Component : " & CStr(CountItem) & " Item "
            XtraMessageBox.Show("Save Success!")

            ' Re-runs sbRefresh_Click so the left grid's counts and green marks reflect the save.
            ' GridView1 keeps its current rows.
            sbRefresh.PerformClick()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub
    Dim AdddsPubs2 As New DataSet("AddPubs2")
    ''' <summary>
    ''' Looking up a missing table name in an empty DataSet gives Nothing; Load and sbRefresh_Click
    ''' replace table2 before it is used.
    ''' </summary>
    Dim table2 As DataTable = AdddsPubs2.Tables("TB_SEQ2")




    ''' <summary>
    ''' Rebuilds table2 in the same way as Load, but shows any error in a message box. hPartFG is
    ''' kept, so the right grid still targets the previously selected part.
    ''' </summary>
    Private Sub sbRefresh_Click(sender As Object, e As EventArgs) Handles sbRefresh.Click
        Try
            table2 = New DataTable()
            table2.Columns.Add("model", GetType(String))
            table2.Columns.Add("partno", GetType(String))
            table2.Columns.Add("partname", GetType(String))
            table2.Columns.Add("component", GetType(Boolean))
            table2.Columns.Add("qty", GetType(Int16))

            Dim sql As String = String.Empty
            sql = "SELECT model,partno,detail FROM TB_eDIS_MASTER order by model,partno asc"
            Dim _con As New SqlConnection(Connect.ConnectionString)

            _con.Open()
            Dim adapter As New SqlDataAdapter(sql, _con)
            Dim ds As New DataSet("Pubs")
            Dim table As DataTable


            adapter.FillSchema(ds, SchemaType.Source, "TB_SEQ")
            adapter.Fill(ds, "TB_SEQ")
            _con.Close()
            table = ds.Tables("TB_SEQ")
            Dim dr2 As DataRow

            Dim boolComponent As Boolean
            Dim intCountComponent As Int16
            For Each dr2 In table.Rows
                boolComponent = getFG(dr2("partno").ToString())
                intCountComponent = getCountComponent(dr2("partno").ToString())
                table2.Rows.Add(dr2("model").ToString(), dr2("partno").ToString(), dr2("detail").ToString(), boolComponent, intCountComponent)
            Next


            GridControl2.DataSource = table2

            GridView2.Columns("model").Caption = "Model"
            GridView2.Columns("partno").Caption = "Part No."
            GridView2.Columns("partname").Caption = "Part Name"
            GridView2.Columns("component").Caption = "Status"
            GridView2.Columns("component").Visible = False
            GridView2.Columns("qty").Caption = "Component"

            GridView2.BestFitColumns()

            lbItemList.Text = GridView2.RowCount

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The clicked row's part number becomes hPartFG, and every later save writes under it. An
    ''' error while loading the component list is shown by the inner Catch. An error before that
    ''' point clears GridControl1 so it cannot show components of a different part.
    ''' </summary>
    Private Sub GridView2_RowClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView2.RowClick
        Try
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim PartNoFG As String = CType(view.GetFocusedRowCellValue("partno"), String)
            hPartFG = PartNoFG
            Dim CountItem As Integer
            CountItem = (getCountComponent(hPartFG))
            GroupControl2.Text = hPartFG & " ,Component : " & CStr(CountItem) & " Item "
            Try


                GridControl1.DataSource = GetTable()

                lbCount.Text = GridView1.RowCount

                GridView1.Columns("check").Caption = "Choose"
                GridView1.Columns("partno").Caption = "Part Component"
                GridView1.Columns("partname").Caption = "Part Name"
                GridView1.Columns("qty").Caption = "Qty"
                GridView1.Columns("chkdup").Caption = "Check Duplicate"
                ' The footer summary adds up qty across the listed components; it is visible only
                ' when ShowFooter was turned on at load.
                GridView1.Columns("qty").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                GridView1.BestFitColumns()
                ' Of the columns set here, only check and qty are made editable. chkdup keeps the
                ' grid's default editability, and its value is also saved.
                GridView1.Columns("check").OptionsColumn.ReadOnly = False
                GridView1.Columns("partno").OptionsColumn.ReadOnly = True
                GridView1.Columns("partname").OptionsColumn.ReadOnly = True
                GridView1.Columns("qty").OptionsColumn.ReadOnly = False
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message.ToString())
            End Try

        Catch ex As Exception
            GridControl1.DataSource = Nothing
            XtraMessageBox.Show(ex.Message.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Records this form's name in Connect.FormName before opening XtraForm13 as a modal dialog.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        Connect.FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub
End Class
