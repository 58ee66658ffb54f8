' Exports the grid or pivot data of whichever MDI child is active, and opens child forms and
' expands or collapses navigation groups from ribbon and nav-bar clicks. Each export handler picks
' a target by matching the active child's Name against a fixed list of form names. It then asks
' for a path with a SaveFileDialog and writes PDF, CSV or text through that form's view. Each
' format has its own list, so the same form can be exportable in one format and ignored in
' another. For example, with "XtraForm5" active, PDF writes its PivotGridControl1, while CSV
' matches no Case and nothing happens. The nav-bar handlers all set MdiParent, then Show, then
' Focus, so a form opens inside this window or is brought forward if it is already open.
Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Exports the active child's view to PDF; the Case list here covers the most forms of the
    ''' three export handlers, and it includes XtraForm5 and XtraForm30 through XtraForm37.
    ''' </summary>
    Private Sub iExport3_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExport3.ItemClick
        ' The Try wraps both the dialog and the export, so an unwritable path or a failing export
        ' ends in a message box instead of an unhandled exception.
        Try
            ' If no MDI child is active, ActiveMdiChild is Nothing and reading Name throws; the
            ' Catch below turns that into a message. A Name that matches no Case falls through,
            ' and no dialog is shown.
            Select Case ActiveMdiChild.Name
                ' Every Case repeats the same pattern: a new dialog on each click, a filter, and
                ' an export only when the user confirms. A new form has to be added as its own
                ' Case here and in each of the other export handlers where it should appear.
                Case "XtraForm1"
                    Dim saveFileDialog As New SaveFileDialog()
                    ' The filter string is a description and a pattern separated by "|"; only the
                    ' part after the bar is used to filter the listed files.
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    ' Passing Me makes the main form the dialog's owner, so it stays modal over
                    ' the ribbon window. Cancel or close returns something other than OK, and no
                    ' file is written.
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        ' The export goes through the XtraForm1 reference, not through
                        ' ActiveMdiChild, so the grid that is written is the one that reference
                        ' holds.
                        XtraForm1.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm2"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm2.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm3"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm3.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm4"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm4.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm5"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        ' XtraForm5 exports its PivotGridControl1 instead of a GridView1, so the
                        ' PDF holds the pivot layout rather than grid rows.
                        XtraForm5.PivotGridControl1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm6"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm6.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm10"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm10.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm11"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm11.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm12"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm12.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm28"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm28.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm30"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm30.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm31"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm31.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm32"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm32.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm33"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm33.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm34"

                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm34.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm35"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm35.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm36"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm36.GridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
                Case "XtraForm37"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "PDF File | *.pdf"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        ' XtraForm37 exports BandedGridView1, the only banded view among these
                        ' cases.
                        XtraForm37.BandedGridView1.ExportToPdf(saveFileDialog.FileName)
                    End If
            End Select
        Catch ex As Exception
            ' Only the exception message is shown; the exception type and stack trace are not
            ' kept, and the handler returns normally after the box closes.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the active child's grid to CSV. It accepts nine forms, XtraForm1–4, 6, 10–12 and 28,
    ''' so XtraForm5 and XtraForm30–37 are silently ignored here even though PDF handles them.
    ''' </summary>
    Private Sub iExport4_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExport4.ItemClick
        Try
            ' The matching rules are the same as in the PDF handler: no active child leads to the
            ' caught exception, and an unlisted Name does nothing.
            Select Case ActiveMdiChild.Name
                Case "XtraForm1"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        ' ExportToCsv writes the GridView1 the XtraForm1 reference holds to the
                        ' chosen path; the dialog filter only shapes the file list, so a name
                        ' typed without ".csv" is passed on as typed.
                        XtraForm1.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm2"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm2.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm3"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm3.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm4"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm4.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm6"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm6.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm10"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm10.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm11"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm11.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm12"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm12.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
                Case "XtraForm28"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "CSV File | *.csv"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        ' XtraForm28 is the last form in the CSV list; adding CSV support for
                        ' another form means adding a Case before End Select.
                        XtraForm28.GridView1.ExportToCsv(saveFileDialog.FileName)
                    End If
            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the active child's grid as plain text, for the same nine forms as the CSV handler
    ''' and with the same no-child and unmatched-name behaviour.
    ''' </summary>
    Private Sub iExport5_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExport5.ItemClick
        Try
            Select Case ActiveMdiChild.Name
                Case "XtraForm1"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        ' ExportToText is called with the confirmed path only; choosing Cancel
                        ' leaves any existing file untouched.
                        XtraForm1.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm2"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm2.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm3"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm3.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm4"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm4.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm6"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm6.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm10"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm10.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm11"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm11.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm12"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm12.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
                Case "XtraForm28"
                    Dim saveFileDialog As New SaveFileDialog()
                    saveFileDialog.Filter = "TEXT File | *.txt"
                    If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                        XtraForm28.GridView1.ExportToText(saveFileDialog.FileName)
                    End If
            End Select
        Catch ex As Exception
            ' Export errors are reported the same way as in the other two export handlers.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The Select has no Case, so a click reads ActiveMdiChild.Name and does nothing more; with no
    ''' active child, the read throws and the message box appears.
    ''' </summary>
    Private Sub iExport6_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExport6.ItemClick
        Try
            Select Case ActiveMdiChild.Name

            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Expands every group of NavBarControl1 by walking the Groups collection by index.
    ''' </summary>
    Private Sub iExpand_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExpand.ItemClick
        ' With zero groups the range is 0 To -1, so the body never runs and the click has no
        ' effect.
        For i As Integer = 0 To NavBarControl1.Groups.Count - 1
            Dim gp As DevExpress.XtraNavBar.NavBarGroup = NavBarControl1.Groups(i)
            gp.Expanded = True
        Next
    End Sub
    ''' <summary>
    ''' Mirrors iExpand_ItemClick but sets Expanded to False for each group; the loop bounds follow
    ''' the same empty-collection rule.
    ''' </summary>
    Private Sub iCollapes_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iCollapes.ItemClick
        For i As Integer = 0 To NavBarControl1.Groups.Count - 1
            Dim gp As DevExpress.XtraNavBar.NavBarGroup = NavBarControl1.Groups(i)
            gp.Expanded = False
        Next
    End Sub

    ''' <summary>
    ''' Opens XtraForm1 inside this window; no Handles clause is attached to this method.
    ''' </summary>
    Private Sub MenuRec1_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs)
        ' MdiParent is set before Show so the form opens as a child of this window rather than as
        ' a separate top-level window; in WinForms this assignment requires this form to be an MDI
        ' container.
        XtraForm1.MdiParent = Me
        XtraForm1.Show()
        ' Focus brings the form forward when it is already open and behind other children; Show on
        ' an already visible form leaves it where it is.
        XtraForm1.Focus()
    End Sub


    ''' <summary>
    ''' Runs for NavBarItem21 (per the Handles clause) and opens XtraForm3 as an MDI child,
    ''' following the MdiParent, Show, Focus order.
    ''' </summary>
    Private Sub Menu2_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem21.LinkClicked
        XtraForm3.MdiParent = Me
        XtraForm3.Show()
        XtraForm3.Focus()
    End Sub

    ''' <summary>
    ''' Despite its name, this method handles NavBarItem11 and opens XtraForm51 as an MDI child in
    ''' the same three steps.
    ''' </summary>
    Private Sub NavBarItem6_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem11.LinkClicked
        XtraForm51.MdiParent = Me
        XtraForm51.Show()
        XtraForm51.Focus()
    End Sub

    ''' <summary>
    ''' Sets btProgress.EditValue to the fixed value 50; no Handles clause is attached to this
    ''' method.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        btProgress.EditValue = 50
    End Sub

    ''' <summary>
    ''' Handles NavBarItem31 and opens XtraForm4 as an MDI child; XtraForm4 is also one of the forms
    ''' all three exports accept once it is active.
    ''' </summary>
    Private Sub NavBarItem7_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem31.LinkClicked
        XtraForm4.MdiParent = Me
        XtraForm4.Show()
        XtraForm4.Focus()
    End Sub

    ''' <summary>
    ''' Handles NavBarItem22 and opens XtraForm21 as an MDI child; XtraForm21 appears in none of the
    ''' export Case lists, so export clicks do nothing while it is active.
    ''' </summary>
    Private Sub NavBarItem8_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem22.LinkClicked
        XtraForm21.MdiParent = Me
        XtraForm21.Show()
        XtraForm21.Focus()
    End Sub

End Class
