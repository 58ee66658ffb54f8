Imports System.Data.SqlClient

''' <summary>
''' 5.10 E-TEST. The screen works as its trial twin XtraForm60 and, when a unit's test is confirmed
''' with Enter, records it on the unit's label header (ETEST, ETEST_SYSUER, ETEST_DATE), which the
''' assembly report XtraForm48 shows.
''' </summary>
Public Class XtraForm58
    Inherits XtraForm60

    Public Sub New()
        MyBase.New()
        Me.Name = "XtraForm58"
        Me.Text = "E-TEST"
    End Sub

    Protected Overrides Sub ConfirmTest(serial As String)
        Using conn As New SqlConnection(Connect.ConnectionString)
            conn.Open()
            Dim cmd As New SqlCommand("UPDATE TB_eDIS_FGBARCODE_HEADER SET ETEST=1,ETEST_SYSUER=@user,ETEST_DATE=GETDATE() WHERE SERIALNO=@SERIALNO", conn)
            cmd.Parameters.AddWithValue("@user", Connect.userLogIn)
            cmd.Parameters.AddWithValue("@SERIALNO", serial)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
