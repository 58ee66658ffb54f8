''' <summary>
''' When the form loads, it fills its rich edit control from a fixed network-share document and
''' ignores any load error.
''' </summary>
Public Class XtraForm29
    Private Sub XtraForm29_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            RichEditControl1.LoadDocument("\\fileserver.example\info$\IT\Public\MES-EPIS\eDISV3\Update.docx")
        Catch ex As Exception
        End Try
    End Sub
End Class
