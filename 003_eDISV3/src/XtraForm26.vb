' Maintains the component master table: on load it copies grid display options from switches on
' frmMain, binds every table row to the grid, and enables GroupControl2 only for the administrator
' caption. Clicking a grid row copies that row's fields and decoded picture into the editor
' controls. Add, Edit and Delete write those control values back with partno as the key, then
' rebind the whole grid through GETDATA. Pictures are stored as BMP bytes built from txtImage, and
' column lookups by name such as "partimage" work only after GETDATA has bound the data.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Public Class XtraForm26
    Private Sub XtraForm26_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Maximized
        ' Each block copies one checked state from frmMain onto the matching grid option; the
        ' switches are read only here, when the form loads.
        If frmMain.sShowAutoFilterRow.Checked Then
            GridView1.OptionsView.ShowAutoFilterRow = True
        Else
            GridView1.OptionsView.ShowAutoFilterRow = False
        End If
        If frmMain.sColumnAutoWidth.Checked Then
            GridView1.OptionsView.ColumnAutoWidth = True
        Else
            GridView1.OptionsView.ColumnAutoWidth = False
        End If
        If frmMain.sEnableAppearanceEvenRow.Checked Then
            GridView1.OptionsView.EnableAppearanceEvenRow = True
        Else
            GridView1.OptionsView.EnableAppearanceEvenRow = False
        End If
        If frmMain.sEnableAppearanceOddRow.Checked Then
            GridView1.OptionsView.EnableAppearanceOddRow = True
        Else
            GridView1.OptionsView.EnableAppearanceOddRow = False
        End If
        If frmMain.sShowColumnHeaders.Checked Then
            GridView1.OptionsView.ShowColumnHeaders = True
        Else
            GridView1.OptionsView.ShowColumnHeaders = False
        End If
        If frmMain.sShowFooter.Checked Then
            GridView1.OptionsView.ShowFooter = True
        Else
            GridView1.OptionsView.ShowFooter = False
        End If
        Try
            ' GETDATA binds the table and creates the columns, so it must run before the
            ' "partimage" lookup below; any failure lands in the catch and is shown as a message.
            GETDATA()
            GridView1.BestFitColumns()
            ' Set after BestFitColumns so the fixed width replaces the fitted width for the
            ' picture column.
            GridView1.Columns("partimage").Width = 120
            txtPartno.Focus()
            ' The caption must match exactly; any other value disables the editing group.
            If frmMain.Bar_User.Caption = "ADMINISTRATOR" Then
                GroupControl2.Enabled = True
            Else
                GroupControl2.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when any row has this partno and False when none does; any exception, including
    ''' a failed connection, also returns False. A null Part is sent as an empty string.
    ''' </summary>
    Private Function getPart(Part As String) As Boolean
        Try
            Dim dr As SqlDataReader
            Dim SQLConnect As New SqlClient.SqlConnection
            SQLConnect.ConnectionString = ConnectionString
            SQLConnect.Open()

            Dim strSQL As String = "select * from TB_eDIS_MASTER_COMPONENT where  partno=@partno"
            Dim SQLCommand As New SqlCommand(strSQL, SQLConnect)
            SQLCommand.Parameters.AddWithValue("@partno", If(Part, ""))
            dr = SQLCommand.ExecuteReader
            If dr.HasRows Then
                ' The body returns on the first row read, so the loop runs at most once.
                Do While dr.Read
                    SQLConnect.Close()
                    Return True
                Loop
            Else
                SQLConnect.Close()
                Return False
            End If

            dr.Close()
            SQLConnect.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads every column of every row, ordered by id, into a new DataSet and binds its first
    ''' table, replacing the previous binding. It then adds a count summary to the first column,
    ''' refits widths, applies captions and sets filter popups. It catches nothing, so callers' Try
    ''' blocks report errors.
    ''' </summary>
    Private Sub GETDATA()
        Dim cn As SqlConnection
        cn = New SqlConnection(ConnectionString)
        cn.Open()
        Dim strSQL As String = "SELECT * FROM  TB_eDIS_MASTER_COMPONENT order by id asc"
        Dim da As New SqlDataAdapter(strSQL, cn)
        Dim ds As New DataSet
        da.Fill(ds)

        Me.GridControl1.DataSource = ds.Tables(0)
        cn.Close()
        ' The count appears in the footer only when ShowFooter is on.
        GridView1.Columns(0).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
        GridView1.BestFitColumns()
        SettingView()
        ' Runs on every reload so each bound column gets the checked-list filter popup.
        For n = 0 To GridView1.Columns.Count - 1
            GridView1.Columns(n).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

    End Sub


    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click
        Try
            ' Only partno is required; every other text field may be empty and is stored as an
            ' empty string.
            If txtPartno.Text <> "" Then
                ' The duplicate check opens its own connection and runs before the confirmation
                ' prompt.
                If getPart(txtPartno.Text) = True Then
                    XtraMessageBox.Show("ข้อมูลซ้ำ!")
                    Exit Sub
                End If
                If XtraMessageBox.Show("คุณต้องการเพิ่ม Part No  : " & txtPartno.Text, " ใช่หรือไม่?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Dim strUser As String = userLogIn

                    Dim SQLConnect As New SqlClient.SqlConnection
                    Dim da As New SqlClient.SqlDataAdapter
                    Dim ds As New DataSet


                    SQLConnect.ConnectionString = ConnectionString
                    SQLConnect.Open()
                    Dim imgData() As Byte = Nothing
                    Dim cmd As SqlCommand
                    ' Without a picture, partimage is left out of the column list, so the new row
                    ' takes the column's default. With a picture, its BMP bytes go in @IMG.
                    If txtImage.Image Is Nothing Then
                        imgData = Nothing
                        Dim strSQLInsert As String = "insert into TB_eDIS_MASTER_COMPONENT (partno,partname,created_user,created_date,location,remark,pullcode)
values (@partno,@partname,@user,getdate(),@location,@remark,@pullcode)"
                        cmd = New SqlCommand(strSQLInsert, SQLConnect)
                        cmd.Connection = SQLConnect

                    Else
                        imgData = imageToByteArray()

                        Dim strSQLInsert As String = "insert into TB_eDIS_MASTER_COMPONENT (partno,partname,partimage,created_user,created_date,location,remark,pullcode)
values (@partno,@partname,@IMG,@user,getdate(),@location,@remark,@pullcode)"
                        cmd = New SqlCommand(strSQLInsert, SQLConnect)
                        cmd.Connection = SQLConnect
                        cmd.Parameters.Add(New SqlParameter("@IMG", imgData))
                    End If
                    ' Added after the branch, so both insert texts must use these same parameter
                    ' names.
                    cmd.Parameters.AddWithValue("@partno", txtPartno.Text)
                    cmd.Parameters.AddWithValue("@partname", txtPartname.Text)
                    ' A Nothing user name is stored as an empty string.
                    cmd.Parameters.AddWithValue("@user", If(strUser, ""))
                    cmd.Parameters.AddWithValue("@location", cboLocation.Text)
                    cmd.Parameters.AddWithValue("@remark", txtRemark.Text)
                    cmd.Parameters.AddWithValue("@pullcode", txtPullCode.Text)

                    cmd.ExecuteNonQuery()
                    SQLConnect.Close()

                    ' The reload comes before the inputs are cleared, and the new row shows in id
                    ' order.
                    GETDATA()
                    ' The emptied item list is filled again from the table the next time
                    ' cboLocation_GotFocus runs.
                    cboLocation.Properties.Items.Clear()

                    txtPartno.Text = ""
                    txtPartname.Text = ""
                    txtPullCode.Text = ""
                    txtImage.Image = Nothing
                    txtRemark.Text = Nothing
                    cboLocation.Text = ""
                    txtPartno.Focus()
                End If
            Else
                XtraMessageBox.Show("ข้อมูลไม่ครบ!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try
    End Sub

    Private Sub GridView1_RowClick(sender As Object, e As RowClickEventArgs) Handles GridView1.RowClick
        Try
            ' DBNull cells from the DataTable become empty strings through ToString.
            txtPartno.Text = GridView1.GetFocusedRowCellValue("partno").ToString
            txtPartname.Text = GridView1.GetFocusedRowCellValue("partname").ToString
            cboLocation.EditValue = GridView1.GetFocusedRowCellValue("location").ToString
            txtRemark.Text = GridView1.GetFocusedRowCellValue("remark").ToString
            txtPullCode.Text = GridView1.GetFocusedRowCellValue("pullcode").ToString
            Dim img As Image
            ' A DBNull cell makes the cast fail, and empty or non-image bytes make FromStream
            ' fail. In either case the catch only clears the picture, and the text fields keep the
            ' values already set.
            Dim imageStream As New System.IO.MemoryStream(CType(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "partimage"), Byte()))
            img = Image.FromStream(imageStream)
            txtImage.Image = img
        Catch ex As Exception
            txtImage.Image = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Encodes the current picture as BMP whatever format the file had, so a chosen JPG is stored
    ''' as a bitmap. txtImage.Image must not be Nothing; both callers check this first.
    ''' </summary>
    Function imageToByteArray() As Byte()
        Dim BlobObject As New IO.MemoryStream
        Dim Image_ As Image
        Image_ = txtImage.Image
        Image_.Save(BlobObject, ImageFormat.Bmp)
        Return BlobObject.ToArray
    End Function

    Private Sub sbEdit_Click(sender As Object, e As EventArgs) Handles sbEdit.Click
        Try
            ' The update matches rows by the partno now in the text box. If that value was changed
            ' after a row click, a different part, or none, is updated, and zero matched rows
            ' raise no error.
            If txtPartno.Text <> "" Then
                If XtraMessageBox.Show("คุณต้องการแก้ไข Part No. : " & txtPartno.Text & " ?", "ยืนยัน", MessageBoxButtons.YesNo) = DialogResult.Yes Then


                    Dim imgData() As Byte = Nothing
                    Dim cmd As New SqlCommand
                    Dim SQLConnect As New SqlClient.SqlConnection
                    Dim da As New SqlClient.SqlDataAdapter
                    Dim ds As New DataSet


                    SQLConnect.ConnectionString = ConnectionString
                    SQLConnect.Open()
                    cmd.Connection = SQLConnect
                    ' Without a picture, partimage is set to '' instead of keeping the stored
                    ' image. With one, cmd is replaced by a new command that carries @IMG. The
                    ' command created above is used only in the no-picture path.
                    If txtImage.Image Is Nothing Then
                        imgData = Nothing

                        Dim strUpdateNoImage As String = "UPDATE TB_eDIS_MASTER_COMPONENT SET partname=@partname,partimage='',location=@location,remark=@remark,pullcode=@pullcode   WHERE partno=@partno"
                        cmd.CommandText = strUpdateNoImage


                    Else
                        imgData = imageToByteArray()
                        Dim strUpdateHaveImage As String = "UPDATE TB_eDIS_MASTER_COMPONENT SET partname=@partname,location=@location,remark=@remark ,pullcode=@pullcode,partimage=@IMG   WHERE partno=@partno"
                        cmd = New SqlCommand(strUpdateHaveImage, SQLConnect)
                        cmd.Connection = SQLConnect

                        cmd.Parameters.Add(New SqlParameter("@IMG", imgData))
                    End If
                    ' These are added to whichever command the branch left in cmd.
                    cmd.Parameters.AddWithValue("@partname", txtPartname.Text)
                    cmd.Parameters.AddWithValue("@location", cboLocation.Text)
                    cmd.Parameters.AddWithValue("@remark", txtRemark.Text)
                    cmd.Parameters.AddWithValue("@pullcode", txtPullCode.Text)
                    cmd.Parameters.AddWithValue("@partno", txtPartno.Text)
                    cmd.ExecuteNonQuery()
                    SQLConnect.Close()

                    GETDATA()

                End If

            Else
                XtraMessageBox.Show("ข้อมูลไม่ครบ!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try
    End Sub

    Private Sub sbSearch_Click(sender As Object, e As EventArgs) Handles sbSearch.Click
        Try
            GETDATA()
            ' GETDATA refits the widths, so the picture column width is set again here.
            GridView1.Columns("partimage").Width = 120
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString(), "Error!")
        End Try
    End Sub

    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click
        ' BeginUpdate and EndUpdate wrap the column removal and unbinding so the grid redraws
        ' once; Finally makes sure EndUpdate runs even if clearing throws.
        GridControl1.BeginUpdate()
        Try
            ' After this, name lookups such as "partimage" fail until GETDATA binds the data
            ' again.
            GridView1.Columns.Clear()
            Me.GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()
        End Try
        txtPartno.Text = ""
        txtPartname.Text = ""
        txtPullCode.Text = ""
        txtImage.Image = Nothing
        txtRemark.Text = Nothing
        cboLocation.Properties.Items.Clear()
        cboLocation.Text = ""

        txtPartno.Focus()
    End Sub

    Private Sub sbDel_Click(sender As Object, e As EventArgs) Handles sbDelete.Click
        Try
            ' There is no empty-partno check here; an empty box is sent as an empty-string key.
            If XtraMessageBox.Show("คุณต้องการลบ Part No. : " & txtPartno.Text & " ใช่หรือไม่ ?", "ยืนยัน", MessageBoxButtons.YesNo) = DialogResult.Yes Then

                Dim SQLConnect As New SqlClient.SqlConnection
                Dim cmd As New SqlCommand
                Dim da As New SqlClient.SqlDataAdapter
                Dim ds As New DataSet
                ' The inner Finally closes the connection even if the delete throws; the exception
                ' then goes to the outer catch, which skips GETDATA and the field reset.
                Try
                    SQLConnect.ConnectionString = ConnectionString
                    SQLConnect.Open()

                    cmd.Connection = SQLConnect
                    cmd.CommandText = "delete from TB_eDIS_MASTER_COMPONENT WHERE partno=@partno"
                    cmd.Parameters.AddWithValue("@partno", txtPartno.Text)
                    cmd.ExecuteNonQuery()
                Finally
                    SQLConnect.Close()
                End Try
                GETDATA()

            End If

            ' The inputs are reset whether or not the user confirmed the delete.
            txtPullCode.Text = ""
            txtPartno.Text = ""
            txtPartname.Text = ""
            txtImage.Image = Nothing
            txtRemark.Text = Nothing
            cboLocation.Properties.Items.Clear()
            cboLocation.Text = ""
            txtPartno.Focus()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Finds columns by field name, so it depends on GETDATA's SELECT * returning these names; a
    ''' missing name throws. It has no return type or value, so it returns Nothing, and the caller
    ''' ignores the result.
    ''' </summary>
    Public Function SettingView()
        GridView1.Columns("id").Caption = "ID"
        GridView1.Columns("partno").Caption = "Part No"
        GridView1.Columns("partname").Caption = "Part Name"
        GridView1.Columns("partimage").Caption = "Image"
        GridView1.Columns("location").Caption = "Location"
        GridView1.Columns("created_user").Caption = "Create by User"
        GridView1.Columns("remark").Caption = "Remark"
        GridView1.Columns("pullcode").Caption = "Pull Code"
        GridView1.Columns("created_date").Caption = "Create Date"
        GridView1.Columns("created_date").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("created_date").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"

    End Function
    ''' <summary>
    ''' Overload that encodes a given image as BMP; the code shown calls only the parameterless
    ''' version.
    ''' </summary>
    Public Function imageToByteArray(ByVal imageIn As Image) As Byte()
        Dim ms As New IO.MemoryStream()
        imageIn.Save(ms, Imaging.ImageFormat.Bmp)
        Return ms.ToArray()
    End Function
    ''' <summary>
    ''' Holds the path of the last picture chosen by double-click; it is set only in
    ''' txtImage_DoubleClick.
    ''' </summary>
    Dim picLoc As String

    ''' <summary>
    ''' Image.FromFile keeps the file locked while the image is in use. Any failure, such as a
    ''' non-image file picked under All Files, is silently ignored and the previous picture stays.
    ''' </summary>
    Private Sub txtImage_DoubleClick(sender As Object, e As EventArgs) Handles txtImage.DoubleClick
        Try
            Dim opf As New OpenFileDialog
            opf.Filter = "JPG File(*.jpg)|*.jpg|All Files(*.*)|*.*"
            opf.Title = "Select Image"
            If opf.ShowDialog = Windows.Forms.DialogResult.OK Then
                picLoc = opf.FileName.ToString
                txtImage.Image = Image.FromFile(picLoc)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLocation.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Reloads the distinct locations each time the combo gets focus, so values added since the
    ''' last load appear. The list is cleared first, so repeated focus does not add duplicates, and
    ''' GROUP BY gives one item per location.
    ''' </summary>
    Private Sub cboLocation_GotFocus(sender As Object, e As EventArgs) Handles cboLocation.GotFocus
        Try
            cboLocation.Properties.Items.Clear()
            Dim ds As DataSet = New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select location from TB_eDIS_MASTER_COMPONENT Group by location Order By location asc", ConnectionString)
            da.Fill(ds, "location")

            Dim j As Integer = 0
            While j <= ds.Tables("location").Rows.Count - 1
                cboLocation.Properties.Items.Add(ds.Tables("location").Rows(j).Item("location"))

                j += 1
            End While

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' FormName is set before XtraForm13 opens as a modal dialog; the Focus call runs only after
    ''' that dialog closes.
    ''' </summary>
    Private Sub sbAdmin_Click(sender As Object, e As EventArgs) Handles sbAdmin.Click
        FormName = Name
        XtraForm13.ShowDialog()
        XtraForm13.Focus()

    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
End Class
