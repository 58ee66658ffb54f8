' Opens the application's child windows from ribbon buttons and navigation-bar links, and pings a
' server on each timer tick. Most launchers attach the target form to this window as its MDI
' parent, show it and then focus it. A few skip the MDI step and open their form as a separate
' top-level window. No New appears, so repeated clicks act on whatever object the form name
' already refers to. The Handles clause, not the method name, decides which control a handler
' answers, and several names carry a different item number.
Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Public nested delegate type for a method that takes one String and returns nothing. Code
    ''' outside this class names it frmMain._xUpdate.
    ''' </summary>
    Public Delegate Sub _xUpdate(ByVal str As String)

    Private Sub BarButtonItem7_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        ' MdiParent must be set before Show so the form opens inside this window's client area.
        ' WinForms throws ArgumentException if this window is not an MDI container. Show on a form
        ' that is already visible changes nothing, and Focus then brings it forward.
        XtraForm6.MdiParent = Me
        XtraForm6.Show()
        XtraForm6.Focus()
    End Sub


    ''' <summary>
    ''' Despite the method name, the Handles clause wires this to NavBarItem41. No MdiParent is set,
    ''' so XtraForm7 opens as its own top-level window.
    ''' </summary>
    Private Sub NavBarItem9_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem41.LinkClicked
        XtraForm7.Show()
        XtraForm7.Focus()
    End Sub

    ''' <summary>
    ''' Wired to NavBarItem12, not NavBarItem10. Like the handler above, it opens its form outside
    ''' the main window.
    ''' </summary>
    Private Sub NavBarItem10_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem12.LinkClicked
        XtraForm8.Show()
        XtraForm8.Focus()
    End Sub

    ''' <summary>
    ''' The value PingAsync returns is discarded and not awaited. This Catch therefore sees only
    ''' exceptions thrown before the call returns; a failure that happens later never reaches it.
    ''' After a caught failure the caption keeps the server address, so the next tick pings it
    ''' again.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Try
            ' Call discards the returned value. BarServer.Caption is passed as the address to
            ' ping, together with PictureBox1.
            Call PingHelper.PingAsync(BarServer.Caption, 2000, PictureBox1)
        Catch ex As Exception
            ' Debug.WriteLine is marked Conditional("DEBUG"), so in builds without that symbol the
            ' call is removed and a caught failure leaves no trace.
            System.Diagnostics.Debug.WriteLine(ex.Message.ToString)
        End Try
    End Sub

    Private Sub NavBarItem32_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem32.LinkClicked
        XtraForm9.MdiParent = Me
        XtraForm9.Show()
        XtraForm9.Focus()
    End Sub

    ''' <summary>
    ''' The Handles clause binds this to NavBarItem51; the NavBarItem6 in its name is not the
    ''' control it serves.
    ''' </summary>
    Private Sub NavBarItem6_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem51.LinkClicked
        XtraForm10.MdiParent = Me
        XtraForm10.Show()
        XtraForm10.Focus()
    End Sub

   
    Private Sub NavBarItem52_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem52.LinkClicked
        XtraForm11.MdiParent = Me
        XtraForm11.Show()
        XtraForm11.Focus()
    End Sub

    Private Sub NavBarItem53_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem53.LinkClicked
        XtraForm12.MdiParent = Me
        XtraForm12.Show()
        XtraForm12.Focus()
    End Sub

    Private Sub BarButtonItem8_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        XtraForm14.MdiParent = Me
        XtraForm14.Show()
        XtraForm14.Focus()
    End Sub

    Private Sub BarButtonItem10_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem10.ItemClick
        XtraForm15.MdiParent = Me
        XtraForm15.Show()
        XtraForm15.Focus()
    End Sub

    ''' <summary>
    ''' NavBarItem42 opens XtraForm16 without an MDI parent, unlike the NavBarItem43 launcher below,
    ''' whose form opens inside this window.
    ''' </summary>
    Private Sub NavBarItem42_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem42.LinkClicked
        XtraForm16.Show()
        XtraForm16.Focus()
    End Sub

    Private Sub NavBarItem43_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem43.LinkClicked
        XtraForm17.MdiParent = Me
        XtraForm17.Show()
        XtraForm17.Focus()
    End Sub

    ''' <summary>
    ''' Handles NavBarItem71, not NavBarItem23. The NavBarItem23 link is served by
    ''' NavBarItem23_LinkClicked_1, which opens XtraForm20.
    ''' </summary>
    Private Sub NavBarItem23_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem71.LinkClicked
        XtraForm1.MdiParent = Me
        XtraForm1.Show()
        XtraForm1.Focus()

    End Sub

    Private Sub NavBarControl1_Click(sender As Object, e As EventArgs) Handles NavBarControl1.Click

    End Sub

    ''' <summary>
    ''' Handles NavBarItem72, while NavBarItem62 itself goes to NavBarItem62_LinkClicked_2. When
    ''' rewiring a link, search by the Handles clause rather than by method name.
    ''' </summary>
    Private Sub NavBarItem62_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem72.LinkClicked
        XtraForm18.MdiParent = Me
        XtraForm18.Show()
        XtraForm18.Focus()
    End Sub

    ''' <summary>
    ''' Bound to NavBarItem73; clicks on NavBarItem63 go to NavBarItem63_LinkClicked_1 and open
    ''' XtraForm32.
    ''' </summary>
    Private Sub NavBarItem63_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem73.LinkClicked
        XtraForm19.MdiParent = Me
        XtraForm19.Show()
        XtraForm19.Focus()
    End Sub

    Private Sub NavBarItem23_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem23.LinkClicked
        XtraForm20.MdiParent = Me
        XtraForm20.Show()
        XtraForm20.Focus()
    End Sub

    Private Sub NavBarItem54_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem54.LinkClicked
        XtraForm22.MdiParent = Me
        XtraForm22.Show()
        XtraForm22.Focus()
    End Sub

    Private Sub BarButtonItem11_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        XtraForm26.MdiParent = Me
        XtraForm26.Show()
        XtraForm26.Focus()
    End Sub

    Private Sub BarButtonItem12_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem12.ItemClick
        XtraForm23.MdiParent = Me
        XtraForm23.Show()
        XtraForm23.Focus()
    End Sub

    ''' <summary>
    ''' Bound to NavBarItem74, while NavBarItem64 is served by NavBarItem64_LinkClicked_1, which
    ''' opens XtraForm28.
    ''' </summary>
    Private Sub NavBarItem64_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem74.LinkClicked
        XtraForm25.MdiParent = Me
        XtraForm25.Show()
        XtraForm25.Focus()
    End Sub

    ''' <summary>
    ''' Bound to NavBarItem75. Form numbers do not follow link numbers: NavBarItem74 opens
    ''' XtraForm25 and this link opens XtraForm24.
    ''' </summary>
    Private Sub NavBarItem6_LinkClicked_2(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem75.LinkClicked
        XtraForm24.MdiParent = Me
        XtraForm24.Show()
        XtraForm24.Focus()
    End Sub
    Private Sub NavBarItem61_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem61.LinkClicked
        XtraForm27.MdiParent = Me
        XtraForm27.Show()
        XtraForm27.Focus()
    End Sub

    ''' <summary>
    ''' The About item opens XtraForm29 as an MDI child rather than as a modal dialog, so other
    ''' child windows stay usable while it is open.
    ''' </summary>
    Private Sub iAbout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iAbout.ItemClick
        XtraForm29.MdiParent = Me
        XtraForm29.Show()
        XtraForm29.Focus()
    End Sub


    Private Sub NavBarItem44_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem44.LinkClicked
        XtraForm30.MdiParent = Me
        XtraForm30.Show()
        XtraForm30.Focus()
    End Sub

    Private Sub NavBarItem62_LinkClicked_2(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem62.LinkClicked
        XtraForm31.MdiParent = Me
        XtraForm31.Show()
        XtraForm31.Focus()
    End Sub

    Private Sub NavBarItem63_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem63.LinkClicked
        XtraForm32.MdiParent = Me
        XtraForm32.Show()
        XtraForm32.Focus()
    End Sub


    Private Sub NavBarItem64_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem64.LinkClicked
        XtraForm28.MdiParent = Me
        XtraForm28.Show()
        XtraForm28.Focus()
    End Sub

    Private Sub BarButtonItem14_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem14.ItemClick
        XtraForm34.MdiParent = Me
        XtraForm34.Show()
        XtraForm34.Focus()
    End Sub

    Private Sub BarButtonItem13_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem13.ItemClick
        XtraForm35.MdiParent = Me
        XtraForm35.Show()
        XtraForm35.Focus()
    End Sub

    ''' <summary>
    ''' Bound to NavBarItem81 to open XtraForm33. NavBarItem82 and NavBarItem83 below open
    ''' XtraForm36 and XtraForm37 respectively.
    ''' </summary>
    Private Sub NavBarItem6_LinkClicked_3(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem81.LinkClicked
        XtraForm33.MdiParent = Me
        XtraForm33.Show()
        XtraForm33.Focus()
    End Sub

    Private Sub NavBarItem7_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem83.LinkClicked
        XtraForm37.MdiParent = Me
        XtraForm37.Show()
        XtraForm37.Focus()
    End Sub

    Private Sub NavBarItem8_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem82.LinkClicked
        XtraForm36.MdiParent = Me
        XtraForm36.Show()
        XtraForm36.Focus()
    End Sub

    Private Sub ribbonControl_Click(sender As Object, e As EventArgs) Handles ribbonControl.Click

    End Sub

    ''' <summary>
    ''' NavBarItem6, NavBarItem7 and NavBarItem8 each open their form without setting MdiParent, so
    ''' XtraForm38, XtraForm39 and XtraForm40 appear as separate top-level windows.
    ''' </summary>
    Private Sub NavBarItem6_LinkClicked_4(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem6.LinkClicked
        XtraForm38.Show()
        XtraForm38.Focus()
    End Sub

    Private Sub NavBarItem7_LinkClicked_2(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem7.LinkClicked
        XtraForm39.Show()
        XtraForm39.Focus()
    End Sub

    Private Sub NavBarItem8_LinkClicked_2(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem8.LinkClicked
        XtraForm40.Show()
        XtraForm40.Focus()
    End Sub

    ''' <summary>
    ''' Handles NavBarItem9 itself; NavBarItem9_LinkClicked above is the handler wired to
    ''' NavBarItem41.
    ''' </summary>
    Private Sub NavBarItem9_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem9.LinkClicked
        XtraForm41.MdiParent = Me
        XtraForm41.Show()
        XtraForm41.Focus()
    End Sub

    Private Sub NavBarItem10_LinkClicked_1(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem10.LinkClicked
        XtraForm42.MdiParent = Me
        XtraForm42.Show()
        XtraForm42.Focus()
    End Sub

    Private Sub NavBarItem13_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem13.LinkClicked
        XtraForm45.MdiParent = Me
        XtraForm45.Show()
        XtraForm45.Focus()
    End Sub

    Private Sub BarButtonItem15_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        XtraForm46.MdiParent = Me
        XtraForm46.Show()
        XtraForm46.Focus()
    End Sub

    Private Sub BarButtonItem16_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        XtraForm47.MdiParent = Me
        XtraForm47.Show()
        XtraForm47.Focus()
    End Sub

    Private Sub NavBarItem14_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem14.LinkClicked
        XtraForm48.MdiParent = Me
        XtraForm48.Show()
        XtraForm48.Focus()
    End Sub

    ''' <summary>
    ''' No MdiParent is set here, so XtraForm43 opens as a separate window, while the next link's
    ''' XtraForm44 opens inside this one.
    ''' </summary>
    Private Sub NavBarItem15_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem15.LinkClicked
        XtraForm43.Show()
        XtraForm43.Focus()
    End Sub

    Private Sub NavBarItem16_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem16.LinkClicked
        XtraForm44.MdiParent = Me
        XtraForm44.Show()
        XtraForm44.Focus()
    End Sub

    Private Sub NavBarItem24_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem24.LinkClicked
        XtraForm49.MdiParent = Me
        XtraForm49.Show()
        XtraForm49.Focus()
    End Sub

    Private Sub NavBarItem17_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem17.LinkClicked
        XtraForm50.MdiParent = Me
        XtraForm50.Show()
        XtraForm50.Focus()
    End Sub

    Private Sub NavBarItem26_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem26.LinkClicked
        XtraForm52.MdiParent = Me
        XtraForm52.Show()
        XtraForm52.Focus()
    End Sub

    Private Sub NavBarItem27_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem27.LinkClicked
        XtraForm53.MdiParent = Me
        XtraForm53.Show()
        XtraForm53.Focus()
    End Sub

    Private Sub NavBarItem28_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem28.LinkClicked
        XtraForm54.MdiParent = Me
        XtraForm54.Show()
        XtraForm54.Focus()
    End Sub

    Private Sub NavBarItem29_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem29.LinkClicked
        XtraForm55.MdiParent = Me
        XtraForm55.Show()
        XtraForm55.Focus()
    End Sub

    Private Sub NavBarItem19_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem19.LinkClicked
        XtraForm56.MdiParent = Me
        XtraForm56.Show()
        XtraForm56.Focus()
    End Sub

    Private Sub NavBarItem18_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem18.LinkClicked
        XtraForm57.MdiParent = Me
        XtraForm57.Show()
        XtraForm57.Focus()
    End Sub

    Private Sub NavBarItem20_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem20.LinkClicked
        XtraForm58.MdiParent = Me
        XtraForm58.Show()
        XtraForm58.Focus()
    End Sub

    ''' <summary>
    ''' Clicks on BarButtonItem15 reach this _1 method through its Handles clause and open
    ''' XtraForm59.
    ''' </summary>
    Private Sub BarButtonItem15_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem15.ItemClick
        XtraForm59.MdiParent = Me
        XtraForm59.Show()
        XtraForm59.Focus()
    End Sub

    Private Sub NavBarItem25_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem25.LinkClicked
        XtraForm60.MdiParent = Me
        XtraForm60.Show()
        XtraForm60.Focus()
    End Sub
    ''' <summary>
    ''' Despite the item's name, this only shows frmSetting modally. ShowDialog blocks this handler
    ''' and input to this window until the dialog closes, and its DialogResult is not used here.
    ''' </summary>
    Private Sub iLogOut_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles iLogOut.ItemClick
        frmSetting.ShowDialog()
    End Sub

End Class
