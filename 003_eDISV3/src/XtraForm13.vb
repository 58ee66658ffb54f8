Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class XtraForm13

    Private Sub sbLogIn_Click(sender As Object, e As EventArgs) Handles sbLogIn.Click
        ' Authenticates against the database, then uses Connect.FormName, set by whichever form
        ' opened this dialog, to decide which of that form's controls to unlock. Each branch
        ' disposes this dialog only after enabling the controls. A FormName matching none of the
        ' branches leaves the dialog open with nothing unlocked.
        If getUserName(txtUser.Text, txtPass.Text) = True Then
            If Connect.FormName = "XtraForm3" Then
                ' Forms are reached through their Visual Basic default instances, so only the
                ' default instance of XtraForm3 gets its button enabled.
                XtraForm3.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm11" Then
                XtraForm11.sbDelete.Enabled = True
                XtraForm11.sbStock.Enabled = True
                XtraForm11.sbRemark.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm14" Then
                XtraForm14.sbSave.Enabled = True
                XtraForm14.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm15" Then
                XtraForm15.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm17" Then
                XtraForm17.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm19" Then
                XtraForm19.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm55" Then
                XtraForm55.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm23" Then
                XtraForm23.sbSave.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm26" Then
                ' Here a whole group container is enabled, which unlocks every control inside it
                ' at once, rather than single buttons.
                XtraForm26.GroupControl2.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm28" Then
                XtraForm28.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm35" Then
                XtraForm35.sbDelete.Enabled = True
                XtraForm35.sbSave.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm41" Then
                XtraForm41.sbDelete.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm46" Then
                XtraForm46.GroupControl2.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm47" Then
                XtraForm47.GroupControl2.Enabled = True
                Me.Dispose()
            ElseIf Connect.FormName = "XtraForm49" Then
                XtraForm49.sbSave.Enabled = True
                Me.Dispose()
            End If
        Else
            ' A failed lookup keeps the dialog open so the user can retry with corrected
            ' credentials.
            XtraMessageBox.Show("User หรือ Password ไม่ถูกต้อง!!")
        End If
    End Sub

    ''' <summary>
    ''' Returns whether TB_eDIS_User holds a row matching both the username and the password, using
    ''' parameters rather than string concatenation.
    ''' </summary>
    Private Function getUserName(username As String, password As String) As Boolean

        Dim conn As New SqlConnection(Connect.ConnectionString)
        Dim SQL As String

        SQL = "SELECT * FROM TB_eDIS_User WHERE username=@username and password=@password"

        Dim sqlcmd As New SqlCommand(SQL, conn)
        ' Nothing is replaced by an empty string so each parameter always carries a value.
        sqlcmd.Parameters.AddWithValue("@username", If(username, String.Empty))
        sqlcmd.Parameters.AddWithValue("@password", If(password, String.Empty))
        conn.Open()
        ' With no matching row, ExecuteScalar returns Nothing and CBool turns that into False.
        ' With a match, the first column of the first row is passed through CBool.
        Dim userFound As Boolean = CBool(sqlcmd.ExecuteScalar())
        conn.Close()
        Return userFound
    End Function

    Private Sub XtraForm13_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
