Imports DevExpress.XtraEditors

''' <summary>
''' Key E-Test: sets the one key (My.Settings.myKey) that the E-Test screens accept in their test
''' box. The key is kept upper-case, as the screens compare it with the upper-cased keystroke.
''' </summary>
Public Class XtraForm59

    Private Sub XtraForm59_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtKey.Text = My.Settings.myKey
    End Sub

    Private Sub sbSave_Click(sender As Object, e As EventArgs) Handles sbSave.Click
        If txtKey.Text.Length <> 1 Then
            XtraMessageBox.Show("กรุณากรอก Key 1 ตัวอักษร!")
            Exit Sub
        End If
        My.Settings.myKey = txtKey.Text.ToUpper
        My.Settings.Save()
        XtraMessageBox.Show("บันทึกเรียบร้อย")
    End Sub
End Class
