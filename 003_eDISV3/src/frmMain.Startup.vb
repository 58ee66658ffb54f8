' Builds the main ribbon window: the saved skin is applied before the controls are created, two
' gauge scales are set up to show a clock, the navigation bar gets a search panel, and the thread
' culture is set to en-GB. On load, the grid-option check items are restored from settings, their
' change handlers are hooked, the clock is drawn once, and a start screen is opened according to a
' settings code. A line-based exchange over a TCP client reads lines asynchronously and pushes
' each one into a progress bar item through xUpdate, which moves the call onto the UI thread. On
' closing, the skin name and grid options are written back to settings before the application
' exits.
Option Strict On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Core.Styling
Imports DevExpress.XtraGauges.Win.Gauges.Circular
Imports System.Net.Sockets
Imports System.IO
Imports System.Threading
Imports DevExpress.Skins

Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Private WithEvents ribbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Private WithEvents rgbiSkins As DevExpress.XtraBars.RibbonGalleryBarItem
    ''' <summary>
    ''' ArcScaleComponent1 is the template whose settings both clock scales copy, and the two needle
    ''' components are later bound to those scales.
    ''' </summary>
    Private WithEvents ArcScaleComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Private WithEvents ArcScaleNeedleComponent2 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
    Private WithEvents ArcScaleNeedleComponent3 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent

    Private WithEvents timer As System.Windows.Forms.Timer

    ''' <summary>
    ''' Acts as a re-entrancy guard around UpdateClock: it is 1 only while an update runs, so a
    ''' nested attempt during that time skips the update.
    ''' </summary>
    Private lockTimerCounter As Integer = 0

    ''' <summary>
    ''' Random.Next excludes its upper bound, so the value is a four-digit number from 1111 to 9998.
    ''' </summary>
    Private nickPrefix As Integer = New Random().Next(1111, 9999)

#Region "Initialization"

    ''' <summary>
    ''' InitSkins runs before InitializeComponent so that the default skin is set before any control
    ''' is built. An exception at any step ends the remaining setup without notice.
    ''' </summary>
    Public Sub New()
        Try
            InitSkins()

            InitializeComponent()
            InitSkinGallery()

            ' Both scales take ArcScaleComponent1's settings through Assign, so they share its
            ' range and geometry. Needle 2 follows the minutes scale and needle 3 follows the
            ' seconds scale.
            scaleMinutes = CircularGauge1.AddScale()
            scaleSeconds = CircularGauge1.AddScale()
            scaleMinutes.Assign(ArcScaleComponent1)
            scaleSeconds.Assign(ArcScaleComponent1)
            ArcScaleNeedleComponent2.ArcScale = scaleMinutes
            ArcScaleNeedleComponent3.ArcScale = scaleSeconds

            ' The search panel filters navigation bar items whose text contains the typed string.
            SearchHelper.CreateSearchPanel(NavBarControl1, SearchCriteria.Contains)

            '------Waktu---------

            Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-GB")
            ' The UI culture copies en-GB, so dates and numbers format day/month first on both
            ' cultures.
            Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture

            ' Form1_Load later replaces this caption with the Windows user name.
            Bar_User.Caption = Connect.userLogIn.ToLower

            BarServer.Caption = My.Settings.iIP

        Catch ex As Exception

        End Try

    End Sub


#End Region

#Region "UI Customization"


    Sub InitSkins()
        SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()
        ' ToString throws if the setting is Nothing; the constructor's Try then skips the rest of
        ' setup.
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = My.Settings("ApplicationSkinName").ToString()
    End Sub
    Private Sub InitSkinGallery()
        ' The gallery lists the registered skins, including the bonus skins registered above. A
        ' choice changes the default look and feel, which FormClosing saves.
        SkinHelper.InitSkinGallery(rgbiSkins, True)
    End Sub

#End Region

#Region "CTN"

    ''' <summary>
    ''' read calls this from a callback thread, so Invoke re-enters the method on the UI thread
    ''' through the _xUpdate delegate and waits until the bar item has been set.
    ''' </summary>
    Public Sub xUpdate(ByVal str As String)
        If InvokeRequired Then
            Invoke(New _xUpdate(AddressOf xUpdate), New Object() {str})
        Else
            Try
                btProgress.EditValue = str
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each call reads one line, shows it and then arms the next callback, so it loops until an
    ''' exception or the end of the stream. After that it shows the disconnect text and stops
    ''' re-arming.
    ''' </summary>
    Sub read(ByVal ar As IAsyncResult)
        Try
            ' The reader is created once and then reused, so text already buffered from earlier
            ' reads is kept between callbacks.
            If sReader Is Nothing Then sReader = New StreamReader(client.GetStream())
            Dim str = sReader.ReadLine()
            ' ReadLine gives Nothing once the server has closed the connection.
            If str Is Nothing Then Throw New EndOfStreamException()
            xUpdate(str)
            ' The zero-byte BeginRead consumes nothing. Its callback only runs read again, and
            ' ReadLine does the actual reading.
            Dim Buf As Byte() = New Byte(0) {}
            client.GetStream().BeginRead(Buf, 0, 0, AddressOf read, Nothing)
        Catch ex As Exception
            ' Every failure, including the end-of-stream case, shows the same text and stops the
            ' loop.
            xUpdate("You have disconnecting from server")
        End Try
    End Sub

    Private Sub send(ByVal str As String)
        Try
            ' A new writer wraps the same stream on each call. Flush sends the line at once
            ' instead of leaving it in the writer's buffer.
            sWriter = New StreamWriter(client.GetStream())
            sWriter.WriteLine(str)
            sWriter.Flush()
        Catch ex As Exception
            xUpdate("You're not server")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' LoadGrid sets the Checked states before any handler is attached, so restoring settings fires
    ''' none of them. Handlers are added only for items that are checked at this point.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadGrid()
            If sShowAutoFilterRow.Checked Then
                AddHandler sShowAutoFilterRow.CheckedChanged, AddressOf BarCheckItem1_CheckedChanged
            End If
            If sColumnAutoWidth.Checked Then
                AddHandler sColumnAutoWidth.CheckedChanged, AddressOf BarCheckItem2_CheckedChanged
            End If
            If sEnableAppearanceEvenRow.Checked Then
                AddHandler sEnableAppearanceEvenRow.CheckedChanged, AddressOf BarCheckItem3_CheckedChanged
            End If
            If sEnableAppearanceOddRow.Checked Then
                AddHandler sEnableAppearanceOddRow.CheckedChanged, AddressOf BarCheckItem4_CheckedChanged
            End If
            If sShowColumnHeaders.Checked Then
                AddHandler sShowColumnHeaders.CheckedChanged, AddressOf BarCheckItem6_CheckedChanged
            End If
            If sShowFooter.Checked Then
                AddHandler sShowFooter.CheckedChanged, AddressOf BarCheckItem7_CheckedChanged
            End If
            Me.WindowState = FormWindowState.Maximized
#Region "clock"

            ' The counter is 0 here, so the clock is drawn once with the current time.
            If lockTimerCounter = 0 Then
                lockTimerCounter += 1
                UpdateClock(DateTime.Now, ArcScaleComponent1, scaleMinutes, scaleSeconds)
                lockTimerCounter -= 1
            End If

#End Region

            Bar_User.Caption = Environment.UserName.ToString
            BarServer.Caption = My.Settings.iIP
            Try
                ' CurrentVersion throws when the application is not network-deployed. The inner
                ' Try lets the rest of the load continue.
                BarStaticItem3.Caption = My.Application.Deployment.CurrentVersion.ToString.ToUpper
            Catch ex As Exception
            End Try
            ' The code picks the start screen: some codes click the first link of a navigation
            ' item; others minimize this window and show another form. "3.1" also puts focus in
            ' txtJIS. Any other value leaves the main window as it is.
            Select Case My.Settings.myFormLoad
                Case "1.1"
                    NavBarItem11.Links(0).PerformClick()
                Case "1.2"
                    Me.WindowState = FormWindowState.Minimized
                    XtraForm8.Show()
                    XtraForm8.Focus()
                Case "2.1"
                    NavBarItem21.Links(0).PerformClick()
                Case "2.2"
                    NavBarItem22.Links(0).PerformClick()
                Case "3.1"
                    Me.WindowState = FormWindowState.Minimized
                    XtraForm4.Show()
                    XtraForm4.Focus()
                    XtraForm4.txtJIS.Focus()
                Case "3.2"
                    NavBarItem32.Links(0).PerformClick()
                Case "4.1"
                    Me.WindowState = FormWindowState.Minimized
                    XtraForm7.Show()
                    XtraForm7.Focus()
                Case "4.2"
                    Me.WindowState = FormWindowState.Minimized
                    XtraForm16.Show()
                    XtraForm16.Focus()
                Case "5.1"
                    Me.WindowState = FormWindowState.Minimized
                    XtraForm10.Show()
                    XtraForm10.Focus()
                Case Else

            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each of the six settings maps to the check item of the same name, and FormClosing writes
    ''' them back in the same pairs.
    ''' </summary>
    Private Sub LoadGrid()
        If My.Settings.sShowAutoFilterRow Then
            sShowAutoFilterRow.Checked = True
        Else
            sShowAutoFilterRow.Checked = False
        End If
        If My.Settings.sColumnAutoWidth Then
            sColumnAutoWidth.Checked = True
        Else
            sColumnAutoWidth.Checked = False
        End If
        If My.Settings.sEnableAppearanceEvenRow Then
            sEnableAppearanceEvenRow.Checked = True
        Else
            sEnableAppearanceEvenRow.Checked = False
        End If
        If My.Settings.sEnableAppearanceOddRow Then
            sEnableAppearanceOddRow.Checked = True
        Else
            sEnableAppearanceOddRow.Checked = False
        End If
        If My.Settings.sShowColumnHeaders Then
            sShowColumnHeaders.Checked = True
        Else
            sShowColumnHeaders.Checked = False
        End If
        If My.Settings.sShowFooter Then
            sShowFooter.Checked = True
        Else
            sShowFooter.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' IsPrintingAvailable is False when the printing library cannot be loaded, so a message is
    ''' shown instead of the preview.
    ''' </summary>
    Private Sub ShowGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
        If grid.IsPrintingAvailable = False Then
            MessageBox.Show("The 'DevExpress.XtraPrinting' Library is not found", "Error")
            Return
        End If
        grid.ShowPrintPreview()
    End Sub
    Private Sub iOpen_ItemClick(sender As Object, e As ItemClickEventArgs) Handles iOpen.ItemClick
        Try
            PrintableComponentLink1.CreateDocument()
            ' The preview form's Load is routed to Connect.PreviewFormEx_Load before the preview
            ' is shown, so that handler runs when the form opens.
            AddHandler PrintableComponentLink1.PrintingSystem.PreviewFormEx.Load, AddressOf Connect.PreviewFormEx_Load
            PrintableComponentLink1.ShowPreview()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        If grid.IsPrintingAvailable = False Then
            MessageBox.Show("The 'DevExpress.XtraPrinting' Library is not found", "Error")
            Return
        End If
        grid.ShowPrintPreview()
    End Sub

    ''' <summary>
    ''' Toggles full-window mode: the ribbon is minimized and the navigation bar is hidden, or both
    ''' are restored.
    ''' </summary>
    Private Sub barFullWindow_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barFullWindow.ItemClick
        If NavBarControl1.Visible Then
            ribbonControl.Minimized = True
            NavBarControl1.Visible = False
        ElseIf NavBarControl1.Visible = False Then
            NavBarControl1.Visible = True
            ribbonControl.Minimized = False
        End If
    End Sub

    ''' <summary>
    ''' Save persists the values before Application.Exit closes the remaining forms.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Save the application settings.

        My.Settings("ApplicationSkinName") = DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName
        My.Settings("sShowAutoFilterRow") = sShowAutoFilterRow.Checked
        My.Settings("sColumnAutoWidth") = sColumnAutoWidth.Checked
        My.Settings("sEnableAppearanceEvenRow") = sEnableAppearanceEvenRow.Checked
        My.Settings("sEnableAppearanceOddRow") = sEnableAppearanceOddRow.Checked
        My.Settings("sShowColumnHeaders") = sShowColumnHeaders.Checked
        My.Settings("sShowFooter") = sShowFooter.Checked

        My.Settings.Save()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Only the skin is saved here. Application.Exit raises FormClosing on open forms, so the grid
    ''' options are also saved in frmMain_FormClosing.
    ''' </summary>
    Private Sub iExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles iExit.ItemClick
        My.Settings("ApplicationSkinName") = DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName
        My.Settings.Save()
        Application.Exit()
    End Sub

End Class
