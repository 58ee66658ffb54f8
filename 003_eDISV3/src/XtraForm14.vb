' Maintains the TB_eDIS_MASTER table through a DevExpress grid. Search loads every row into
' GridView1, the user edits cells in place, and Save writes each grid row back inside one
' transaction, updating the record that has the same part number or inserting a new one. The grid
' display options, and whether Save and Delete are enabled, are copied from frmMain when the form
' loads. The fixed columns get hard-coded captions, and columns from the thirteenth onward take
' their captions from TB_eDIS_COMPONENT. The fontcolor and bgcolor columns share one combo editor
' that lists the named System.Drawing colors and draws a swatch for each, and their cells are
' painted with the chosen names. Delete removes a record by the ID typed in txtID and then runs
' Search again.
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient

Public Class XtraForm14

    ''' <summary>
    ''' Copies the six grid view toggles from the matching check items on frmMain, so the grid opens
    ''' with the user's current settings. Editing rights are decided here only, once per load.
    ''' </summary>
    Private Sub XtraForm14_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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

        ' Save and Delete are enabled only when the status bar caption is exactly "ADMINISTRATOR".
        ' The comparison is case-sensitive, so any other caption leaves both buttons disabled.
        If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
            sbSave.Enabled = True
            sbDelete.Enabled = True
        Else
            sbSave.Enabled = False
            sbDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Delete removes the focused row after a Yes/No prompt. DeleteRow takes the row out of
    ''' the grid's bound data only. This handler sends no SQL, and sbSave_Click never deletes
    ''' records, so the database row stays until sbDelete_Click removes it by ID.
    ''' </summary>
    Private Sub GridView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyDown
        If e.KeyCode = Keys.Delete And e.Modifiers = Keys.Control Then
            If MessageBox.Show("Delete row?", "Confirmation",
            MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView =
                DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                view.DeleteRow(view.FocusedRowHandle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid from the database unless frmMain reports it is offline. Any exception
    ''' raised here or in GETDATA is caught and dropped without a message, so a failed load just
    ''' leaves the grid cleared.
    ''' </summary>
    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            If frmMain.btConnect.Caption = "Offline" Then Exit Sub
            ' Columns are cleared together with the data source so that binding the new table in
            ' GETDATA generates a fresh column set. SettingGridview's index-based caption loop
            ' depends on that column order.
            GridControl1.BeginUpdate()

            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                ' EndUpdate sits in Finally so the grid is never left locked in update mode when
                ' clearing throws.
                GridControl1.EndUpdate()
            End Try

            GETDATA()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Binds the whole TB_eDIS_MASTER table, ordered by ID, to the grid. It then adds a count
    ''' summary, sets captions and formats through SettingGridview, and attaches the color combo to
    ''' the two color columns. Every step after the binding looks up columns that the binding
    ''' auto-creates, so these steps must stay in this order after DataSource is set.
    ''' </summary>
    Private Sub GETDATA()
        Dim sqlConnection1 As New SqlClient.SqlConnection(Connect.ConnectionString)
        Dim sqlCommand1 As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        ' The connection opens before the Try, so an open failure skips the Finally and goes
        ' straight to sbSearch_Click's handler.
        sqlConnection1.Open()
        Try
        Dim str As String = "SELECT * FROM TB_eDIS_MASTER  ORDER BY ID ASC"
        Dim DA As New SqlClient.SqlDataAdapter(str, sqlConnection1)
        Dim dt As New DataSet
        DA.Fill(dt)

        GridControl1.DataSource = dt.Tables(0)
        Finally
        sqlConnection1.Close()
        End Try

        ' The count summary sits on whichever column comes first in the table, and it is only
        ' visible when ShowFooter was turned on at load.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.BestFitColumns()
        SettingGridview()
        ' Both color columns use the same RepositoryItemComboBox1. Its item list is refilled each
        ' time an editor opens in CustomRowCellEditForEditing.
        GridView1.Columns("fontcolor").ColumnEdit = Me.RepositoryItemComboBox1
        GridView1.Columns("bgcolor").ColumnEdit = Me.RepositoryItemComboBox1

    End Sub

    ''' <summary>
    ''' Applies the fixed layout to the grid: find panel, group count, captions, date formats,
    ''' hidden audit columns and checked-list filters. Each Columns("name") lookup expects that
    ''' field to exist in TB_eDIS_MASTER. A missing field returns Nothing and the following property
    ''' access throws, which ends the load inside sbSearch_Click's silent catch.
    ''' </summary>
    Private Sub SettingGridview()
        Dim _GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
        _GridView1 = DirectCast(GridControl1.FocusedView, DevExpress.XtraGrid.Views.Grid.GridView)

        GridView1.OptionsFind.AlwaysVisible = True 'show panel find

        ' Clearing first keeps repeated searches from stacking a second "Count" group summary each
        ' time.
        GridView1.GroupSummary.Clear()
        Dim item As New DevExpress.XtraGrid.GridGroupSummaryItem()
        item.FieldName = "ID"
        item.DisplayFormat = "Count = {0} item"
        item.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.GroupSummary.Add(item)

        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("partno").Caption = "Part No."
        GridView1.Columns("detail").Caption = "Detail"
        GridView1.Columns("partcode").Caption = "Part Code"
        GridView1.Columns("partjis").Caption = "Part JIS"
        GridView1.Columns("model").Caption = "Model"
        GridView1.Columns("user_created").Caption = "User Created"
        GridView1.Columns("date_created").Caption = "Date Created"
        GridView1.Columns("date_created").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ' Gives dates like 05-Mar-2024 14:07:09. The month abbreviation follows the current
        ' culture.
        GridView1.Columns("date_created").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("user_edited").Caption = "User Edited"
        GridView1.Columns("parttype").Caption = "Part Type"
        GridView1.Columns("date_edited").Caption = "Date Edited"
        GridView1.Columns("fontcolor").Caption = "Font Color"
        GridView1.Columns("bgcolor").Caption = "Background Color"
        GridView1.Columns("date_edited").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("date_edited").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"


        ' The four audit columns stay in the grid but are hidden. sbSave_Click still reads the
        ' grid's columns and leaves these out by name, and it fills them from frmMain.Bar_User and
        ' the clock instead.
        GridView1.Columns("user_created").Visible = False
        GridView1.Columns("date_created").Visible = False
        GridView1.Columns("user_edited").Visible = False
        GridView1.Columns("date_edited").Visible = False

        Dim j As Integer
        ' Every column gets a checked-list filter popup, so users pick several values at once
        ' instead of typing a condition.
        For j = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(j).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

        ' Columns at position 12 and later get their captions from TB_eDIS_COMPONENT by field
        ' name. With 15 columns, positions 12, 13 and 14 are looked up, each with its own database
        ' round trip. When getColumnName finds no row it returns "", which leaves that column
        ' header blank.
        For i As Integer = 12 To GridView1.Columns.Count - 1
            GridView1.Columns(i).Caption = getColumnName(GridView1.Columns(i).FieldName)

        Next
        GridView1.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Paints three kinds of cells from the row's own data. fontcolor cells show their named color
    ''' as the background. bgcolor cells use the bgcolor name as the background and the fontcolor
    ''' name as the text color. Non-empty partno cells are white on red. The event fires for every
    ''' visible cell, so both color texts are read even when the cell belongs to another column.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim view = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        Dim fcolor As String
        fcolor = view.GetRowCellDisplayText(e.RowHandle, view.Columns("fontcolor")).ToString
        If e.Column.FieldName = "fontcolor" Then
            If fcolor <> "" Then
                ' On a Transparent or White swatch, white text would not show, so black is used
                ' there. Every other color gets white text. For example, a value of "Navy" gives
                ' white text on navy.
                If fcolor = "Transparent" Or fcolor = "White" Then
                    Dim newColor As Color = Color.FromName(fcolor)
                    e.Appearance.ForeColor = Color.Black
                    e.Appearance.BackColor = newColor
                Else
                    Dim newColor As Color = Color.FromName(fcolor)
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = newColor
                End If

            End If
        End If
        Dim bgcolor As String
        bgcolor = view.GetRowCellDisplayText(e.RowHandle, view.Columns("bgcolor")).ToString

        If e.Column.FieldName = "bgcolor" Then
            If bgcolor <> "" Then
                ' The text color here comes from the row's fontcolor value. This gives a preview
                ' of the chosen font color on the chosen background.
                Dim newColor2 As Color = Color.FromName(fcolor)
                Dim newColor As Color = Color.FromName(bgcolor)
                e.Appearance.ForeColor = newColor2
                e.Appearance.BackColor = newColor
            End If
        End If
        Dim partno As String
        partno = view.GetRowCellDisplayText(e.RowHandle, view.Columns("partno")).ToString
        If e.Column.FieldName = "partno" Then
            If partno <> "" Then
                e.Appearance.ForeColor = Color.White
                e.Appearance.BackColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Before an editor opens on either color column, the shared combo is refilled with the name of
    ''' each public static property declared on System.Drawing.Color. These are the named colors
    ''' such as AliceBlue and Transparent, and each name can be turned back into a color with
    ''' Color.FromName.
    ''' </summary>
    Private Sub GridView1_CustomRowCellEditForEditing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles GridView1.CustomRowCellEditForEditing
        If e.Column.FieldName = "bgcolor" Then
            RepositoryItemComboBox1.Items.Clear()

            Dim rnd As New Random()
            Dim type As Type = GetType(System.Drawing.Color)
            Dim info As System.Reflection.PropertyInfo() = type.GetProperties(System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Public)
            For Each pi As System.Reflection.PropertyInfo In info 'colorlist
                RepositoryItemComboBox1.Items.Add(pi.Name)
            Next
        End If
        ' Same list as for bgcolor, because both columns share RepositoryItemComboBox1 and need
        ' the identical set of names.
        If e.Column.FieldName = "fontcolor" Then
            RepositoryItemComboBox1.Items.Clear()

            Dim rnd As New Random()
            Dim type As Type = GetType(System.Drawing.Color)
            Dim info As System.Reflection.PropertyInfo() = type.GetProperties(System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Public)
            For Each pi As System.Reflection.PropertyInfo In info 'colorlist
                RepositoryItemComboBox1.Items.Add(pi.Name)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws a 16x12 swatch of the item's color, with a black border, at x=100 inside each list
    ''' row. Color.FromName works here because the items are the color property names loaded in
    ''' CustomRowCellEditForEditing.
    ''' </summary>
    Private Sub RepositoryItemComboBox1_DrawItem(sender As Object, e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles RepositoryItemComboBox1.DrawItem
        Using bmp As New Bitmap(16, 12)
        Using gr As Graphics = Graphics.FromImage(bmp)
        gr.Clear(Color.FromName(e.Item.ToString))
        gr.DrawRectangle(Pens.Black, New Rectangle(1, 1, 14, 10))
        e.Graphics.DrawImage(bmp, New Point(100, e.Bounds.Y + 3))
        End Using
        End Using
        ' when focused draw only background gradient & vertical text
        If e.State = DrawItemState.Selected Then
            ' For the selected item, a gradient background and the item text are drawn vertically.
            ' Handled is then set so the control skips its own drawing. Other items fall through
            ' to the default drawing, because Handled stays False.
            Using brush As New Drawing2D.LinearGradientBrush(e.Bounds, Color.AntiqueWhite, Color.Transparent, Drawing2D.LinearGradientMode.Horizontal)
                e.Cache.FillRectangle(brush, e.Bounds)
            End Using
            Dim strFormat As New StringFormat()
            strFormat.FormatFlags = StringFormatFlags.DirectionVertical
            e.Cache.DrawString(e.Item.ToString, e.Appearance.Font, Brushes.Black, e.Bounds, strFormat)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up the display name for a field in TB_eDIS_COMPONENT by its columnid and returns the
    ''' first match's columnname. It returns "" when there is no match. It also returns "" on any
    ''' error, including a DBNull columnname, since that fails the conversion to String.
    ''' </summary>
    Private Function getColumnName(ByVal name As String) As String
        Try
            Dim myReader As SqlDataReader
            Using myConnection As New SqlConnection
            myConnection.ConnectionString = Connect.ConnectionString
            myConnection.Open()

            Dim mySqlStr As String = "select * from TB_eDIS_COMPONENT where columnid=@columnid"
            Dim myCommand As New SqlCommand(mySqlStr, myConnection)
            myCommand.Parameters.AddWithValue("@columnid", name)
            myReader = myCommand.ExecuteReader
            ' Call the Read function to retrieve stored data into myReader .

            If myReader.HasRows Then
                ' Only the first matching row is read, so duplicate columnid rows beyond the first
                ' are ignored.
                While myReader.Read
                    getColumnName = myReader("columnname")
                    Exit While
                End While
            Else
                getColumnName = ""
            End If
            'If Reader is opened, we will close it .
            myReader.Close()
            'CommandConnection variable is opened, we will close it .
            myConnection.Close()
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Deletes the TB_eDIS_MASTER record whose id equals the trimmed txtID text, after a Yes/No
    ''' confirmation, and then runs Search again. It runs independently of the grid. Empty text
    ''' shows a prompt instead, and any failure, such as non-numeric text, is reported in a message
    ''' box.
    ''' </summary>
    Private Sub sbDelete_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            If txtID.Text <> "" Then
                If XtraMessageBox.Show("คุณต้องการลบ ID :" & txtID.Text & "  ?", "ยืนยัน", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then

                    Dim Cn As New SqlConnection
                    Dim Cmd As New SqlCommand
                    Dim Da As New SqlDataAdapter
                    Dim Ds As New DataSet

                    Try
                        Cn.ConnectionString = Connect.ConnectionString
                        Cn.Open()
                        Cmd.Connection = Cn
                        Cmd.CommandText = "delete from TB_eDIS_MASTER  WHERE id=@id"
                        Cmd.Parameters.AddWithValue("@id", txtID.Text.Trim)
                        Cmd.ExecuteNonQuery()
                    Finally
                        ' The connection is closed in Finally, so an error still releases it
                        ' before the outer Catch shows the message.
                        Cn.Close()
                    End Try
                    txtID.Focus()
                    ' Runs Search again through the button, so the grid reloads only while frmMain
                    ' is online.
                    sbSearch.PerformClick()


                End If
            Else
                XtraMessageBox.Show("กรุณากรอก ID ที่ต้องการลบ!!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in Connect.FormName before opening XtraForm13 modally, so the value
    ''' is already set while that dialog runs. Focus is called only after the dialog has closed.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        Connect.FormName = Me.Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()
    End Sub

    ''' <summary>
    ''' Upserts every grid row into TB_eDIS_MASTER on one connection and one transaction. Each row
    ''' is matched by partno. If an id exists for that part number, every other editable column is
    ''' updated together with user_edited and date_edited. If not, the row is inserted with
    ''' user_created and date_created. Per-row failures are collected instead of stopping the loop,
    ''' and the transaction is committed after all rows. Only an exception outside the per-row
    ''' handler rolls everything back.
    ''' </summary>
    Private Sub sbSave_Click(sender As Object, e As EventArgs) Handles sbSave.Click
        Try
            ' ตรวจสอบว่ากริดมีข้อมูลหรือไม่
            If GridView1.RowCount = 0 Then
                XtraMessageBox.Show("ไม่มีข้อมูลที่จะบันทึก")
                Exit Sub
            End If

            ' กำหนดรายชื่อคอลัมน์ที่ต้องการข้ามการบันทึก (ไม่คำนึงถึงตัวพิมพ์เล็ก-ใหญ่)
            Dim excludedColumns As New List(Of String) From {"id", "user_created", "date_created", "user_edited", "date_edited"}
            ' These field names are placed directly into the UPDATE and INSERT text, so each one
            ' must match a TB_eDIS_MASTER column name.
            Dim columnNames As New List(Of String)
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
                If Not excludedColumns.Contains(column.FieldName.ToLower()) Then
                    columnNames.Add(column.FieldName)
                End If
            Next

            ' ตรวจสอบการพบคอลัมน์ที่จะบันทึกข้อมูล
            If columnNames.Count = 0 Then
                XtraMessageBox.Show("ไม่พบคอลัมน์ที่จะบันทึก")
                Exit Sub
            End If

            ' แสดง SplashScreen
            SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
            Dim okCount As Integer = 0
            Dim errCount As Integer = 0
            Dim errDetails As New List(Of String)

            Using conn As New SqlConnection(Connect.ConnectionString)
                conn.Open()

                ' จัดการกับ Transaction
                Using trans As SqlTransaction = conn.BeginTransaction()
                    Try
                        ' i is passed to GetRowCellValue as a row handle. Outside grouping, the
                        ' handles 0 to RowCount-1 follow the grid's current sort and filter order.
                        For i As Integer = 0 To GridView1.RowCount - 1
                            Dim partno As String = ""
                            Dim partnoIndex As Integer = -1
                            Try
                                ' Finds the partno column among the saved columns and reads its
                                ' trimmed value. If no such column exists, partno stays "" and
                                ' every row is counted as an error.
                                For j As Integer = 0 To columnNames.Count - 1
                                    If columnNames(j).ToLower = "partno" Then
                                        partnoIndex = j
                                        Dim cellValue = GridView1.GetRowCellValue(i, GridView1.Columns(columnNames(j)))
                                        partno = If(cellValue Is Nothing, "", cellValue.ToString.Trim)
                                        Exit For
                                    End If
                                Next

                                If String.IsNullOrEmpty(partno) Then
                                    errDetails.Add($"แถวที่ {i + 1}: Part No. ไม่สามารถว่างได้")
                                    errCount += 1
                                    Continue For
                                End If
                                '── ตรวจสอบ Part No. ซ้ำ ───────────────────────────────────
                                Dim idnum As Integer = 0
                                ' ExecuteScalar returns the first id found, or Nothing when the
                                ' part number is new. Leaving idnum at 0 then picks the INSERT
                                ' branch, and an existing id of 0 or below also leads to an
                                ' insert.
                                Using checkCmd As New SqlCommand("SELECT id FROM TB_eDIS_MASTER WHERE partno = @partno", conn, trans)
                                    checkCmd.Parameters.AddWithValue("@partno", partno)
                                    Dim result = checkCmd.ExecuteScalar()

                                    If result IsNot Nothing Then
                                        idnum = Convert.ToInt32(result)
                                    End If
                                End Using

                                If idnum > 0 Then
                                    ' UPDATE: ดึงทุก column ยกเว้น PartNo มา set ค่าใหม่
                                    Dim setParts As New List(Of String)
                                    Using updateCmd As New SqlCommand()
                                        updateCmd.Connection = conn
                                        updateCmd.Transaction = trans

                                        ' set ทุก column ยกเว้น PartNo
                                        For j As Integer = 0 To columnNames.Count - 1
                                            Dim colName As String = columnNames(j)
                                            ' partno is left out of the SET list because it is the
                                            ' match key. For example, columns partno, detail and
                                            ' model give "SET detail = @detail, model = @model,
                                            ' user_edited = @user_edited, date_edited =
                                            ' @date_edited".
                                            If colName.ToLower <> "partno" Then
                                                setParts.Add($"{colName} = @{colName}")
                                                Dim value = GridView1.GetRowCellValue(i, GridView1.Columns(colName))
                                                ' Empty grid cells come back as Nothing and are sent
                                                ' as DBNull, so the column is set to NULL rather
                                                ' than the parameter failing.
                                                updateCmd.Parameters.AddWithValue($"@{colName}", If(value Is Nothing, DBNull.Value, value))
                                            End If
                                        Next

                                        setParts.Add("user_edited = @user_edited")
                                        setParts.Add("date_edited = @date_edited")
                                        updateCmd.Parameters.AddWithValue("@user_edited", frmMain.Bar_User.Caption)
                                        updateCmd.Parameters.AddWithValue("@date_edited", DateTime.Now)
                                        updateCmd.Parameters.AddWithValue("@id", idnum)

                                        updateCmd.CommandText = $"UPDATE TB_eDIS_MASTER SET {String.Join(", ", setParts)} WHERE id = @id"
                                        updateCmd.ExecuteNonQuery()
                                    End Using

                                Else
                                    ' INSERT: บันทึกข้อมูลใหม่
                                    Using insertCmd As New SqlCommand()
                                        insertCmd.Connection = conn
                                        insertCmd.Transaction = trans

                                        ' The insert list is copied from columnNames so that
                                        ' adding the audit columns does not change the list that
                                        ' later rows use.
                                        Dim insertColumns As New List(Of String)(columnNames)
                                        Dim paramsList As New List(Of String)
                                        insertColumns.Add("user_created")
                                        insertColumns.Add("date_created")

                                        ' สร้าง Parameters และ Columns สำหรับ INSERT
                                        For Each columnName As String In columnNames
                                            paramsList.Add($"@{columnName}")

                                            Dim value = GridView1.GetRowCellValue(i, GridView1.Columns(columnName))
                                            insertCmd.Parameters.AddWithValue($"@{columnName}", If(value Is Nothing, DBNull.Value, value))
                                        Next
                                        paramsList.Add("@user_created")
                                        paramsList.Add("@date_created")

                                        ' เพิ่มค่า user_created และ date_created
                                        insertCmd.Parameters.AddWithValue("@user_created", frmMain.Bar_User.Caption)
                                        insertCmd.Parameters.AddWithValue("@date_created", DateTime.Now)

                                        ' สร้าง SQL Insert
                                        insertCmd.CommandText = $"INSERT INTO TB_eDIS_MASTER ({String.Join(", ", insertColumns)}) VALUES ({String.Join(", ", paramsList)})"

                                        ' Execute SQL Command
                                        insertCmd.ExecuteNonQuery()
                                    End Using

                                End If

                                ' Only rows that reach here without an exception are counted, and
                                ' each failure adds one line to errDetails instead.
                                okCount += 1
                            Catch ex As Exception
                                errDetails.Add($"แถวที่ {i + 1} (Part No: {partno}): {ex.Message}")

                                errCount += 1
                            End Try

                            ' Progress is measured before the current row is counted. With 4 rows
                            ' the labels read 0, 25, 50 and 75 percent, and CInt rounds, so 1 of 3
                            ' rows shows 33.
                            Dim percent = CInt(i * 100 / GridView1.RowCount)
                            SplashScreenManager.Default.SetWaitFormDescription($"{percent}% - บันทึกแล้ว {okCount} รายการ")
                        Next
                        ' The commit comes after the loop, so rows that succeeded are kept even
                        ' when others were recorded in errDetails.
                        trans.Commit()  ' ให้แน่ใจว่าใช้ trans สำหรับการยืนยัน

                        ' ปิด SplashScreen
                        SplashScreenManager.CloseForm(False)

                        ' ตรวจสอบ errCount ก่อนแสดงสถานะสำเร็จ
                        If errCount = 0 Then
                            XtraMessageBox.Show($"บันทึกสำเร็จทั้งหมด {okCount} รายการ", "สำเร็จ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            Dim errorDetailsString As String = $"บันทึกสำเร็จ: {okCount} รายการ{Environment.NewLine}" &
                                 $"ล้มเหลว: {errCount} รายการ{Environment.NewLine}{Environment.NewLine}" &
                                 $"รายละเอียดข้อผิดพลาด:{Environment.NewLine}" &
                                 String.Join(Environment.NewLine, errDetails.Take(10))

                            ' At most ten error lines are listed. With 13 failures, the first 10
                            ' appear, followed by a note that 3 more were left out.
                            If errDetails.Count > 10 Then
                                errorDetailsString &= $"{Environment.NewLine}... และอีก {errDetails.Count - 10} รายการ"
                            End If

                            XtraMessageBox.Show(errorDetailsString, "เสร็จสิ้น", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                        ' Reloads the grid so ids and audit values written by the save become
                        ' visible.
                        sbSearch.PerformClick()
                    Catch ex As Exception
                        ' This is reached by failures outside the per-row handler, such as the
                        ' commit or the progress update. In that case no row from this save is
                        ' kept.
                        trans.Rollback()
                        ' ปิด SplashScreen
                        SplashScreenManager.CloseForm(False)
                        XtraMessageBox.Show($"เกิดข้อผิดพลาดในการบันทึก:{Environment.NewLine}{ex.Message}", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End Using
            End Using
        Catch ex As Exception
            ' ปิด SplashScreen
            SplashScreenManager.CloseForm(False)
            XtraMessageBox.Show($"เกิดข้อผิดพลาด:{Environment.NewLine}{ex.Message}", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when at least one TB_eDIS_MASTER row has this part number. It uses its own
    ''' connection outside any transaction, and on error it shows the message and returns False.
    ''' </summary>
    Private Function getPartNo(ByVal partno As String) As Boolean
        Try
            Using myConnection As New SqlConnection(Connect.ConnectionString)
                myConnection.Open()

                Using myCommand As New SqlCommand("SELECT COUNT(*) FROM TB_eDIS_MASTER WHERE partno = @partno", myConnection)
                    myCommand.Parameters.AddWithValue("@partno", partno)

                    ' เรียกใช้ ExecuteScalar() ที่ส่งคืนค่าจาก SQL Query
                    Dim count As Integer = Convert.ToInt32(myCommand.ExecuteScalar())

                    ' ตรวจสอบว่าเบอร์นี้ซ้ำหรือไม่
                    If count > 0 Then
                        Return True ' เบอร์ซ้ำ
                    Else
                        Return False ' ไม่ซ้ำ

                    End If
                End Using
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like getPartNo but ignores the record with currentId, so a row being edited does not count
    ''' as its own duplicate. Errors are swallowed and return False, which reads the same as "not a
    ''' duplicate".
    ''' </summary>
    Private Function IsPartNoDuplicate(ByVal partno As String, currentId As Integer) As Boolean
        Try
            Using myConnection As New SqlConnection(Connect.ConnectionString)
                myConnection.Open()

                Using myCommand As New SqlCommand("SELECT COUNT(*) FROM TB_eDIS_MASTER WHERE partno = @partno AND id <> @id", myConnection)
                    myCommand.Parameters.AddWithValue("@partno", partno)
                    myCommand.Parameters.AddWithValue("@id", currentId) ' ตรวจสอบเบอร์ซ้ำโดยไม่รวม id ของแถวที่กำลังแก้ไข

                    ' เรียกใช้ ExecuteScalar() ที่ส่งคืนค่าจาก SQL Query
                    Dim count As Integer = Convert.ToInt32(myCommand.ExecuteScalar())

                    ' ตรวจสอบว่าเบอร์นี้ซ้ำหรือไม่
                    If count > 0 Then
                        Return True ' เบอร์ซ้ำ
                    Else
                        Return False ' ไม่ซ้ำ
                    End If
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rejects an edited partno value that exactly matches the partno of another row already in the
    ''' grid's DataView. It checks only loaded rows, not the database. The match is case-sensitive
    ''' and untrimmed, so "AB1 " does not clash with "AB1", although sbSave_Click trims before
    ''' matching.
    ''' </summary>
    Private Sub GridView1_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor
        Dim view = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim dataView As DataView = TryCast(TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).DataSource, DataView)
        If view.FocusedColumn.FieldName = "partno" Then
            Dim str As String = e.Value.ToString
            For i As Integer = 0 To dataView.Count - 1
                ' The focused row is skipped by its data source index, so retyping a row's own
                ' current value is not treated as a duplicate.
                If i = view.GetDataSourceRowIndex(view.FocusedRowHandle) Then Continue For
                If dataView(i)("partno").ToString() = str Then
                    e.ErrorText = "Duplicate Code"
                    ' Setting Valid to False keeps the editor open with "Duplicate Code" until the
                    ' user changes the value or cancels the edit.
                    e.Valid = False
                    Exit For
                End If
            Next
        End If
    End Sub


End Class
