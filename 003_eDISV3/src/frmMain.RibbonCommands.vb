' Ribbon command handlers for the main MDI form act on whichever child form is active, dispatching
' on that child's Name string to reach its grid or pivot control. The export and print commands,
' and the one grid-option toggle that does anything, work only for the child names listed in their
' Select Case blocks, and any other child is ignored. A timer drives three arc scales as an analog
' clock, guarded by the lockTimerCounter field so that one update finishes before another starts.
' The remaining handlers keep the MDI background in step with the chosen skin, minimise or restore
' the ribbon, and open a colour wheel dialog.
Option Explicit On
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Gauges.Circular
Imports DevExpress.XtraGauges.Win.Gauges
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraPrinting

Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Exports the data of the active MDI child to an .xls file the user chooses, picking the grid
    ''' view, pivot grid or banded view that belongs to that child's form.
    ''' </summary>
    Sub iExport1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExport1.ItemClick
        Try
            ' With no active MDI child this throws, and the Catch turns the click into a no-op.
            ' Errors from the dialog or from the export are shown to the user in a message.
            Dim formname As String = Me.ActiveMdiChild.Name
            ' The match is on the child's Name, so a child form whose Name is not listed here
            ' falls through the Select with no dialog and no export.
            Select Case formname
                Case "XtraForm1"
                    ' Each branch builds its own dialog. Cancelling it skips the export, and
                    ' nothing is written.
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    ' The grid is reached through the XtraForm reference named in the branch, not
                    ' through ActiveMdiChild, so it is that reference's view that gets exported.
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm1.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm2"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm2.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm3"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm3.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm4"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm4.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm5"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    ' This form and several others export a PivotGridControl rather than a
                    ' GridView, so the cell layout in the file follows the pivot's rows and
                    ' columns.
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm5.PivotGridControl1.ExportToXls(svf.FileName)
                Case "XtraForm6"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm6.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm10"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm10.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm11"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm11.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm12"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm12.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm17"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm17.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm18"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm18.PivotGridControl1.ExportToXls(svf.FileName)
                Case "XtraForm20"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm20.PivotGridControl1.ExportToXls(svf.FileName)
                Case "XtraForm21"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm21.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm22"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm22.PivotGridControl1.ExportToXls(svf.FileName)
                Case "XtraForm23"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm23.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm24"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm24.PivotGridControl1.ExportToXls(svf.FileName)
                Case "XtraForm25"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm25.PivotGridControl1.ExportToXls(svf.FileName)
                Case "XtraForm26"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm26.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm28"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm28.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm30"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm30.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm31"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm31.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm32"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm32.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm33"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm33.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm34"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm34.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm35"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm35.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm36"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm36.GridView1.ExportToXls(svf.FileName)
                Case "XtraForm37"
                    Dim svf As New SaveFileDialog
                    svf.Filter = "Excel File | *.xls"
                    ' XtraForm37 is the only branch that exports a BandedGridView.
                    If svf.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then XtraForm37.BandedGridView1.ExportToXls(svf.FileName)
            End Select
        Catch ex As Exception
            ' The message box is owned by the main form, so it opens modally over the MDI window.
            If Me.ActiveMdiChild IsNot Nothing Then MessageBox.Show(Me, ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a skin is picked in the ribbon gallery. It repaints the document manager's
    ''' background with the new skin's Control colour, so the empty MDI area matches the skin.
    ''' </summary>
    Private Sub rgbiSkins_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles rgbiSkins.ItemClick
        DocumentManager1.View.Appearance.BackColor = DevExpress.LookAndFeel.LookAndFeelHelper.GetSystemColor(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveLookAndFeel, SystemColors.Control)
    End Sub

    ''' <summary>
    ''' lockTimerCounter is a re-entrancy guard: a tick only updates the clock when no other update
    ''' holds the counter, and the counter goes back to 0 after a normal return.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If lockTimerCounter = 0 Then
            lockTimerCounter += 1
            ' Feeds the current local time to the hour scale ArcScaleComponent1 and the minute and
            ' second scales.
            UpdateClock(DateTime.Now, ArcScaleComponent1, scaleMinutes, scaleSeconds)
            lockTimerCounter -= 1
        End If
    End Sub

    ''' <summary>
    ''' Converts a time into values for three arc scales that all share a 0 to 12 range, as on a
    ''' clock face, so the minute and second values are divided by 5.
    ''' </summary>
    Public Sub UpdateClock(ByVal dt As DateTime, ByVal h As IArcScale, ByVal m As IArcScale, ByVal s As IArcScale)
        Dim hours As Integer
        ' Folds 13–23 into 1–11. Hour 0 stays 0 and hour 12 stays 12, so the hour value covers 0
        ' up to just under 13.
        If dt.Hour > 12 Then
            hours = dt.Hour - 12
        Else
            hours = dt.Hour
        End If
        Dim minutes As Integer = dt.Minute
        Dim seconds As Integer = dt.Second
        ' The hour hand moves smoothly within the hour: at 14:30:45, hours is 2 and h gets 2 +
        ' 30/60 = 2.5.
        h.Value = hours + (minutes / 60.0F)
        ' At 14:30:45 the minute hand gets (30 + 45/60) / 5 = 30.75 / 5 = 6.15, i.e. just past the
        ' 6 mark.
        m.Value = (minutes + (seconds / 60.0F)) / 5.0F
        ' Seconds step in whole units with no fractional part: 45 seconds gives 45 / 5 = 9.
        s.Value = seconds / 5.0F
    End Sub

    Private Sub BarCheckItem1_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles sShowAutoFilterRow.CheckedChanged
        Try
            Dim formname As String = Me.ActiveMdiChild.Name
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BarCheckItem2_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles sColumnAutoWidth.CheckedChanged
        Try
            Dim formname As String = Me.ActiveMdiChild.Name
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BarCheckItem3_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles sEnableAppearanceEvenRow.CheckedChanged
        Try
            Dim formname As String = Me.ActiveMdiChild.Name
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BarCheckItem4_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles sEnableAppearanceOddRow.CheckedChanged
        Try
            Dim formname As String = Me.ActiveMdiChild.Name
            Select Case formname
                Case "XtraForm2"
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the column headers of XtraForm2's grid to match the ribbon check item, and
    ''' does nothing when another child is active.
    ''' </summary>
    Private Sub BarCheckItem6_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles sShowColumnHeaders.CheckedChanged
        Try
            ' With no active MDI child this line throws, and the empty Catch makes the toggle a
            ' silent no-op.
            Dim formname As String = Me.ActiveMdiChild.Name
            Select Case formname
                Case "XtraForm2"
                    Dim bci As BarCheckItem
                    ' If the sender is not a BarCheckItem, TryCast yields Nothing, and the Checked
                    ' read below throws into the Catch, so the grid is left unchanged.
                    bci = TryCast(sender, BarCheckItem)
                    If bci.Checked = True Then
                        XtraForm2.GridView1.OptionsView.ShowColumnHeaders = True
                    Else
                        XtraForm2.GridView1.OptionsView.ShowColumnHeaders = False
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BarCheckItem7_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles sShowFooter.CheckedChanged
        Try
            Dim formname As String = Me.ActiveMdiChild.Name
            Select Case formname
                Case "XtraForm2"
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the ribbon to its tab headers. The Max handler below sets Minimized back to False
    ''' to restore it.
    ''' </summary>
    Private Sub BarButtonMini_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonMini.ItemClick
        ribbonControl.Minimized = True
    End Sub

    Private Sub BarButtonMax_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonMax.ItemClick
        ribbonControl.Minimized = False
    End Sub

    ''' <summary>
    ''' The only action here is to send XtraForm2's grid to the printer, and only while XtraForm2 is
    ''' the active child. Any failure is swallowed.
    ''' </summary>
    Private Sub iClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iClose.ItemClick
        Try
            Dim formname As String = Me.ActiveMdiChild.Name
            Select Case formname
                Case "XtraForm2"
                    XtraForm2.GridView1.Print()
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the colour wheel dialog modally, centred over the main form.
    ''' </summary>
    Private Sub BarMix_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMix.ItemClick
        Dim fm As New DevExpress.XtraEditors.ColorWheel.ColorWheelForm()
        fm.StartPosition = FormStartPosition.CenterParent
        fm.ShowDialog(Me)
    End Sub

End Class
