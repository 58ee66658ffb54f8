Imports DevExpress.XtraWaitForm

''' <summary>
''' The wait form that SplashScreenManager.ShowForm shows during long imports and saves; the screens
''' report their progress through SetWaitFormDescription.
''' </summary>
Public Class WaitForm1

    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        lbCaption.Text = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        lbDescription.Text = description
    End Sub
End Class
