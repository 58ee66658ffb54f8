' Lets an operator scan a finished-goods serial, look it up, see its header, part details and
' component rows, then confirm a test for it from the keyboard. Enter in txtFG clicks sbEnter,
' which calls SearchDatabase to fill txtSerial and the detail boxes. Only when txtSerial ends up
' non-empty does sbEnter load the item rows into the grid, lock txtFG and unlock txtETEST. In
' txtETEST, Enter passes the serial to the overridable ConfirmTest and then resets every field and
' the grid, while sbClear resets the same state without confirming.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class XtraForm60

    Private Sub XtraForm58_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ' This replaces the 1000 ms interval given in Timer1's declaration.
        Timer1.Interval = 100
        ' txtETEST stays locked until a serial has been loaded, so no test can be confirmed before
        ' a lookup succeeds.
        txtETEST.Enabled = False

    End Sub


    Private WithEvents Timer2 As New Timer()

    ' ตัวแปรสำหรับเก็บค่าล่าสุด
    Dim LastText As String = ""

    Private alreadyShown As Boolean = False




    Private Sub sbEnter_Click(sender As Object, e As EventArgs) Handles sbEnter.Click

        ' Whitespace-only text passes this check and is searched as an empty serial, because
        ' SearchDatabase trims the value.
        If txtFG.Text = "" Then
            Return
        End If


        SearchDatabase()

        ' SearchDatabase leaves txtSerial empty when no header row matches or the lookup throws,
        ' so the grid load and the unlocking of txtETEST below are skipped.
        If txtSerial.Text = "" Then
            Return
        End If

        ' This query uses Connect.ConnectionString, whereas SearchDatabase connects through
        ' My.Settings.iConnect.
        Using conn As New SqlConnection(Connect.ConnectionString)
        conn.Open()
        Dim sqlcomm As String = "SELECT * FROM TB_eDIS_FGBARCODE_ITEM WHERE SERIALNO=@SERIALNO ORDER BY id DESC"
        Dim da = New SqlDataAdapter(sqlcomm, conn)
        da.SelectCommand.Parameters.AddWithValue("@SERIALNO", txtSerial.Text)
        Dim ds = New DataSet()
        da.Fill(ds)
        ' Binding the table creates the grid columns from its field names, so the captions below
        ' can be looked up by name.
        GridControl1.DataSource = ds.Tables(0)
        conn.Close()
        End Using

        ' Each name used here must be a column of the returned table, because Columns returns
        ' Nothing for an unknown name and the caption assignment would then throw.
        GridView1.Columns("ID").Caption = "ID"
        GridView1.Columns("SERIALNO").Caption = "SerialNo."
        GridView1.Columns("COMPONENTNO").Caption = "Component No."
        GridView1.Columns("COMPONENT").Caption = "Component"
        GridView1.Columns("COMPONENT_NAME").Caption = "Component Name"
        GridView1.Columns("COMPONENT_CHKDATE").Caption = "Check Date"
        GridView1.Columns("CHKDUP_STATUS").Caption = "Duplicate Status"
        GridView1.Columns("PULLCODE").Caption = "Pull Code"
        GridView1.Columns("COMPONENT_BARCODE").Caption = "Barcode"
        GridView1.Columns("SYSUSER").Caption = "User"
        GridView1.Columns("SYSDATE").Caption = "System Date"
        GridView1.Columns("OLD_COMPONENT_BARCODE").Caption = "Old Component"
        GridView1.Columns("REMARK").Caption = "Remark"

        GridView1.Columns("SYSDATE_EDIT").Caption = "System Edit Date"
        GridView1.Columns("COMPONENT_CHKDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("COMPONENT_CHKDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("SYSDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("SYSDATE").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.Columns("SYSDATE_EDIT").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        GridView1.Columns("SYSDATE_EDIT").DisplayFormat.FormatString = "dd-MMM-yyyy HH:mm:ss"
        GridView1.BestFitColumns()

        ' txtFG stays locked until the test is confirmed or sbClear is pressed, so the loaded
        ' serial cannot change while the grid shows its rows.
        txtFG.Enabled = False


        txtETEST.Enabled = True
        txtETEST.Focus()

    End Sub


    Private WithEvents Timer1 As New Timer With {.Interval = 1000} ' ตัว Timer ที่จะใช้
    Private Sub SearchDatabase()
        Dim iConString As String = My.Settings.iConnect

        Dim sql As String
        sql = "
        Select  * FROM 
          TB_eDIS_FGBARCODE_HEADER 
        WHERE SERIALNO = @SERIALNO"

        Using conn As New SqlClient.SqlConnection(iConString)
            Using cmd As New SqlClient.SqlCommand(sql, conn)
                ' Header rows are read into a list first so that the result can be handled by
                ' count: one row fills the form, zero rows reset it, and two or more leave every
                ' field as it was.
                cmd.Parameters.AddWithValue("@SERIALNO", txtFG.Text.Trim)
                Try
                    conn.Open()
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    Dim serials As New List(Of String)
                    While dr.Read
                        serials.Add(dr("SERIALNO").ToString)
                    End While
                    dr.Close()

                    If serials.Count = 1 Then
                        txtSerial.Text = serials(0)
                        Dim serial As String = serials(0)
                        Dim sqlSerial As String
                        sqlSerial = "
                       SELECT A.SERIALNO,A.PARTNO, A.PARTNAME, A.PROD_DATE,B.[model],B.partcode,B.[parttype] 
                        FROM TB_eDIS_FGBARCODE_HEADER A  LEFT JOIN TB_eDIS_MASTER B ON A.PARTNO=B.partno 
                        WHERE SERIALNO = @SerialNo"
                        ' The same open connection is reused, which works because dr was closed
                        ' before this command runs.
                        Using cmdSerial As New SqlCommand(sqlSerial, conn)
                            cmdSerial.Parameters.AddWithValue("@SerialNo", serial)
                            Dim drSerial As SqlDataReader = cmdSerial.ExecuteReader()
                            If drSerial.Read Then
                                txtMaterial.Text = drSerial("PARTNO").ToString
                                txtMaterialName.Text = drSerial("PARTNAME").ToString
                                ' A NULL PROD_DATE makes Convert.ToDateTime throw, so the Catch
                                ' below clears the form; any time of day is dropped and only year,
                                ' month and day are shown.
                                txtDate.Text = Convert.ToDateTime(drSerial("PROD_DATE")).ToString("yyyy-MM-dd")
                                txtMODEL.Text = drSerial("model").ToString
                                txtCode.Text = drSerial("partcode").ToString
                                txtType.Text = drSerial("parttype").ToString
                            Else
                                MessageBox.Show("ไม่พบข้อมูลใน TB_eDIS_FGBARCODE_HEADER", "ข้อมูลไม่พบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                txtFG.Focus()
                            End If
                            drSerial.Close()
                        End Using
                    ElseIf serials.Count = 0 Then
                        MessageBox.Show("ไม่มี SERIAL NO. " & txtFG.Text, " ข้อผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtSerial.Text = String.Empty
                        txtETEST.Text = String.Empty
                        txtMaterial.Text = String.Empty
                        txtMaterialName.Text = String.Empty
                        txtDate.Text = String.Empty
                        txtMODEL.Text = String.Empty
                        txtCode.Text = String.Empty
                        txtType.Text = String.Empty

                        txtFG.Focus()
                        Exit Sub
                    End If
                Catch ex As Exception
                    MessageBox.Show("เกิดข้อผิดพลาด: " & ex.Message, "ข้อผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtSerial.Text = String.Empty
                    txtETEST.Text = String.Empty
                    txtMaterial.Text = String.Empty
                    txtMaterialName.Text = String.Empty
                    txtDate.Text = String.Empty
                    txtMODEL.Text = String.Empty
                    txtCode.Text = String.Empty
                    txtType.Text = String.Empty
                    txtFG.Focus()
                End Try
            End Using
        End Using
    End Sub

    Private Sub txtComponentLabel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFG.KeyPress
        Try
            ' Only Return starts a lookup, and marking it handled keeps the key from being
            ' processed further by the box.
            If (e.KeyChar = Microsoft.VisualBasic.ChrW(System.Windows.Forms.Keys.Return)) Then

                If txtFG.Text <> "" Then
                    sbEnter.PerformClick()
                    ' After a failed lookup, txtETEST is still disabled and cannot take focus, so
                    ' the focus that SearchDatabase gave txtFG stays.
                    txtETEST.Focus()
                End If

                e.Handled = True
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString())
        End Try
    End Sub


    Private Sub txtETEST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtETEST.KeyPress
        ' With no serial loaded, every key is let through unfiltered.
        If txtSerial.Text = "" Then
            Exit Sub
        End If

        Dim CheckKey As String = My.Settings.myKey

        ' A key is kept only if its upper-cased character equals My.Settings.myKey or it is
        ' Backspace; a setting longer than one character can never match.
        If e.KeyChar.ToString.ToUpper <> CheckKey AndAlso e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        Else
            ' กรณีที่ถูกต้อง
            lbSN_Status.Text = "เริ่มทดสอบ"
        End If
    End Sub


    Private Sub sbClear_Click(sender As Object, e As EventArgs) Handles sbClear.Click


        '' Textbox SerialNo.
        txtFG.Text = Nothing
        txtSerial.Text = Nothing
        ' Textbox Label Component
        txtETEST.Text = Nothing
        ' This locks the test box again, returning the form to its just-loaded state.
        txtETEST.Enabled = False
        ' Label ชื่อ Partno.
        txtMaterial.Text = Nothing
        ' Label ชื่อ PartName.
        txtMaterialName.Text = Nothing
        ' Label ชื่อ Date
        txtMODEL.Text = Nothing
        txtDate.Text = Nothing
        txtFG.Text = Nothing
        txtCode.Text = Nothing
        txtType.Text = Nothing

        ' Updates are held so that clearing the columns and unbinding are redrawn together, and
        ' Finally releases the grid even if either step throws.
        GridControl1.BeginUpdate()
        Try
            ' Removing the columns lets the next binding build fresh ones from the next table.
            GridView1.Columns.Clear()
            GridControl1.DataSource = Nothing
        Finally
            GridControl1.EndUpdate()

        End Try

        ' Label แจ้งเตือน
        lbSN_Status.Text = Nothing

        '' ให้ Focus ไปยัง Textbox SerialNo ใหม่
        txtFG.Enabled = True
        txtFG.Focus()


    End Sub


    ''' <summary>
    ''' The trial records nothing; the E-Test screen (XtraForm58) records the confirmed test.
    ''' </summary>
    Protected Overridable Sub ConfirmTest(serial As String)
    End Sub

    Private Sub txtETEST_KeyDown(sender As Object, e As KeyEventArgs) Handles txtETEST.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' The serial is handed over and the status text built before the fields are cleared,
            ' since both read txtSerial.
            ConfirmTest(txtSerial.Text)
            lbSN_Status.Text = "ทดสอบ  SERIAL NO.: " & txtSerial.Text & " เรียบร้อย!" & "   " & Format(Date.Now, "dd.MM.yyyy HH:mm:ss")

            txtSerial.Text = Nothing
            txtMaterial.Text = Nothing
            txtMaterialName.Text = Nothing
            txtDate.Text = Nothing
            txtETEST.Text = Nothing

            txtMODEL.Text = String.Empty
            txtCode.Text = String.Empty
            txtType.Text = String.Empty

            txtFG.Text = Nothing
            txtFG.Enabled = True

            ' The same reset as in sbClear_Click, so the next scan starts with an empty, unbound
            ' grid.
            GridControl1.BeginUpdate()
            Try
                GridView1.Columns.Clear()
                GridControl1.DataSource = Nothing
            Finally
                GridControl1.EndUpdate()

            End Try

            ' เมื่อทดสอบเสร็จแล้ว ให้ปิดการใช้งาน txtETEST
            txtETEST.Enabled = False
            txtETEST.Text = Nothing

            txtFG.Enabled = True
            txtFG.Text = Nothing

            ' Focus returns to txtFG, which is enabled again, so the next serial can be scanned at
            ' once.
            txtFG.Focus()
        End If


    End Sub

End Class
