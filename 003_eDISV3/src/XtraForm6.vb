' Maintains the TB_eDIS_MASTER table of part records from a DevExpress grid form. It loads every
' row into GridView1, copies a clicked row into the edit fields and two color pickers, and writes
' adds, edits and deletes back through parameterized SQL commands. Each button that touches the
' database first checks that the main form's connect button is not captioned Offline. Each
' completed write is followed by a reload through GETDATA, which binds the table and then
' reapplies captions, formats and summaries. The id of the clicked row, held in gID, links row
' selection to the edit and delete buttons, so a row must be clicked before either acts on the
' intended record.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports System
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Frames

Public Class XtraForm6
    Dim tempQty As String
    ''' <summary>
    ''' Id of the last clicked grid row, kept as text. It stays Nothing until a row is clicked, and
    ''' Clear resets it to Nothing.
    ''' </summary>
    Dim gID As String
    ''' <summary>
    ''' Copies the on/off state of six view options from the main form's menu items into GridView1,
    ''' then fixes the focus appearance so the whole focused row is highlighted but not a single
    ''' cell. Both color combo boxes are filled with the public static properties declared on Color,
    ''' which are its named colors. Each item's Name, for example Red, can therefore be turned back
    ''' into a color by Color.FromName in the draw and cell-style handlers.
    ''' </summary>
    Private Sub XtraForm6_Load(sender As Object, e As EventArgs) Handles MyBase.Load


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

        GridView1.OptionsView.ShowIndicator = False
        GridView1.FocusRectStyle = DrawFocusRectStyle.None ' ปิด focus
        GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        GridView1.OptionsSelection.EnableAppearanceFocusedRow = True
        GridView1.OptionsSelection.EnableAppearanceHideSelection = False
        ComboBox1.DrawMode = DrawMode.OwnerDrawVariable    ' call draw item function
        Dim tp1 As Type = GetType(System.Drawing.Color) 'below codes for filling combobox1 with colors
        Dim pis As PropertyInfo() = tp1.GetProperties(BindingFlags.DeclaredOnly Or BindingFlags.Public Or BindingFlags.Static)
        With ComboBox1
            .DataSource = pis
            .DisplayMember = "Name"
        End With

        ComboBox2.DrawMode = DrawMode.OwnerDrawVariable    ' call draw item function
        Dim tp2 As Type = GetType(System.Drawing.Color) 'below codes for filling combobox2 with colors
        Dim pis2 As PropertyInfo() = tp2.GetProperties(BindingFlags.DeclaredOnly Or BindingFlags.Public Or BindingFlags.Static)
        With ComboBox2
            .DataSource = pis2
            .DisplayMember = "Name"
        End With

    End Sub

    ''' <summary>
    ''' Colors only the two color columns so a user can preview a row's colors. The fontcolor cell
    ''' uses its own color as background, with black text for Transparent or White and white text
    ''' otherwise so the name stays readable. The bgcolor cell uses its color as background and the
    ''' row's font color as text. For a row with fontcolor Red and bgcolor Yellow, the Font Color
    ''' cell is red with white text and the Background Color cell is yellow with red text.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim View As GridView = CType(sender, GridView)
        ' The font color name is read for every cell because the bgcolor branch below also needs
        ' it for its text color.
        Dim colorname As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("fontcolor")).ToString
        If e.Column.FieldName = "fontcolor" Then
            ' A cell with no color name keeps the grid's default appearance.
            If colorname <> "" Then

                If colorname = "Transparent" Or colorname = "White" Then
                    Dim myBrushesColor As Color = Color.FromName(colorname)
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = myBrushesColor
                Else
                    Dim myBrushesColor As Color = Color.FromName(colorname)
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = myBrushesColor
                End If

            End If
        End If

        Dim color2name As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("bgcolor")).ToString
        If e.Column.FieldName = "bgcolor" Then
            If color2name <> "" Then
                Dim myBrushesCol2Color As Color = Color.FromName(color2name)


                Dim myBrushesCol1Color As Color = Color.FromName(colorname)

                e.Appearance.ForeColor = myBrushesCol1Color
                e.Appearance.BackColor = myBrushesCol2Color

            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws a 16 by 12 swatch filled with the item's named color and outlined by a black rectangle
    ''' inset one pixel. The swatch is placed 2 pixels from the left, and the color name is written
    ''' at x = 20 so the text starts just past the swatch.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem
        Dim bmp As New Bitmap(16, 12)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.FromName(ComboBox1.GetItemText(ComboBox1.Items(e.Index))))
        g.DrawRectangle(Pens.Black, New Rectangle(1, 1, 14, 10))
        e.Graphics.DrawImage(bmp, New Point(2, e.Bounds.Y + 1))
        e.Graphics.DrawString(ComboBox1.GetItemText(ComboBox1.Items(e.Index)), ComboBox1.Font, Brushes.Black, 20, e.Bounds.Y + 1)
    End Sub
    ''' <summary>
    ''' Same drawing as ComboBox1_DrawItem, applied to the background color list.
    ''' </summary>
    Private Sub ComboBox2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox2.DrawItem
        Dim bmp2 As New Bitmap(16, 12)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)
        g2.Clear(Color.FromName(ComboBox2.GetItemText(ComboBox2.Items(e.Index))))
        g2.DrawRectangle(Pens.Black, New Rectangle(1, 1, 14, 10))
        e.Graphics.DrawImage(bmp2, New Point(2, e.Bounds.Y + 1))
        e.Graphics.DrawString(ComboBox2.GetItemText(ComboBox2.Items(e.Index)), ComboBox2.Font, Brushes.Black, 20, e.Bounds.Y + 1)
    End Sub

    ''' <summary>
    ''' Sets captions, date formats, summaries and filter popups on the grid's columns by field
    ''' name, so it must run after a data source has created those columns; GETDATA calls it right
    ''' after binding. The group summary counts the rows in each group using the ID field.
    ''' </summary>
    Private Sub SettingGridview()
        Dim mygridview As GridView = CType(GridControl1.FocusedView, GridView)

        GridView1.OptionsFind.AlwaysVisible = True
        GridView1.GroupSummary.Clear()
        Dim ss1 As New GridGroupSummaryItem
        ss1.FieldName = "ID"
        ss1.DisplayFormat = "Count = {0} item"
        ss1.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Add(ss1)

        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("detail").Caption = "Detail"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("partjis").Caption = "Part JIS"
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ' Shows a two-digit day, the abbreviated month name, a four-digit year and 24-hour time
        ' with seconds.
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

        GridView1.Columns("user_edited").Caption = "User Edited"
        GridView1.Columns("date_edited").Caption = "Date Edited"
        GridView1.Columns("fontcolor").Caption = "Font Color"
        GridView1.Columns("bgcolor").Caption = "Background Color"

        GridView1.Columns("date_edited").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_edited").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"


        ' Widths are fitted after the captions are set so the new header text is measured, and
        ' every column then gets a checked-list filter popup.
        GridView1.BestFitColumns()
        For i As Integer = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(i).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList

        Next

    End Sub
    ''' <summary>
    ''' Reads the whole table ordered by ID into a new DataSet and binds its first table to the
    ''' grid, replacing any earlier data. The view creates its columns from that table, and
    ''' SettingGridview then configures them. The footer summary on column 0 counts all loaded rows.
    ''' </summary>
    Private Sub GETDATA()
        Dim Sqlstr As String
        Dim con1 As SqlConnection
        con1 = New System.Data.SqlClient.SqlConnection(Connect.ConnectionString)
        con1.Open()

        Sqlstr = "SELECT * FROM TB_eDIS_MASTER ORDER BY ID ASC"
        Dim da = New SqlDataAdapter(Sqlstr, con1)
        Dim ds As DataSet = New DataSet()
        da.Fill(ds)
        GridControl1.DataSource = ds.Tables(0)
        con1.Close()


        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.BestFitColumns()

        SettingGridview()
    End Sub

    ''' <summary>
    ''' Copies the focused row into the edit fields and color pickers and stores its id in gID for
    ''' the edit and delete buttons. Setting a combo box's Text selects the list item whose name
    ''' matches the stored color, and an empty stored color selects the first list item instead. Any
    ''' failure here is shown in a message box rather than raised.
    ''' </summary>
    Private Sub GridView1_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles GridView1.RowClick
        Try
            gID = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "id").ToString()
            txtPartno.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "partno").ToString()
            txtDetail.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "detail").ToString()
            txtModel.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "model").ToString()
            txtPartcode.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "partcode").ToString()
            txtPartJIS.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "partjis").ToString()

            If GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "fontcolor").ToString = "" Then
                ComboBox1.SelectedIndex = 0
            Else
                ComboBox1.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "fontcolor").ToString
            End If
            If GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "bgcolor").ToString = "" Then
                ComboBox2.SelectedIndex = 0
            Else
                ComboBox2.Text = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "bgcolor").ToString
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")

        End Try

    End Sub
    ''' <summary>
    ''' Loads the grid only while the main form is not Offline; exceptions from the load are caught
    ''' here and no message is shown.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click

        Try
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            GETDATA()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when at least one row has the given part number and False when none does; a
    ''' Nothing argument is sent as an empty string. On any exception the error is shown and the
    ''' default False is returned, so a failed query reads as a missing part to callers. sbAdd uses
    ''' this check to refuse duplicates, and sbEdit uses it to require an existing part.
    ''' </summary>
    Public Function GetPart(ByVal partno As String) As Boolean
        Dim result As Boolean
        Try
            Dim sdrGetMaster As SqlDataReader
            Dim p_sqlconn As New SqlConnection
            p_sqlconn.ConnectionString = Connect.ConnectionString
            p_sqlconn.Open()

            Dim strsqlgetPart As String
            strsqlgetPart = " SELECT  *  FROM  TB_eDIS_MASTER  WHERE partno=@partno  "
            Dim cmdgetPart As New SqlCommand(strsqlgetPart, p_sqlconn)
            cmdgetPart.Parameters.AddWithValue("@partno", If(partno, ""))
            sdrGetMaster = cmdgetPart.ExecuteReader()


            ' Only whether a row exists matters, so the first Read returns True without reading
            ' further.
            If sdrGetMaster.HasRows Then

                Do While sdrGetMaster.Read
                    result = True
                    p_sqlconn.Close()
                    Return result

                Loop

            Else
                result = False
                p_sqlconn.Close()
                Return result
            End If

            sdrGetMaster.Close()
            p_sqlconn.Close()

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Inserts a new part after a yes/no confirmation while online. The confirmation comes before
    ''' the empty check, so an empty part number does nothing even after the user confirms. A part
    ''' number that GetPart already finds is rejected with a message before any insert. date_created
    ''' comes from the server's GETDATE(), and user_created comes from Connect.userLogIn.
    ''' </summary>
    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        If frmMain.btConnect.Caption = "Offline" Then Exit Sub
        If XtraMessageBox.Show("คุณต้องการเพิ่ม Part No. :" + txtPartno.Text + "  ?", "ยืนยัน ?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            If txtPartno.Text <> "" Then

                Try
                    Dim con As New SqlConnection
                    Dim cmd As New SqlCommand
                    Dim da As New SqlDataAdapter
                    Dim ds As New DataSet
                    Dim dr As DataRow
                    Dim firstID As Integer
                    Dim lastID As Integer

                    Dim short_user As String = Environment.UserName
                    Dim sdrGetMaster As SqlDataReader
                    If GetPart(txtPartno.Text) = True Then
                        XtraMessageBox.Show("Part No. นี้ ซ้ำในระบบ!!")
                        Exit Sub
                    End If

                    ' The inner Finally closes the connection whether or not the insert fails. A
                    ' failure then goes to the outer Catch, which shows the error and skips the
                    ' GETDATA reload.
                    Try
                        con.ConnectionString = Connect.ConnectionString
                        con.Open()
                        cmd.Connection = con
                        cmd.CommandText = "INSERT INTO TB_eDIS_MASTER (partno,detail,model,partcode,partjis,fontcolor,bgcolor,user_created,date_created) VALUES(@partno,@detail,@model,@partcode,@partjis,@fontcolor,@bgcolor,@user,GETDATE())"
                        cmd.Parameters.AddWithValue("@partno", If(txtPartno.Text, ""))
                        cmd.Parameters.AddWithValue("@detail", If(txtDetail.Text, ""))
                        cmd.Parameters.AddWithValue("@model", If(txtModel.Text, ""))
                        cmd.Parameters.AddWithValue("@partcode", If(txtPartcode.Text, ""))
                        cmd.Parameters.AddWithValue("@partjis", If(txtPartJIS.Text, ""))
                        cmd.Parameters.AddWithValue("@fontcolor", If(ComboBox1.Text, ""))
                        cmd.Parameters.AddWithValue("@bgcolor", If(ComboBox2.Text, ""))
                        cmd.Parameters.AddWithValue("@user", If(Connect.userLogIn, ""))
                        cmd.ExecuteNonQuery()
                        XtraMessageBox.Show("เพิ่มข้อมูลสำเร็จ!!")

                    Finally
                        con.Close()
                    End Try

                    GETDATA()

                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message.ToString)
                End Try

            End If

        End If
    End Sub
    ''' <summary>
    ''' Updates the record whose ID is in gID with the current field and color values, and stamps
    ''' user_edited and date_edited with the server time. partno is not in the SET list, so the part
    ''' number field only serves the GetPart check. That check must find the number somewhere in the
    ''' table; it is not compared with the row being updated.
    ''' </summary>
    Private Sub sbEdit_Click(sender As Object, e As EventArgs) Handles sbEdit.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            If XtraMessageBox.Show("คุณต้องการแก้ไข  ID  :" + gID + "  ?", "ยืนยัน", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                If GetPart(txtPartno.Text) = False Then
                    XtraMessageBox.Show("ไม่มี Part No. นี้ ในระบบ")
                    Exit Sub
                End If
                Dim con As New SqlConnection
                Dim cmd As New SqlCommand
                Dim da As New SqlDataAdapter
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim firstID As Integer
                Dim lastID As Integer

                Dim short_user As String = Environment.UserName
                Dim sdrGetMaster As SqlDataReader


                Try
                    con.ConnectionString = Connect.ConnectionString
                    con.Open()
                    cmd.Connection = con
                    cmd.CommandText = "UPDATE TB_eDIS_MASTER SET  detail=@detail,partcode=@partcode,partjis=@partjis,model=@model,fontcolor=@fontcolor,bgcolor=@bgcolor,user_edited=@user,date_edited=getdate() where ID =@id"
                    cmd.Parameters.AddWithValue("@detail", If(txtDetail.Text, ""))
                    cmd.Parameters.AddWithValue("@partcode", If(txtPartcode.Text, ""))
                    cmd.Parameters.AddWithValue("@partjis", If(txtPartJIS.Text, ""))
                    cmd.Parameters.AddWithValue("@model", If(txtModel.Text, ""))
                    cmd.Parameters.AddWithValue("@fontcolor", If(ComboBox1.Text, ""))
                    cmd.Parameters.AddWithValue("@bgcolor", If(ComboBox2.Text, ""))
                    cmd.Parameters.AddWithValue("@user", If(Connect.userLogIn, ""))
                    cmd.Parameters.AddWithValue("@id", If(gID, ""))
                    ' Zero affected rows means no record had that ID, such as when gID refers to a
                    ' row removed since it was clicked. In either case the grid is reloaded
                    ' afterwards.
                    If cmd.ExecuteNonQuery() = 0 Then
                        XtraMessageBox.Show("ไม่พบข้อมูล!")
                    Else
                        XtraMessageBox.Show("แก้ไขสำเร็จ!!")
                    End If
                Finally
                    con.Close()
                End Try

                GETDATA()

            End If


        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub
    ''' <summary>
    ''' After confirmation, deletes by gID and uses the affected-row count to report whether a row
    ''' was removed. The grid is then reloaded so the deleted row disappears. Errors from opening or
    ''' running the command reach the outer Catch after the Finally has closed the connection.
    ''' </summary>
    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            ' Deletes the row in gID, the last clicked row; Clear forgets it.
            If XtraMessageBox.Show("คุณต้องการลบ  ID  :" + gID + "  ?", "ยืนยัน", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Dim con As New SqlConnection
                Dim cmd As New SqlCommand
                Dim da As New SqlDataAdapter
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim firstID As Integer
                Dim lastID As Integer

                Dim short_user As String = Environment.UserName
                Dim sdrGetMaster As SqlDataReader


                Try
                    con.ConnectionString = Connect.ConnectionString
                    con.Open()
                    cmd.Connection = con
                    cmd.CommandText = "DELETE FROM TB_eDIS_MASTER WHERE id =@id"
                    cmd.Parameters.AddWithValue("@id", If(gID, ""))
                    If cmd.ExecuteNonQuery() = 0 Then
                        XtraMessageBox.Show("ไม่พบข้อมูล!")
                    Else
                        XtraMessageBox.Show("ลบข้อมูลสำเร็จ!!")
                    End If
                Finally
                    con.Close()
                End Try

                GETDATA()

            End If


        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString, "Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid and the edit form. Clearing both the columns and the data source inside
    ''' BeginUpdate/EndUpdate redraws the grid once, and the next GETDATA rebuilds the columns from
    ''' the new table. The color pickers go back to their first item, which is what a row with no
    ''' stored color shows, and focus returns to the part number field.
    ''' </summary>
    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        Me.GridControl1.BeginUpdate()
        Try
            Me.GridView1.Columns.Clear()
            Me.GridControl1.DataSource = Nothing
        Finally
            Me.GridControl1.EndUpdate()
        End Try

        txtPartno.Text = Nothing
        txtDetail.Text = Nothing
        txtModel.Text = Nothing
        txtPartcode.Text = Nothing
        txtPartJIS.Text = Nothing
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0

        gID = Nothing
        txtPartno.Focus()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged

    End Sub
End Class
