' Declares the controls and connection fields of the main ribbon window, as the designer-generated
' half of the partial class frmMain, which inherits RibbonForm. The ribbon pages, groups and
' buttons, the status bar items, the navigation bar, a circular gauge, a timer and a tabbed
' document manager are held as WithEvents fields, so event handlers elsewhere in the class can
' bind to them with Handles clauses. A TcpClient with a reader and a writer is kept beside them as
' plain private state for the class's connection code.
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed

Imports System.Net.Sockets
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, assigning a different object to one moves its
    ''' Handles-bound handlers from the old object to the new one, and setting a field to Nothing
    ''' unhooks them without any error.
    ''' </summary>
    Friend WithEvents appMenu As DevExpress.XtraBars.Ribbon.ApplicationMenu
    Friend WithEvents ribbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents ribbonImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents ribbonImageCollectionLarge As DevExpress.Utils.ImageCollection
    Friend WithEvents navbarImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents navbarImageCollectionLarge As DevExpress.Utils.ImageCollection
    Friend WithEvents iOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents siStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents siInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents iBoldFontStyle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iItalicFontStyle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iUnderlinedFontStyle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iLeftTextAlign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iCenterTextAlign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iRightTextAlign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barFullWindow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents homeRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents fileRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents formatRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents skinsRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents exitRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents helpRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents helpRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sapTemp1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents iExport1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExport2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExport3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExport4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExport5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExport6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents dataBom1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents MenuData1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroup0 As DevExpress.XtraNavBar.NavBarGroup
    ''' <summary>
    ''' The next fields are the parts of one circular gauge hosted in GaugeControl1 through
    ''' CircularGauge1: a background layer, an effect layer, a needle, two arc scales and a spindle
    ''' cap, each held as its own component.
    ''' </summary>
    Friend WithEvents GaugeControl1 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents CircularGauge1 As DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
    Friend WithEvents ArcScaleBackgroundLayerComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent
    Friend WithEvents ArcScaleEffectLayerComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent
    Friend WithEvents ArcScaleNeedleComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
    Friend WithEvents ArcScaleComponent2 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Friend WithEvents ArcScaleComponent3 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Friend WithEvents ArcScaleSpindleCapComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls such
    ''' as the gauge without Invoke, but a slow handler freezes the window until it returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' The document manager presents its documents through TabbedView1, so content opened in it
    ''' appears as tabs inside this form rather than as separate windows.
    ''' </summary>
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents NavBarSeparatorItem1 As DevExpress.XtraNavBar.NavBarSeparatorItem
    Friend WithEvents NavBarItem25 As DevExpress.XtraNavBar.NavBarItem

    ''' <summary>
    ''' A plain Dim at class level makes these fields private and not WithEvents, so no Handles
    ''' clause can bind to their events. They stay Nothing until code assigns them, and any use
    ''' before that raises a NullReferenceException.
    ''' </summary>
    Dim scaleMinutes As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Dim scaleSeconds As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Dim scaleHours As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    ''' <summary>
    ''' The client, writer and reader together hold one connection's state. A StreamWriter buffers
    ''' its output, so written text reaches the socket only after Flush is called or when AutoFlush
    ''' is set.
    ''' </summary>
    Private client As TcpClient
    Private sWriter As StreamWriter
    ''' <summary>
    ''' Kept for the connection's life, so lines that one read has buffered are not lost.
    ''' </summary>
    Private sReader As StreamReader
#Region " Variables "
#End Region

End Class
