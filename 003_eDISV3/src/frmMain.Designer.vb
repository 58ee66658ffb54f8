Partial Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim PushTransition1 As DevExpress.Utils.Animation.PushTransition = New DevExpress.Utils.Animation.PushTransition()
        Me.navbarImageCollectionLarge = New DevExpress.Utils.ImageCollection(Me.components)
        Me.navbarImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.appMenu = New DevExpress.XtraBars.Ribbon.ApplicationMenu(Me.components)
        Me.ribbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ribbonImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.iOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.iClose = New DevExpress.XtraBars.BarButtonItem()
        Me.iExit = New DevExpress.XtraBars.BarButtonItem()
        Me.iHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.iAbout = New DevExpress.XtraBars.BarButtonItem()
        Me.siStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.siInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.iBoldFontStyle = New DevExpress.XtraBars.BarButtonItem()
        Me.iItalicFontStyle = New DevExpress.XtraBars.BarButtonItem()
        Me.iUnderlinedFontStyle = New DevExpress.XtraBars.BarButtonItem()
        Me.iLeftTextAlign = New DevExpress.XtraBars.BarButtonItem()
        Me.iCenterTextAlign = New DevExpress.XtraBars.BarButtonItem()
        Me.iRightTextAlign = New DevExpress.XtraBars.BarButtonItem()
        Me.rgbiSkins = New DevExpress.XtraBars.RibbonGalleryBarItem()
        Me.barFullWindow = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExport1 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExport2 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExport3 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExport4 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExport5 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExport6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarWorkspaceMenuItem1 = New DevExpress.XtraBars.BarWorkspaceMenuItem()
        Me.WorkspaceManager3 = New DevExpress.Utils.WorkspaceManager()
        Me.sShowAutoFilterRow = New DevExpress.XtraBars.BarCheckItem()
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.sColumnAutoWidth = New DevExpress.XtraBars.BarCheckItem()
        Me.sEnableAppearanceEvenRow = New DevExpress.XtraBars.BarCheckItem()
        Me.sEnableAppearanceOddRow = New DevExpress.XtraBars.BarCheckItem()
        Me.sShowColumnHeaders = New DevExpress.XtraBars.BarCheckItem()
        Me.sShowFooter = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem5 = New DevExpress.XtraBars.BarCheckItem()
        Me.sBestFitAllColumn = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonMini = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonMax = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMixColor = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMix = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.BarLinkContainerItem1 = New DevExpress.XtraBars.BarLinkContainerItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.iExpand = New DevExpress.XtraBars.BarButtonItem()
        Me.iCollapes = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDeleteStock = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem17 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem18 = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar_User = New DevExpress.XtraBars.BarStaticItem()
        Me.BarServer = New DevExpress.XtraBars.BarStaticItem()
        Me.iLogOut = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemMarqueeProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.btProgress = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.BarStaticItem19 = New DevExpress.XtraBars.BarStaticItem()
        Me.btConnect = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem()
        Me.ribbonImageCollectionLarge = New DevExpress.Utils.ImageCollection(Me.components)
        Me.homeRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.fileRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.formatRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.skinsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.exitRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.helpRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.helpRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ribbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup0 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.GaugeControl1 = New DevExpress.XtraGauges.Win.GaugeControl()
        Me.CircularGauge1 = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge()
        Me.ArcScaleBackgroundLayerComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent()
        Me.ArcScaleComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent()
        Me.ArcScaleEffectLayerComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent()
        Me.ArcScaleNeedleComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent()
        Me.ArcScaleNeedleComponent2 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent()
        Me.ArcScaleComponent2 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent()
        Me.ArcScaleNeedleComponent3 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent()
        Me.ArcScaleComponent3 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent()
        Me.ArcScaleSpindleCapComponent1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem11 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem12 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem5 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.NavBarItem26 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem6 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem21 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem22 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem23 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup3 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem31 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem32 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem4 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.NavBarItem15 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem16 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup10 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem27 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem28 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem29 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup4 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem41 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem42 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem43 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem44 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem2 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.NavBarItem7 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem8 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem9 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem10 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem3 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.NavBarItem18 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem20 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem13 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem25 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem14 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem24 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem6 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.NavBarGroup5 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem51 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem52 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem53 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem54 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup6 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem61 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem62 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem63 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem64 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup7 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem71 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem72 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem73 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem74 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem75 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup8 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem81 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem82 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem83 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup9 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem17 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem19 = New DevExpress.XtraNavBar.NavBarItem()
        Me.sapTemp1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.dataBom1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.MenuData1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem1 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.MenuComp1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.MenuDelvry = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.MenuComp2 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem2 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem4 = New DevExpress.XtraNavBar.NavBarItem()
        Me.Menu3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem5 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarSeparatorItem7 = New DevExpress.XtraNavBar.NavBarSeparatorItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarWorkspaceMenuItem2 = New DevExpress.XtraBars.BarWorkspaceMenuItem()
        Me.BarStaticItem6 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticServer = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem4 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarUser = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem5 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticUser = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem7 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem8 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarWorkspaceMenuItem3 = New DevExpress.XtraBars.BarWorkspaceMenuItem()
        Me.BarStaticItem9 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem10 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem11 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem12 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem13 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem14 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem15 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem16 = New DevExpress.XtraBars.BarStaticItem()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.printingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        CType(Me.navbarImageCollectionLarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.navbarImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.appMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribbonImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribbonImageCollectionLarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarControl1.SuspendLayout()
        Me.NavBarGroupControlContainer1.SuspendLayout()
        CType(Me.CircularGauge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleEffectLayerComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleNeedleComponent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleComponent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArcScaleSpindleCapComponent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.printingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'navbarImageCollectionLarge
        '
        Me.navbarImageCollectionLarge.ImageSize = New System.Drawing.Size(32, 32)
        Me.navbarImageCollectionLarge.ImageStream = CType(resources.GetObject("navbarImageCollectionLarge.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.navbarImageCollectionLarge.TransparentColor = System.Drawing.Color.Transparent
        Me.navbarImageCollectionLarge.Images.SetKeyName(0, "Mail_32x32.png")
        Me.navbarImageCollectionLarge.Images.SetKeyName(1, "Organizer_32x32.png")
        '
        'navbarImageCollection
        '
        Me.navbarImageCollection.ImageStream = CType(resources.GetObject("navbarImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.navbarImageCollection.TransparentColor = System.Drawing.Color.Transparent
        Me.navbarImageCollection.Images.SetKeyName(0, "Inbox_16x16.png")
        Me.navbarImageCollection.Images.SetKeyName(1, "Outbox_16x16.png")
        Me.navbarImageCollection.Images.SetKeyName(2, "Drafts_16x16.png")
        Me.navbarImageCollection.Images.SetKeyName(3, "Trash_16x16.png")
        Me.navbarImageCollection.Images.SetKeyName(4, "Calendar_16x16.png")
        Me.navbarImageCollection.Images.SetKeyName(5, "Tasks_16x16.png")
        Me.navbarImageCollection.InsertGalleryImage("up_16x16.png", "images/navigation/up_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/navigation/up_16x16.png"), 6)
        Me.navbarImageCollection.Images.SetKeyName(6, "up_16x16.png")
        '
        'appMenu
        '
        Me.appMenu.Name = "appMenu"
        Me.appMenu.Ribbon = Me.ribbonControl
        Me.appMenu.ShowRightPane = True
        '
        'ribbonControl
        '
        Me.ribbonControl.ApplicationButtonDropDownControl = Me.appMenu
        Me.ribbonControl.ApplicationButtonText = Nothing
        Me.ribbonControl.ExpandCollapseItem.Id = 0
        Me.ribbonControl.Images = Me.ribbonImageCollection
        Me.ribbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ribbonControl.ExpandCollapseItem, Me.iOpen, Me.iClose, Me.iExit, Me.iHelp, Me.iAbout, Me.siStatus, Me.siInfo, Me.iBoldFontStyle, Me.iItalicFontStyle, Me.iUnderlinedFontStyle, Me.iLeftTextAlign, Me.iCenterTextAlign, Me.iRightTextAlign, Me.rgbiSkins, Me.barFullWindow, Me.BarButtonItem1, Me.iExport1, Me.iExport2, Me.iExport3, Me.iExport4, Me.iExport5, Me.iExport6, Me.BarWorkspaceMenuItem1, Me.sShowAutoFilterRow, Me.BarToggleSwitchItem1, Me.BarSubItem1, Me.sColumnAutoWidth, Me.sEnableAppearanceEvenRow, Me.sEnableAppearanceOddRow, Me.BarCheckItem5, Me.sShowColumnHeaders, Me.sShowFooter, Me.sBestFitAllColumn, Me.BarButtonMini, Me.BarButtonMax, Me.BarMixColor, Me.BarMix, Me.BarSubItem2, Me.BarListItem1, Me.BarLinkContainerItem1, Me.BarCheckItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarStaticItem2, Me.BarStaticItem3, Me.BarButtonItem5, Me.BarButtonItem6, Me.iExpand, Me.iCollapes, Me.BarDeleteStock, Me.BarButtonItem9, Me.BarStaticItem17, Me.BarStaticItem18, Me.Bar_User, Me.BarServer, Me.iLogOut, Me.BarEditItem1, Me.btProgress, Me.BarStaticItem19, Me.btConnect, Me.BarButtonItem7, Me.BarEditItem2, Me.BarButtonItem8, Me.BarButtonItem10, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarButtonItem13, Me.BarButtonItem14, Me.BarButtonItem15})
        Me.ribbonControl.LargeImages = Me.ribbonImageCollectionLarge
        Me.ribbonControl.Location = New System.Drawing.Point(0, 0)
        Me.ribbonControl.MaxItemId = 153
        Me.ribbonControl.Name = "ribbonControl"
        Me.ribbonControl.PageHeaderItemLinks.Add(Me.iAbout)
        Me.ribbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.homeRibbonPage, Me.RibbonPage1, Me.helpRibbonPage})
        Me.ribbonControl.QuickToolbarItemLinks.Add(Me.iOpen)
        Me.ribbonControl.QuickToolbarItemLinks.Add(Me.iHelp)
        Me.ribbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMarqueeProgressBar1, Me.RepositoryItemProgressBar1, Me.RepositoryItemPictureEdit1})
        Me.ribbonControl.Size = New System.Drawing.Size(1100, 143)
        Me.ribbonControl.StatusBar = Me.ribbonStatusBar
        '
        'ribbonImageCollection
        '
        Me.ribbonImageCollection.ImageStream = CType(resources.GetObject("ribbonImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ribbonImageCollection.Images.SetKeyName(0, "Ribbon_New_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(1, "Ribbon_Open_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(2, "Ribbon_Close_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(3, "Ribbon_Find_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(4, "Ribbon_Save_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(5, "Ribbon_SaveAs_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(6, "Ribbon_Exit_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(7, "Ribbon_Content_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(8, "Ribbon_Info_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(9, "Ribbon_Bold_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(10, "Ribbon_Italic_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(11, "Ribbon_Underline_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(12, "Ribbon_AlignLeft_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(13, "Ribbon_AlignCenter_16x16.png")
        Me.ribbonImageCollection.Images.SetKeyName(14, "Ribbon_AlignRight_16x16.png")
        '
        'iOpen
        '
        Me.iOpen.Caption = "&Print Priview"
        Me.iOpen.Description = "Opens a file."
        Me.iOpen.Glyph = CType(resources.GetObject("iOpen.Glyph"), System.Drawing.Image)
        Me.iOpen.Id = 2
        Me.iOpen.Name = "iOpen"
        Me.iOpen.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'iClose
        '
        Me.iClose.Caption = "&Print"
        Me.iClose.Description = "Closes the active document."
        Me.iClose.Glyph = CType(resources.GetObject("iClose.Glyph"), System.Drawing.Image)
        Me.iClose.Id = 3
        Me.iClose.Name = "iClose"
        Me.iClose.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'iExit
        '
        Me.iExit.Caption = "Exit"
        Me.iExit.Description = "Closes this program after prompting you to save unsaved data."
        Me.iExit.Hint = "Closes this program after prompting you to save unsaved data"
        Me.iExit.Id = 20
        Me.iExit.LargeGlyph = CType(resources.GetObject("iExit.LargeGlyph"), System.Drawing.Image)
        Me.iExit.Name = "iExit"
        '
        'iHelp
        '
        Me.iHelp.ActAsDropDown = True
        Me.iHelp.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.iHelp.Caption = "Help"
        Me.iHelp.Description = "Start the program help system."
        Me.iHelp.DropDownControl = Me.PopupMenu1
        Me.iHelp.Hint = "Start the program help system"
        Me.iHelp.Id = 22
        Me.iHelp.Name = "iHelp"
        Me.iHelp.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.ribbonControl
        '
        'iAbout
        '
        Me.iAbout.Caption = "About"
        Me.iAbout.Description = "Displays general program information."
        Me.iAbout.Glyph = CType(resources.GetObject("iAbout.Glyph"), System.Drawing.Image)
        Me.iAbout.Hint = "Displays general program information"
        Me.iAbout.Id = 24
        Me.iAbout.LargeGlyph = CType(resources.GetObject("iAbout.LargeGlyph"), System.Drawing.Image)
        Me.iAbout.Name = "iAbout"
        '
        'siStatus
        '
        Me.siStatus.Caption = "Some Status Info"
        Me.siStatus.Id = 31
        Me.siStatus.Name = "siStatus"
        Me.siStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'siInfo
        '
        Me.siInfo.Caption = "Some Info"
        Me.siInfo.Id = 32
        Me.siInfo.Name = "siInfo"
        Me.siInfo.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'iBoldFontStyle
        '
        Me.iBoldFontStyle.Caption = "Bold"
        Me.iBoldFontStyle.Id = 53
        Me.iBoldFontStyle.Name = "iBoldFontStyle"
        '
        'iItalicFontStyle
        '
        Me.iItalicFontStyle.Caption = "Italic"
        Me.iItalicFontStyle.Id = 54
        Me.iItalicFontStyle.Name = "iItalicFontStyle"
        '
        'iUnderlinedFontStyle
        '
        Me.iUnderlinedFontStyle.Caption = "Underlined"
        Me.iUnderlinedFontStyle.Id = 55
        Me.iUnderlinedFontStyle.Name = "iUnderlinedFontStyle"
        '
        'iLeftTextAlign
        '
        Me.iLeftTextAlign.Caption = "Left"
        Me.iLeftTextAlign.Id = 57
        Me.iLeftTextAlign.Name = "iLeftTextAlign"
        '
        'iCenterTextAlign
        '
        Me.iCenterTextAlign.Caption = "Center"
        Me.iCenterTextAlign.Id = 58
        Me.iCenterTextAlign.Name = "iCenterTextAlign"
        '
        'iRightTextAlign
        '
        Me.iRightTextAlign.Caption = "Right"
        Me.iRightTextAlign.Id = 59
        Me.iRightTextAlign.Name = "iRightTextAlign"
        '
        'rgbiSkins
        '
        Me.rgbiSkins.Caption = "Skins"
        Me.rgbiSkins.Gallery.AllowHoverImages = True
        Me.rgbiSkins.Gallery.Appearance.ItemCaptionAppearance.Normal.Options.UseFont = True
        Me.rgbiSkins.Gallery.Appearance.ItemCaptionAppearance.Normal.Options.UseTextOptions = True
        Me.rgbiSkins.Gallery.Appearance.ItemCaptionAppearance.Normal.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rgbiSkins.Gallery.ColumnCount = 4
        Me.rgbiSkins.Gallery.FixedHoverImageSize = False
        Me.rgbiSkins.Gallery.ImageSize = New System.Drawing.Size(32, 17)
        Me.rgbiSkins.Gallery.ItemImageLocation = DevExpress.Utils.Locations.Top
        Me.rgbiSkins.Gallery.RowCount = 4
        Me.rgbiSkins.Id = 60
        Me.rgbiSkins.Name = "rgbiSkins"
        '
        'barFullWindow
        '
        Me.barFullWindow.Caption = "Switch Window Mode"
        Me.barFullWindow.Glyph = CType(resources.GetObject("barFullWindow.Glyph"), System.Drawing.Image)
        Me.barFullWindow.Id = 62
        Me.barFullWindow.LargeGlyph = CType(resources.GetObject("barFullWindow.LargeGlyph"), System.Drawing.Image)
        Me.barFullWindow.Name = "barFullWindow"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.CategoryGuid = New System.Guid("6ffddb2b-9015-4d97-a4c1-91613e0ef537")
        Me.BarButtonItem1.Id = 71
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'iExport1
        '
        Me.iExport1.Caption = "xls file"
        Me.iExport1.Glyph = CType(resources.GetObject("iExport1.Glyph"), System.Drawing.Image)
        Me.iExport1.Id = 72
        Me.iExport1.LargeGlyph = CType(resources.GetObject("iExport1.LargeGlyph"), System.Drawing.Image)
        Me.iExport1.Name = "iExport1"
        Me.iExport1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'iExport2
        '
        Me.iExport2.Caption = "xlsx file"
        Me.iExport2.Glyph = CType(resources.GetObject("iExport2.Glyph"), System.Drawing.Image)
        Me.iExport2.Id = 73
        Me.iExport2.LargeGlyph = CType(resources.GetObject("iExport2.LargeGlyph"), System.Drawing.Image)
        Me.iExport2.Name = "iExport2"
        Me.iExport2.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'iExport3
        '
        Me.iExport3.Caption = "pdf file"
        Me.iExport3.Glyph = CType(resources.GetObject("iExport3.Glyph"), System.Drawing.Image)
        Me.iExport3.Id = 74
        Me.iExport3.LargeGlyph = CType(resources.GetObject("iExport3.LargeGlyph"), System.Drawing.Image)
        Me.iExport3.Name = "iExport3"
        Me.iExport3.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'iExport4
        '
        Me.iExport4.Caption = "csv file"
        Me.iExport4.Glyph = CType(resources.GetObject("iExport4.Glyph"), System.Drawing.Image)
        Me.iExport4.Id = 75
        Me.iExport4.LargeGlyph = CType(resources.GetObject("iExport4.LargeGlyph"), System.Drawing.Image)
        Me.iExport4.Name = "iExport4"
        Me.iExport4.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'iExport5
        '
        Me.iExport5.Caption = "text file"
        Me.iExport5.Glyph = CType(resources.GetObject("iExport5.Glyph"), System.Drawing.Image)
        Me.iExport5.Id = 76
        Me.iExport5.LargeGlyph = CType(resources.GetObject("iExport5.LargeGlyph"), System.Drawing.Image)
        Me.iExport5.Name = "iExport5"
        Me.iExport5.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'iExport6
        '
        Me.iExport6.Enabled = False
        Me.iExport6.Id = 77
        Me.iExport6.Name = "iExport6"
        Me.iExport6.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'BarWorkspaceMenuItem1
        '
        Me.BarWorkspaceMenuItem1.Caption = "Workspaces"
        Me.BarWorkspaceMenuItem1.Id = 149
        Me.BarWorkspaceMenuItem1.Name = "BarWorkspaceMenuItem1"
        Me.BarWorkspaceMenuItem1.WorkspaceManager = Me.WorkspaceManager3
        '
        'WorkspaceManager3
        '
        Me.WorkspaceManager3.TargetControl = Me
        Me.WorkspaceManager3.TransitionType = PushTransition1
        '
        'sShowAutoFilterRow
        '
        Me.sShowAutoFilterRow.Caption = "ShowAutoFilterRow"
        Me.sShowAutoFilterRow.CheckBoxVisibility = DevExpress.XtraBars.CheckBoxVisibility.BeforeText
        Me.sShowAutoFilterRow.Id = 90
        Me.sShowAutoFilterRow.Name = "sShowAutoFilterRow"
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "BarToggleSwitchItem1"
        Me.BarToggleSwitchItem1.Id = 91
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "View"
        Me.BarSubItem1.Glyph = CType(resources.GetObject("BarSubItem1.Glyph"), System.Drawing.Image)
        Me.BarSubItem1.Id = 92
        Me.BarSubItem1.LargeGlyph = CType(resources.GetObject("BarSubItem1.LargeGlyph"), System.Drawing.Image)
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.sColumnAutoWidth, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(Me.sEnableAppearanceEvenRow), New DevExpress.XtraBars.LinkPersistInfo(Me.sEnableAppearanceOddRow), New DevExpress.XtraBars.LinkPersistInfo(Me.sShowAutoFilterRow), New DevExpress.XtraBars.LinkPersistInfo(Me.sShowColumnHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.sShowFooter)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'sColumnAutoWidth
        '
        Me.sColumnAutoWidth.Caption = "ColumnAutoWidth"
        Me.sColumnAutoWidth.Id = 93
        Me.sColumnAutoWidth.Name = "sColumnAutoWidth"
        '
        'sEnableAppearanceEvenRow
        '
        Me.sEnableAppearanceEvenRow.Caption = "EnableAppearanceEvenRow"
        Me.sEnableAppearanceEvenRow.Id = 94
        Me.sEnableAppearanceEvenRow.Name = "sEnableAppearanceEvenRow"
        '
        'sEnableAppearanceOddRow
        '
        Me.sEnableAppearanceOddRow.Caption = "EnableAppearanceOddRow"
        Me.sEnableAppearanceOddRow.Id = 95
        Me.sEnableAppearanceOddRow.Name = "sEnableAppearanceOddRow"
        '
        'sShowColumnHeaders
        '
        Me.sShowColumnHeaders.Caption = "ShowColumnHeaders"
        Me.sShowColumnHeaders.Id = 97
        Me.sShowColumnHeaders.Name = "sShowColumnHeaders"
        '
        'sShowFooter
        '
        Me.sShowFooter.Caption = "ShowFooter"
        Me.sShowFooter.Id = 98
        Me.sShowFooter.Name = "sShowFooter"
        '
        'BarCheckItem5
        '
        Me.BarCheckItem5.Caption = "RowAutoHeight"
        Me.BarCheckItem5.Id = 96
        Me.BarCheckItem5.Name = "BarCheckItem5"
        '
        'sBestFitAllColumn
        '
        Me.sBestFitAllColumn.Caption = "BestFitAllColumn"
        Me.sBestFitAllColumn.Id = 99
        Me.sBestFitAllColumn.Name = "sBestFitAllColumn"
        '
        'BarButtonMini
        '
        Me.BarButtonMini.Caption = "Minimized Bar"
        Me.BarButtonMini.Glyph = CType(resources.GetObject("BarButtonMini.Glyph"), System.Drawing.Image)
        Me.BarButtonMini.Id = 100
        Me.BarButtonMini.Name = "BarButtonMini"
        Me.BarButtonMini.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'BarButtonMax
        '
        Me.BarButtonMax.Caption = "Maximized Bar"
        Me.BarButtonMax.Glyph = CType(resources.GetObject("BarButtonMax.Glyph"), System.Drawing.Image)
        Me.BarButtonMax.Id = 101
        Me.BarButtonMax.Name = "BarButtonMax"
        Me.BarButtonMax.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'BarMixColor
        '
        Me.BarMixColor.Caption = "BarButtonItem2"
        Me.BarMixColor.Id = 103
        Me.BarMixColor.Name = "BarMixColor"
        '
        'BarMix
        '
        Me.BarMix.Caption = "Mix Color"
        Me.BarMix.Glyph = CType(resources.GetObject("BarMix.Glyph"), System.Drawing.Image)
        Me.BarMix.Id = 104
        Me.BarMix.LargeGlyph = CType(resources.GetObject("BarMix.LargeGlyph"), System.Drawing.Image)
        Me.BarMix.Name = "BarMix"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "BarSubItem2"
        Me.BarSubItem2.Id = 106
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarListItem1
        '
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 107
        Me.BarListItem1.Name = "BarListItem1"
        '
        'BarLinkContainerItem1
        '
        Me.BarLinkContainerItem1.Caption = "BarLinkContainerItem1"
        Me.BarLinkContainerItem1.Id = 108
        Me.BarLinkContainerItem1.Name = "BarLinkContainerItem1"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 109
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Help (Thai)"
        Me.BarButtonItem2.Id = 111
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Help (Eng)"
        Me.BarButtonItem3.Id = 112
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Id = 113
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem2.Caption = "Version : "
        Me.BarStaticItem2.Glyph = CType(resources.GetObject("BarStaticItem2.Glyph"), System.Drawing.Image)
        Me.BarStaticItem2.Id = 115
        Me.BarStaticItem2.LargeGlyph = CType(resources.GetObject("BarStaticItem2.LargeGlyph"), System.Drawing.Image)
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem3.Caption = "-"
        Me.BarStaticItem3.Id = 116
        Me.BarStaticItem3.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BarStaticItem3.ItemAppearance.Normal.Options.UseFont = True
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "BarButtonItem5"
        Me.BarButtonItem5.Id = 117
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Id = 118
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'iExpand
        '
        Me.iExpand.Caption = "Expand All"
        Me.iExpand.Glyph = CType(resources.GetObject("iExpand.Glyph"), System.Drawing.Image)
        Me.iExpand.Id = 120
        Me.iExpand.Name = "iExpand"
        Me.iExpand.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'iCollapes
        '
        Me.iCollapes.Caption = "Collapes All"
        Me.iCollapes.Glyph = CType(resources.GetObject("iCollapes.Glyph"), System.Drawing.Image)
        Me.iCollapes.Id = 122
        Me.iCollapes.Name = "iCollapes"
        Me.iCollapes.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        '
        'BarDeleteStock
        '
        Me.BarDeleteStock.Caption = "Stock"
        Me.BarDeleteStock.Id = 125
        Me.BarDeleteStock.Name = "BarDeleteStock"
        Me.BarDeleteStock.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "BarButtonItem9"
        Me.BarButtonItem9.Id = 128
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarStaticItem17
        '
        Me.BarStaticItem17.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem17.Caption = "User : "
        Me.BarStaticItem17.Glyph = CType(resources.GetObject("BarStaticItem17.Glyph"), System.Drawing.Image)
        Me.BarStaticItem17.Id = 131
        Me.BarStaticItem17.LargeGlyph = CType(resources.GetObject("BarStaticItem17.LargeGlyph"), System.Drawing.Image)
        Me.BarStaticItem17.Name = "BarStaticItem17"
        Me.BarStaticItem17.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem18
        '
        Me.BarStaticItem18.Caption = "Server : "
        Me.BarStaticItem18.Glyph = CType(resources.GetObject("BarStaticItem18.Glyph"), System.Drawing.Image)
        Me.BarStaticItem18.Id = 132
        Me.BarStaticItem18.LargeGlyph = CType(resources.GetObject("BarStaticItem18.LargeGlyph"), System.Drawing.Image)
        Me.BarStaticItem18.Name = "BarStaticItem18"
        Me.BarStaticItem18.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar_User
        '
        Me.Bar_User.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.Bar_User.Caption = "-"
        Me.Bar_User.Id = 133
        Me.Bar_User.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Bar_User.ItemAppearance.Normal.Options.UseFont = True
        Me.Bar_User.Name = "Bar_User"
        Me.Bar_User.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarServer
        '
        Me.BarServer.Caption = "-"
        Me.BarServer.Id = 134
        Me.BarServer.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BarServer.ItemAppearance.Normal.Options.UseFont = True
        Me.BarServer.Name = "BarServer"
        Me.BarServer.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'iLogOut
        '
        Me.iLogOut.Caption = "Setting"
        Me.iLogOut.Glyph = CType(resources.GetObject("iLogOut.Glyph"), System.Drawing.Image)
        Me.iLogOut.Id = 135
        Me.iLogOut.LargeGlyph = CType(resources.GetObject("iLogOut.LargeGlyph"), System.Drawing.Image)
        Me.iLogOut.Name = "iLogOut"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemMarqueeProgressBar1
        Me.BarEditItem1.Id = 137
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemMarqueeProgressBar1
        '
        Me.RepositoryItemMarqueeProgressBar1.Name = "RepositoryItemMarqueeProgressBar1"
        Me.RepositoryItemMarqueeProgressBar1.ShowTitle = True
        '
        'btProgress
        '
        Me.btProgress.Caption = "Upload"
        Me.btProgress.Edit = Me.RepositoryItemProgressBar1
        Me.btProgress.Id = 138
        Me.btProgress.Name = "btProgress"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.ShowTitle = True
        '
        'BarStaticItem19
        '
        Me.BarStaticItem19.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem19.Caption = "Connect"
        Me.BarStaticItem19.Glyph = CType(resources.GetObject("BarStaticItem19.Glyph"), System.Drawing.Image)
        Me.BarStaticItem19.Id = 139
        Me.BarStaticItem19.LargeGlyph = CType(resources.GetObject("BarStaticItem19.LargeGlyph"), System.Drawing.Image)
        Me.BarStaticItem19.Name = "BarStaticItem19"
        Me.BarStaticItem19.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'btConnect
        '
        Me.btConnect.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.btConnect.Caption = "-"
        Me.btConnect.Id = 140
        Me.btConnect.Name = "btConnect"
        Me.btConnect.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Part No."
        Me.BarButtonItem7.Id = 141
        Me.BarButtonItem7.LargeGlyph = CType(resources.GetObject("BarButtonItem7.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem7.Name = "BarButtonItem7"
        Me.BarButtonItem7.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarEditItem2.Caption = "Ping"
        Me.BarEditItem2.Edit = Me.RepositoryItemPictureEdit1
        Me.BarEditItem2.Id = 142
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        Me.RepositoryItemPictureEdit1.ZoomAccelerationFactor = 1.0R
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Part Master"
        Me.BarButtonItem8.Id = 143
        Me.BarButtonItem8.LargeGlyph = CType(resources.GetObject("BarButtonItem8.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "Column Component"
        Me.BarButtonItem10.Glyph = CType(resources.GetObject("BarButtonItem10.Glyph"), System.Drawing.Image)
        Me.BarButtonItem10.Id = 144
        Me.BarButtonItem10.LargeGlyph = CType(resources.GetObject("BarButtonItem10.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "Component Master"
        Me.BarButtonItem11.Glyph = CType(resources.GetObject("BarButtonItem11.Glyph"), System.Drawing.Image)
        Me.BarButtonItem11.Id = 145
        Me.BarButtonItem11.LargeGlyph = CType(resources.GetObject("BarButtonItem11.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "BOM List"
        Me.BarButtonItem12.Id = 146
        Me.BarButtonItem12.LargeGlyph = CType(resources.GetObject("BarButtonItem12.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "VC Code"
        Me.BarButtonItem13.Id = 147
        Me.BarButtonItem13.LargeGlyph = CType(resources.GetObject("BarButtonItem13.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "Upload VC Code"
        Me.BarButtonItem14.Id = 148
        Me.BarButtonItem14.LargeGlyph = CType(resources.GetObject("BarButtonItem14.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem14.Name = "BarButtonItem14"
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.Caption = "Key E-Test"
        Me.BarButtonItem15.Glyph = CType(resources.GetObject("BarButtonItem15.Glyph"), System.Drawing.Image)
        Me.BarButtonItem15.Id = 152
        Me.BarButtonItem15.LargeGlyph = CType(resources.GetObject("BarButtonItem15.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem15.Name = "BarButtonItem15"
        '
        'ribbonImageCollectionLarge
        '
        Me.ribbonImageCollectionLarge.ImageSize = New System.Drawing.Size(32, 32)
        Me.ribbonImageCollectionLarge.ImageStream = CType(resources.GetObject("ribbonImageCollectionLarge.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ribbonImageCollectionLarge.Images.SetKeyName(0, "Ribbon_New_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(1, "Ribbon_Open_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(2, "Ribbon_Close_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(3, "Ribbon_Find_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(4, "Ribbon_Save_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(5, "Ribbon_SaveAs_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(6, "Ribbon_Exit_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(7, "Ribbon_Content_32x32.png")
        Me.ribbonImageCollectionLarge.Images.SetKeyName(8, "Ribbon_Info_32x32.png")
        '
        'homeRibbonPage
        '
        Me.homeRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup6, Me.fileRibbonPageGroup, Me.formatRibbonPageGroup, Me.skinsRibbonPageGroup, Me.RibbonPageGroup1, Me.RibbonPageGroup3, Me.RibbonPageGroup2, Me.exitRibbonPageGroup})
        Me.homeRibbonPage.Name = "homeRibbonPage"
        Me.homeRibbonPage.Text = "Home"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.iExpand)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.iCollapes)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Menu"
        '
        'fileRibbonPageGroup
        '
        Me.fileRibbonPageGroup.ItemLinks.Add(Me.iOpen)
        Me.fileRibbonPageGroup.ItemLinks.Add(Me.iClose)
        Me.fileRibbonPageGroup.Name = "fileRibbonPageGroup"
        Me.fileRibbonPageGroup.Text = "Print"
        '
        'formatRibbonPageGroup
        '
        Me.formatRibbonPageGroup.ItemLinks.Add(Me.barFullWindow)
        Me.formatRibbonPageGroup.ItemLinks.Add(Me.BarButtonMini)
        Me.formatRibbonPageGroup.ItemLinks.Add(Me.BarButtonMax)
        Me.formatRibbonPageGroup.Name = "formatRibbonPageGroup"
        Me.formatRibbonPageGroup.Text = "View"
        '
        'skinsRibbonPageGroup
        '
        Me.skinsRibbonPageGroup.ItemLinks.Add(Me.rgbiSkins)
        Me.skinsRibbonPageGroup.ItemLinks.Add(Me.BarMix)
        Me.skinsRibbonPageGroup.Name = "skinsRibbonPageGroup"
        Me.skinsRibbonPageGroup.ShowCaptionButton = False
        Me.skinsRibbonPageGroup.Text = "Skins"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.iExport1)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.iExport2)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.iExport3)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.iExport4)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.iExport5)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.iExport6)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Exports"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.AllowTextClipping = False
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarSubItem1)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Option"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.AllowTextClipping = False
        Me.RibbonPageGroup2.ItemLinks.Add(Me.iLogOut)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Setting"
        '
        'exitRibbonPageGroup
        '
        Me.exitRibbonPageGroup.AllowTextClipping = False
        Me.exitRibbonPageGroup.ItemLinks.Add(Me.iExit)
        Me.exitRibbonPageGroup.Name = "exitRibbonPageGroup"
        Me.exitRibbonPageGroup.Text = "Exit"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup4, Me.RibbonPageGroup5, Me.RibbonPageGroup7, Me.RibbonPageGroup8, Me.RibbonPageGroup9})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Master Data"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.AllowTextClipping = False
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem7)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem8)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem11)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Master "
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarButtonItem10)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Column"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.AllowTextClipping = False
        Me.RibbonPageGroup7.ItemLinks.Add(Me.BarButtonItem12)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "BOM List"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.AllowTextClipping = False
        Me.RibbonPageGroup8.ItemLinks.Add(Me.BarButtonItem13)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.BarButtonItem14)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "VC Master List"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.ItemLinks.Add(Me.BarButtonItem15)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "E-Test"
        '
        'helpRibbonPage
        '
        Me.helpRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.helpRibbonPageGroup})
        Me.helpRibbonPage.Name = "helpRibbonPage"
        Me.helpRibbonPage.Text = "About"
        '
        'helpRibbonPageGroup
        '
        Me.helpRibbonPageGroup.ItemLinks.Add(Me.iAbout)
        Me.helpRibbonPageGroup.Name = "helpRibbonPageGroup"
        Me.helpRibbonPageGroup.Text = "Aout"
        '
        'ribbonStatusBar
        '
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarWorkspaceMenuItem1)
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarStaticItem17)
        Me.ribbonStatusBar.ItemLinks.Add(Me.Bar_User)
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarStaticItem2)
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarStaticItem3)
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarStaticItem18)
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarServer)
        Me.ribbonStatusBar.ItemLinks.Add(Me.BarStaticItem19)
        Me.ribbonStatusBar.ItemLinks.Add(Me.btConnect)
        Me.ribbonStatusBar.Location = New System.Drawing.Point(0, 669)
        Me.ribbonStatusBar.Name = "ribbonStatusBar"
        Me.ribbonStatusBar.Ribbon = Me.ribbonControl
        Me.ribbonStatusBar.Size = New System.Drawing.Size(1100, 31)
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup0
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup0, Me.NavBarGroup1, Me.NavBarGroup2, Me.NavBarGroup3, Me.NavBarGroup10, Me.NavBarGroup4, Me.NavBarGroup5, Me.NavBarGroup6, Me.NavBarGroup7, Me.NavBarGroup8, Me.NavBarGroup9})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.sapTemp1, Me.dataBom1, Me.MenuData1, Me.NavBarSeparatorItem1, Me.MenuComp1, Me.MenuDelvry, Me.NavBarItem1, Me.MenuComp2, Me.NavBarItem2, Me.NavBarItem3, Me.NavBarItem4, Me.NavBarItem21, Me.Menu3, Me.NavBarItem5, Me.NavBarItem11, Me.NavBarItem31, Me.NavBarItem22, Me.NavBarItem41, Me.NavBarItem12, Me.NavBarItem32, Me.NavBarItem51, Me.NavBarItem52, Me.NavBarItem53, Me.NavBarItem42, Me.NavBarItem43, Me.NavBarItem71, Me.NavBarItem72, Me.NavBarItem73, Me.NavBarItem23, Me.NavBarItem54, Me.NavBarItem74, Me.NavBarItem75, Me.NavBarItem61, Me.NavBarItem64, Me.NavBarItem44, Me.NavBarItem62, Me.NavBarItem63, Me.NavBarItem81, Me.NavBarItem83, Me.NavBarItem82, Me.NavBarItem6, Me.NavBarSeparatorItem2, Me.NavBarItem7, Me.NavBarItem8, Me.NavBarItem9, Me.NavBarItem10, Me.NavBarSeparatorItem3, Me.NavBarItem13, Me.NavBarItem14, Me.NavBarSeparatorItem4, Me.NavBarItem15, Me.NavBarItem16, Me.NavBarSeparatorItem5, Me.NavBarItem17, Me.NavBarItem19, Me.NavBarSeparatorItem6, Me.NavBarItem24, Me.NavBarItem26, Me.NavBarItem27, Me.NavBarItem28, Me.NavBarItem29, Me.NavBarItem18, Me.NavBarItem20, Me.NavBarSeparatorItem7, Me.NavBarItem25})
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 143)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 208
        Me.NavBarControl1.Size = New System.Drawing.Size(208, 526)
        Me.NavBarControl1.TabIndex = 10
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.SkinExplorerBarViewInfoRegistrator()
        '
        'NavBarGroup0
        '
        Me.NavBarGroup0.Caption = "Time"
        Me.NavBarGroup0.ControlContainer = Me.NavBarGroupControlContainer1
        Me.NavBarGroup0.Expanded = True
        Me.NavBarGroup0.GroupClientHeight = 129
        Me.NavBarGroup0.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup0.Name = "NavBarGroup0"
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Controls.Add(Me.GaugeControl1)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(200, 125)
        Me.NavBarGroupControlContainer1.TabIndex = 0
        '
        'GaugeControl1
        '
        Me.GaugeControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GaugeControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GaugeControl1.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {Me.CircularGauge1})
        Me.GaugeControl1.Location = New System.Drawing.Point(0, 0)
        Me.GaugeControl1.Name = "GaugeControl1"
        Me.GaugeControl1.Size = New System.Drawing.Size(200, 125)
        Me.GaugeControl1.TabIndex = 0
        '
        'CircularGauge1
        '
        Me.CircularGauge1.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent() {Me.ArcScaleBackgroundLayerComponent1})
        Me.CircularGauge1.Bounds = New System.Drawing.Rectangle(6, 6, 188, 113)
        Me.CircularGauge1.EffectLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleEffectLayerComponent() {Me.ArcScaleEffectLayerComponent1})
        Me.CircularGauge1.Name = "CircularGauge1"
        Me.CircularGauge1.Needles.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent() {Me.ArcScaleNeedleComponent1, Me.ArcScaleNeedleComponent2, Me.ArcScaleNeedleComponent3})
        Me.CircularGauge1.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {Me.ArcScaleComponent1, Me.ArcScaleComponent2, Me.ArcScaleComponent3})
        Me.CircularGauge1.SpindleCaps.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent() {Me.ArcScaleSpindleCapComponent1})
        '
        'ArcScaleBackgroundLayerComponent1
        '
        Me.ArcScaleBackgroundLayerComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleBackgroundLayerComponent1.Name = "bg"
        Me.ArcScaleBackgroundLayerComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull
        Me.ArcScaleBackgroundLayerComponent1.ZOrder = 1000
        '
        'ArcScaleComponent1
        '
        Me.ArcScaleComponent1.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent1.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent1.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent1.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent1.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent1.EndAngle = 270.0!
        Me.ArcScaleComponent1.MajorTickCount = 13
        Me.ArcScaleComponent1.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent1.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.Circular
        Me.ArcScaleComponent1.MajorTickmark.ShowFirst = False
        Me.ArcScaleComponent1.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.TopToBottom
        Me.ArcScaleComponent1.MaxValue = 12.0!
        Me.ArcScaleComponent1.MinorTickCount = 0
        Me.ArcScaleComponent1.Name = "hours"
        Me.ArcScaleComponent1.RadiusX = 98.0!
        Me.ArcScaleComponent1.RadiusY = 98.0!
        Me.ArcScaleComponent1.Shader = New DevExpress.XtraGauges.Core.Drawing.GrayShader("")
        Me.ArcScaleComponent1.StartAngle = -90.0!
        '
        'ArcScaleEffectLayerComponent1
        '
        Me.ArcScaleEffectLayerComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleEffectLayerComponent1.Name = "glass"
        Me.ArcScaleEffectLayerComponent1.ScaleCenterPos = New DevExpress.XtraGauges.Core.Base.PointF2D(0.5!, 1.0!)
        Me.ArcScaleEffectLayerComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.EffectLayerShapeType.Horizontal
        Me.ArcScaleEffectLayerComponent1.Size = New System.Drawing.SizeF(196.0!, 98.0!)
        Me.ArcScaleEffectLayerComponent1.ZOrder = -1000
        '
        'ArcScaleNeedleComponent1
        '
        Me.ArcScaleNeedleComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleNeedleComponent1.EndOffset = 10.0!
        Me.ArcScaleNeedleComponent1.Name = "hourNeedle"
        Me.ArcScaleNeedleComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.CircularFull_ClockHour
        Me.ArcScaleNeedleComponent1.ZOrder = -50
        '
        'ArcScaleNeedleComponent2
        '
        Me.ArcScaleNeedleComponent2.ArcScale = Me.ArcScaleComponent2
        Me.ArcScaleNeedleComponent2.EndOffset = 10.0!
        Me.ArcScaleNeedleComponent2.Name = "minuteNeedle"
        Me.ArcScaleNeedleComponent2.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.CircularFull_ClockMinute
        Me.ArcScaleNeedleComponent2.ZOrder = -50
        '
        'ArcScaleComponent2
        '
        Me.ArcScaleComponent2.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent2.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent2.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent2.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent2.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent2.EndAngle = 270.0!
        Me.ArcScaleComponent2.MajorTickCount = 13
        Me.ArcScaleComponent2.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent2.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.FanShape3
        Me.ArcScaleComponent2.MajorTickmark.ShowFirst = False
        Me.ArcScaleComponent2.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.TopToBottom
        Me.ArcScaleComponent2.MaxValue = 12.0!
        Me.ArcScaleComponent2.MinorTickCount = 0
        Me.ArcScaleComponent2.Name = "minutes"
        Me.ArcScaleComponent2.RadiusX = 98.0!
        Me.ArcScaleComponent2.RadiusY = 98.0!
        Me.ArcScaleComponent2.StartAngle = -90.0!
        Me.ArcScaleComponent2.Value = 2.0!
        Me.ArcScaleComponent2.ZOrder = 1001
        '
        'ArcScaleNeedleComponent3
        '
        Me.ArcScaleNeedleComponent3.ArcScale = Me.ArcScaleComponent3
        Me.ArcScaleNeedleComponent3.Name = "secondNeedle"
        Me.ArcScaleNeedleComponent3.ShapeType = DevExpress.XtraGauges.Core.Model.NeedleShapeType.CircularFull_ClockSecond
        Me.ArcScaleNeedleComponent3.ZOrder = -50
        '
        'ArcScaleComponent3
        '
        Me.ArcScaleComponent3.AppearanceMajorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent3.AppearanceMajorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent3.AppearanceMinorTickmark.BorderBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent3.AppearanceMinorTickmark.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:White")
        Me.ArcScaleComponent3.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent3.EndAngle = 270.0!
        Me.ArcScaleComponent3.MajorTickCount = 13
        Me.ArcScaleComponent3.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent3.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.FanShape3
        Me.ArcScaleComponent3.MajorTickmark.ShowFirst = False
        Me.ArcScaleComponent3.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.TopToBottom
        Me.ArcScaleComponent3.MaxValue = 12.0!
        Me.ArcScaleComponent3.MinorTickCount = 0
        Me.ArcScaleComponent3.Name = "seconds"
        Me.ArcScaleComponent3.RadiusX = 98.0!
        Me.ArcScaleComponent3.RadiusY = 98.0!
        Me.ArcScaleComponent3.StartAngle = -90.0!
        Me.ArcScaleComponent3.Value = 4.0!
        Me.ArcScaleComponent3.ZOrder = 1001
        '
        'ArcScaleSpindleCapComponent1
        '
        Me.ArcScaleSpindleCapComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleSpindleCapComponent1.Name = "cap"
        Me.ArcScaleSpindleCapComponent1.ShapeType = DevExpress.XtraGauges.Core.Model.SpindleCapShapeType.CircularFull_Style13
        Me.ArcScaleSpindleCapComponent1.Size = New System.Drawing.SizeF(20.0!, 20.0!)
        Me.ArcScaleSpindleCapComponent1.ZOrder = -100
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup1.Appearance.Options.UseFont = True
        Me.NavBarGroup1.Caption = "1. JIS Station"
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem11), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem12), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarSeparatorItem5), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem26), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem6)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        Me.NavBarGroup1.SmallImage = CType(resources.GetObject("NavBarGroup1.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem11
        '
        Me.NavBarItem11.Caption = "1.1 Upload JIS COCKPIT (EXCEL)"
        Me.NavBarItem11.Name = "NavBarItem11"
        Me.NavBarItem11.SmallImage = CType(resources.GetObject("NavBarItem11.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem12
        '
        Me.NavBarItem12.Caption = "1.2 ตรวจสอบ JIS (COCKPIT)"
        Me.NavBarItem12.Name = "NavBarItem12"
        Me.NavBarItem12.SmallImage = CType(resources.GetObject("NavBarItem12.SmallImage"), System.Drawing.Image)
        '
        'NavBarSeparatorItem5
        '
        Me.NavBarSeparatorItem5.CanDrag = False
        Me.NavBarSeparatorItem5.Enabled = False
        Me.NavBarSeparatorItem5.Hint = Nothing
        Me.NavBarSeparatorItem5.LargeImageIndex = 0
        Me.NavBarSeparatorItem5.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem5.Name = "NavBarSeparatorItem5"
        Me.NavBarSeparatorItem5.SmallImageIndex = 0
        Me.NavBarSeparatorItem5.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'NavBarItem26
        '
        Me.NavBarItem26.Caption = "1.3 Upload JIS CONSOLE (EXCEL)"
        Me.NavBarItem26.Name = "NavBarItem26"
        Me.NavBarItem26.SmallImage = CType(resources.GetObject("NavBarItem26.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem6
        '
        Me.NavBarItem6.Caption = "1.4 ตรวจสอบ JIS (CONSOLE)"
        Me.NavBarItem6.Name = "NavBarItem6"
        Me.NavBarItem6.SmallImage = CType(resources.GetObject("NavBarItem6.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup2.Appearance.Options.UseFont = True
        Me.NavBarGroup2.Caption = "2. Report"
        Me.NavBarGroup2.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem21), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem22), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem23)})
        Me.NavBarGroup2.Name = "NavBarGroup2"
        Me.NavBarGroup2.SmallImage = CType(resources.GetObject("NavBarGroup2.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem21
        '
        Me.NavBarItem21.Caption = "2.1 รายงาน JIS ทั้งหมด"
        Me.NavBarItem21.Name = "NavBarItem21"
        Me.NavBarItem21.SmallImage = CType(resources.GetObject("NavBarItem21.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem22
        '
        Me.NavBarItem22.Caption = "2.2  Summary Report"
        Me.NavBarItem22.Name = "NavBarItem22"
        Me.NavBarItem22.SmallImage = CType(resources.GetObject("NavBarItem22.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem23
        '
        Me.NavBarItem23.Caption = "2.3 รายงานการส่งสินค้า Pivot"
        Me.NavBarItem23.Name = "NavBarItem23"
        Me.NavBarItem23.SmallImage = CType(resources.GetObject("NavBarItem23.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup3
        '
        Me.NavBarGroup3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup3.Appearance.Options.UseFont = True
        Me.NavBarGroup3.Caption = "3. Delivery "
        Me.NavBarGroup3.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem31), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem32), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarSeparatorItem4), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem15), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem16)})
        Me.NavBarGroup3.Name = "NavBarGroup3"
        Me.NavBarGroup3.SmallImage = CType(resources.GetObject("NavBarGroup3.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem31
        '
        Me.NavBarItem31.Caption = "3.1 Scan ส่งงาน(COCKPIT)"
        Me.NavBarItem31.Name = "NavBarItem31"
        Me.NavBarItem31.SmallImage = CType(resources.GetObject("NavBarItem31.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem32
        '
        Me.NavBarItem32.Caption = "3.2 ยกเลิกส่ง JIS No. (COCKPIT)"
        Me.NavBarItem32.Name = "NavBarItem32"
        Me.NavBarItem32.SmallImage = CType(resources.GetObject("NavBarItem32.SmallImage"), System.Drawing.Image)
        '
        'NavBarSeparatorItem4
        '
        Me.NavBarSeparatorItem4.CanDrag = False
        Me.NavBarSeparatorItem4.Enabled = False
        Me.NavBarSeparatorItem4.Hint = Nothing
        Me.NavBarSeparatorItem4.LargeImageIndex = 0
        Me.NavBarSeparatorItem4.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem4.Name = "NavBarSeparatorItem4"
        Me.NavBarSeparatorItem4.SmallImageIndex = 0
        Me.NavBarSeparatorItem4.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'NavBarItem15
        '
        Me.NavBarItem15.Caption = "3.3 Scan ส่งงาน (CONSOLE)"
        Me.NavBarItem15.Name = "NavBarItem15"
        Me.NavBarItem15.SmallImage = CType(resources.GetObject("NavBarItem15.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem16
        '
        Me.NavBarItem16.Caption = "3.4 ยกเลิกส่ง JIS No. (CONSOLE)"
        Me.NavBarItem16.Name = "NavBarItem16"
        Me.NavBarItem16.SmallImage = CType(resources.GetObject("NavBarItem16.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup10
        '
        Me.NavBarGroup10.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup10.Appearance.Options.UseFont = True
        Me.NavBarGroup10.Caption = "4. Serial No."
        Me.NavBarGroup10.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem27), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem28), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem29)})
        Me.NavBarGroup10.Name = "NavBarGroup10"
        Me.NavBarGroup10.SmallImage = CType(resources.GetObject("NavBarGroup10.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem27
        '
        Me.NavBarItem27.Caption = "4.1 สร้าง S/N CONSOLE"
        Me.NavBarItem27.Name = "NavBarItem27"
        Me.NavBarItem27.SmallImage = CType(resources.GetObject("NavBarItem27.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem28
        '
        Me.NavBarItem28.Caption = "4.2 Print S/N IP"
        Me.NavBarItem28.Name = "NavBarItem28"
        Me.NavBarItem28.SmallImage = CType(resources.GetObject("NavBarItem28.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem29
        '
        Me.NavBarItem29.Caption = "4.3 รายการสร้าง S/N"
        Me.NavBarItem29.Name = "NavBarItem29"
        Me.NavBarItem29.SmallImage = CType(resources.GetObject("NavBarItem29.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup4
        '
        Me.NavBarGroup4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup4.Appearance.Options.UseFont = True
        Me.NavBarGroup4.Caption = "5. Production"
        Me.NavBarGroup4.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem41), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem42), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem43), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem44), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarSeparatorItem2), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem7), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem8), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem9), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem10), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarSeparatorItem3), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem18), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem20), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem13), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem25), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem14), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem24), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarSeparatorItem6)})
        Me.NavBarGroup4.Name = "NavBarGroup4"
        Me.NavBarGroup4.SmallImage = CType(resources.GetObject("NavBarGroup4.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem41
        '
        Me.NavBarItem41.Caption = "5.1 จุดสั่งผลิต (COCKPIT)"
        Me.NavBarItem41.Name = "NavBarItem41"
        Me.NavBarItem41.SmallImage = CType(resources.GetObject("NavBarItem41.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem42
        '
        Me.NavBarItem42.Caption = "5.2 รายการสั่งผลิต (COCKPIT)"
        Me.NavBarItem42.Name = "NavBarItem42"
        Me.NavBarItem42.SmallImage = CType(resources.GetObject("NavBarItem42.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem43
        '
        Me.NavBarItem43.Caption = "5.3 รายงานสั่งผลิต (COCKPIT)"
        Me.NavBarItem43.Name = "NavBarItem43"
        Me.NavBarItem43.SmallImage = CType(resources.GetObject("NavBarItem43.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem44
        '
        Me.NavBarItem44.Caption = "5.4 รายการสั่งผลิตราย Component (COCKPIT) "
        Me.NavBarItem44.Name = "NavBarItem44"
        Me.NavBarItem44.SmallImage = CType(resources.GetObject("NavBarItem44.SmallImage"), System.Drawing.Image)
        '
        'NavBarSeparatorItem2
        '
        Me.NavBarSeparatorItem2.CanDrag = False
        Me.NavBarSeparatorItem2.Enabled = False
        Me.NavBarSeparatorItem2.Hint = Nothing
        Me.NavBarSeparatorItem2.LargeImageIndex = 0
        Me.NavBarSeparatorItem2.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem2.Name = "NavBarSeparatorItem2"
        Me.NavBarSeparatorItem2.SmallImageIndex = 0
        Me.NavBarSeparatorItem2.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'NavBarItem7
        '
        Me.NavBarItem7.Caption = "5.5 จุดสั่งผลิต (CONSOLE)"
        Me.NavBarItem7.Name = "NavBarItem7"
        Me.NavBarItem7.SmallImage = CType(resources.GetObject("NavBarItem7.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem8
        '
        Me.NavBarItem8.Caption = "5.6 รายการสั่งผลิต (CONSOLE)"
        Me.NavBarItem8.Name = "NavBarItem8"
        Me.NavBarItem8.SmallImage = CType(resources.GetObject("NavBarItem8.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem9
        '
        Me.NavBarItem9.Caption = "5.7 รายงานสั่งผลิต (CONSOLE)"
        Me.NavBarItem9.Name = "NavBarItem9"
        Me.NavBarItem9.SmallImage = CType(resources.GetObject("NavBarItem9.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem10
        '
        Me.NavBarItem10.Caption = "5.8 รายการสั่งผลิตราย Component (CONSOLE)"
        Me.NavBarItem10.Name = "NavBarItem10"
        Me.NavBarItem10.SmallImage = CType(resources.GetObject("NavBarItem10.SmallImage"), System.Drawing.Image)
        '
        'NavBarSeparatorItem3
        '
        Me.NavBarSeparatorItem3.CanDrag = False
        Me.NavBarSeparatorItem3.Enabled = False
        Me.NavBarSeparatorItem3.Hint = Nothing
        Me.NavBarSeparatorItem3.LargeImageIndex = 0
        Me.NavBarSeparatorItem3.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem3.Name = "NavBarSeparatorItem3"
        Me.NavBarSeparatorItem3.SmallImageIndex = 0
        Me.NavBarSeparatorItem3.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'NavBarItem18
        '
        Me.NavBarItem18.Caption = "5.9  จุดประกอบ (CONSOLE)"
        Me.NavBarItem18.Name = "NavBarItem18"
        Me.NavBarItem18.SmallImage = CType(resources.GetObject("NavBarItem18.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem20
        '
        Me.NavBarItem20.Caption = "5.10 E-TEST"
        Me.NavBarItem20.Name = "NavBarItem20"
        Me.NavBarItem20.SmallImage = CType(resources.GetObject("NavBarItem20.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem13
        '
        Me.NavBarItem13.Caption = "5.9 จุดประกอบCONSOLEไม่ใช้"
        Me.NavBarItem13.Name = "NavBarItem13"
        Me.NavBarItem13.SmallImage = CType(resources.GetObject("NavBarItem13.SmallImage"), System.Drawing.Image)
        Me.NavBarItem13.Visible = False
        '
        'NavBarItem25
        '
        Me.NavBarItem25.Caption = "5.11 ทดสอบระบบ E-TEST"
        Me.NavBarItem25.Name = "NavBarItem25"
        Me.NavBarItem25.SmallImage = CType(resources.GetObject("NavBarItem25.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem14
        '
        Me.NavBarItem14.Caption = "5.12 รายงานจุดประกอบ (CONSOLE)"
        Me.NavBarItem14.Name = "NavBarItem14"
        Me.NavBarItem14.SmallImage = CType(resources.GetObject("NavBarItem14.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem24
        '
        Me.NavBarItem24.Caption = "5.13 แก้ไข Component Label"
        Me.NavBarItem24.Name = "NavBarItem24"
        Me.NavBarItem24.SmallImage = CType(resources.GetObject("NavBarItem24.SmallImage"), System.Drawing.Image)
        '
        'NavBarSeparatorItem6
        '
        Me.NavBarSeparatorItem6.CanDrag = False
        Me.NavBarSeparatorItem6.Enabled = False
        Me.NavBarSeparatorItem6.Hint = Nothing
        Me.NavBarSeparatorItem6.LargeImageIndex = 0
        Me.NavBarSeparatorItem6.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem6.Name = "NavBarSeparatorItem6"
        Me.NavBarSeparatorItem6.SmallImageIndex = 0
        Me.NavBarSeparatorItem6.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'NavBarGroup5
        '
        Me.NavBarGroup5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup5.Appearance.Options.UseFont = True
        Me.NavBarGroup5.Caption = "6. Warehouse (FG)"
        Me.NavBarGroup5.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem51), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem52), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem53), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem54)})
        Me.NavBarGroup5.Name = "NavBarGroup5"
        Me.NavBarGroup5.SmallImage = CType(resources.GetObject("NavBarGroup5.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem51
        '
        Me.NavBarItem51.Caption = "6.1 รับเข้า FG Stock"
        Me.NavBarItem51.Name = "NavBarItem51"
        Me.NavBarItem51.SmallImage = CType(resources.GetObject("NavBarItem51.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem52
        '
        Me.NavBarItem52.Caption = "6.2 รายงานรับเข้า FG Stock"
        Me.NavBarItem52.Name = "NavBarItem52"
        Me.NavBarItem52.SmallImage = CType(resources.GetObject("NavBarItem52.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem53
        '
        Me.NavBarItem53.Caption = "6.3 สรุปจำนวน Stock"
        Me.NavBarItem53.Name = "NavBarItem53"
        Me.NavBarItem53.SmallImage = CType(resources.GetObject("NavBarItem53.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem54
        '
        Me.NavBarItem54.Caption = "6.4 สรุปรายงานรับเข้า Pivot"
        Me.NavBarItem54.Name = "NavBarItem54"
        Me.NavBarItem54.SmallImage = CType(resources.GetObject("NavBarItem54.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup6
        '
        Me.NavBarGroup6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup6.Appearance.Options.UseFont = True
        Me.NavBarGroup6.Caption = "7. Warehouse (RM)"
        Me.NavBarGroup6.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem61), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem62), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem63), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem64)})
        Me.NavBarGroup6.Name = "NavBarGroup6"
        Me.NavBarGroup6.SmallImage = CType(resources.GetObject("NavBarGroup6.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem61
        '
        Me.NavBarItem61.Caption = "7.1 รับเข้า RM"
        Me.NavBarItem61.Name = "NavBarItem61"
        Me.NavBarItem61.SmallImage = CType(resources.GetObject("NavBarItem61.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem62
        '
        Me.NavBarItem62.Caption = "7.2 รับเข้า RM (Manual)"
        Me.NavBarItem62.Name = "NavBarItem62"
        Me.NavBarItem62.SmallImage = CType(resources.GetObject("NavBarItem62.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem63
        '
        Me.NavBarItem63.Caption = "7.3 Upload Stock(CSV)"
        Me.NavBarItem63.Name = "NavBarItem63"
        Me.NavBarItem63.SmallImage = CType(resources.GetObject("NavBarItem63.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem64
        '
        Me.NavBarItem64.Caption = "7.4 ข้อมูล RM Stock"
        Me.NavBarItem64.Name = "NavBarItem64"
        Me.NavBarItem64.SmallImage = CType(resources.GetObject("NavBarItem64.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup7
        '
        Me.NavBarGroup7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup7.Appearance.Options.UseFont = True
        Me.NavBarGroup7.Caption = "8. Planning"
        Me.NavBarGroup7.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem71), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem72), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem73), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem74), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem75)})
        Me.NavBarGroup7.Name = "NavBarGroup7"
        Me.NavBarGroup7.SmallImage = CType(resources.GetObject("NavBarGroup7.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem71
        '
        Me.NavBarItem71.Caption = "8.1 อัพโหลดแผนเรียกสินค้า"
        Me.NavBarItem71.Name = "NavBarItem71"
        Me.NavBarItem71.SmallImage = CType(resources.GetObject("NavBarItem71.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem72
        '
        Me.NavBarItem72.Caption = "8.2 รายงานแผนเรียกสินค้า Pivot"
        Me.NavBarItem72.Name = "NavBarItem72"
        Me.NavBarItem72.SmallImage = CType(resources.GetObject("NavBarItem72.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem73
        '
        Me.NavBarItem73.Caption = "8.3 รายงานแผนเรียกสินค้า"
        Me.NavBarItem73.Name = "NavBarItem73"
        Me.NavBarItem73.SmallImage = CType(resources.GetObject("NavBarItem73.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem74
        '
        Me.NavBarItem74.Caption = "8.4 รายงานแผนเรียก (Bom List)"
        Me.NavBarItem74.Name = "NavBarItem74"
        Me.NavBarItem74.SmallImage = CType(resources.GetObject("NavBarItem74.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem75
        '
        Me.NavBarItem75.Caption = "8.5 รายงานการใช้วัตถุดิบ (Usage)"
        Me.NavBarItem75.Name = "NavBarItem75"
        Me.NavBarItem75.SmallImage = CType(resources.GetObject("NavBarItem75.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup8
        '
        Me.NavBarGroup8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup8.Appearance.Options.UseFont = True
        Me.NavBarGroup8.Caption = "9. Production Plan"
        Me.NavBarGroup8.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem81), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem82), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem83)})
        Me.NavBarGroup8.Name = "NavBarGroup8"
        Me.NavBarGroup8.SmallImage = CType(resources.GetObject("NavBarGroup8.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem81
        '
        Me.NavBarItem81.Caption = "9.1 Upload Workshop(CSV)"
        Me.NavBarItem81.Name = "NavBarItem81"
        Me.NavBarItem81.SmallImage = CType(resources.GetObject("NavBarItem81.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem82
        '
        Me.NavBarItem82.Caption = "9.2 ข้อมูล Workshort ล่าสุด"
        Me.NavBarItem82.Name = "NavBarItem82"
        Me.NavBarItem82.SmallImage = CType(resources.GetObject("NavBarItem82.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem83
        '
        Me.NavBarItem83.CanDrag = False
        Me.NavBarItem83.Caption = "9.3 รายงาน WIP"
        Me.NavBarItem83.Name = "NavBarItem83"
        Me.NavBarItem83.SmallImage = CType(resources.GetObject("NavBarItem83.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup9
        '
        Me.NavBarGroup9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NavBarGroup9.Appearance.Options.UseFont = True
        Me.NavBarGroup9.Caption = "10.Print Label"
        Me.NavBarGroup9.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem17), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem19)})
        Me.NavBarGroup9.Name = "NavBarGroup9"
        Me.NavBarGroup9.SmallImage = CType(resources.GetObject("NavBarGroup9.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem17
        '
        Me.NavBarItem17.Caption = "10.1 Re Print FG Label (CONSOLE)"
        Me.NavBarItem17.Name = "NavBarItem17"
        Me.NavBarItem17.SmallImage = CType(resources.GetObject("NavBarItem17.SmallImage"), System.Drawing.Image)
        '
        'NavBarItem19
        '
        Me.NavBarItem19.Caption = "10.2 ประวัติ Re Print (CONSOLE)"
        Me.NavBarItem19.Name = "NavBarItem19"
        Me.NavBarItem19.SmallImage = CType(resources.GetObject("NavBarItem19.SmallImage"), System.Drawing.Image)
        '
        'sapTemp1
        '
        Me.sapTemp1.Name = "sapTemp1"
        '
        'dataBom1
        '
        Me.dataBom1.Name = "dataBom1"
        '
        'MenuData1
        '
        Me.MenuData1.Name = "MenuData1"
        '
        'NavBarSeparatorItem1
        '
        Me.NavBarSeparatorItem1.CanDrag = False
        Me.NavBarSeparatorItem1.Enabled = False
        Me.NavBarSeparatorItem1.Hint = Nothing
        Me.NavBarSeparatorItem1.LargeImageIndex = 0
        Me.NavBarSeparatorItem1.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem1.Name = "NavBarSeparatorItem1"
        Me.NavBarSeparatorItem1.SmallImageIndex = 0
        Me.NavBarSeparatorItem1.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'MenuComp1
        '
        Me.MenuComp1.Name = "MenuComp1"
        '
        'MenuDelvry
        '
        Me.MenuDelvry.Name = "MenuDelvry"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'MenuComp2
        '
        Me.MenuComp2.Name = "MenuComp2"
        '
        'NavBarItem2
        '
        Me.NavBarItem2.Name = "NavBarItem2"
        '
        'NavBarItem3
        '
        Me.NavBarItem3.Name = "NavBarItem3"
        '
        'NavBarItem4
        '
        Me.NavBarItem4.Name = "NavBarItem4"
        '
        'Menu3
        '
        Me.Menu3.Name = "Menu3"
        '
        'NavBarItem5
        '
        Me.NavBarItem5.Name = "NavBarItem5"
        '
        'NavBarSeparatorItem7
        '
        Me.NavBarSeparatorItem7.CanDrag = False
        Me.NavBarSeparatorItem7.Enabled = False
        Me.NavBarSeparatorItem7.Hint = Nothing
        Me.NavBarSeparatorItem7.LargeImageIndex = 0
        Me.NavBarSeparatorItem7.LargeImageSize = New System.Drawing.Size(0, 0)
        Me.NavBarSeparatorItem7.Name = "NavBarSeparatorItem7"
        Me.NavBarSeparatorItem7.SmallImageIndex = 0
        Me.NavBarSeparatorItem7.SmallImageSize = New System.Drawing.Size(0, 0)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'DocumentManager1
        '
        Me.DocumentManager1.MdiParent = Me
        Me.DocumentManager1.MenuManager = Me.ribbonControl
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'TabbedView1
        '
        Me.TabbedView1.RootContainer.Element = Nothing
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("add_16x16.png", "images/actions/add_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/add_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "add_16x16.png")
        '
        'BarWorkspaceMenuItem2
        '
        Me.BarWorkspaceMenuItem2.Caption = "Workspace Setting"
        Me.BarWorkspaceMenuItem2.Id = 84
        Me.BarWorkspaceMenuItem2.Name = "BarWorkspaceMenuItem2"
        '
        'BarStaticItem6
        '
        Me.BarStaticItem6.Caption = "Server : "
        Me.BarStaticItem6.Id = 137
        Me.BarStaticItem6.Name = "BarStaticItem6"
        Me.BarStaticItem6.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticServer
        '
        Me.BarStaticServer.Caption = "-"
        Me.BarStaticServer.Id = 138
        Me.BarStaticServer.Name = "BarStaticServer"
        Me.BarStaticServer.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem4
        '
        Me.BarStaticItem4.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem4.Caption = "User Login : "
        Me.BarStaticItem4.Id = 128
        Me.BarStaticItem4.Name = "BarStaticItem4"
        Me.BarStaticItem4.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarUser
        '
        Me.BarUser.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarUser.Caption = "-"
        Me.BarUser.Id = 129
        Me.BarUser.Name = "BarUser"
        Me.BarUser.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem5
        '
        Me.BarStaticItem5.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem5.Caption = "Level : "
        Me.BarStaticItem5.Id = 133
        Me.BarStaticItem5.Name = "BarStaticItem5"
        Me.BarStaticItem5.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticUser
        '
        Me.BarStaticUser.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticUser.Caption = " - "
        Me.BarStaticUser.Id = 134
        Me.BarStaticUser.Name = "BarStaticUser"
        Me.BarStaticUser.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem7
        '
        Me.BarStaticItem7.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem7.Caption = "Version : "
        Me.BarStaticItem7.Id = 115
        Me.BarStaticItem7.Name = "BarStaticItem7"
        Me.BarStaticItem7.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem8
        '
        Me.BarStaticItem8.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem8.Caption = "-"
        Me.BarStaticItem8.Id = 116
        Me.BarStaticItem8.Name = "BarStaticItem8"
        Me.BarStaticItem8.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarWorkspaceMenuItem3
        '
        Me.BarWorkspaceMenuItem3.Caption = "Workspace Setting"
        Me.BarWorkspaceMenuItem3.Id = 84
        Me.BarWorkspaceMenuItem3.Name = "BarWorkspaceMenuItem3"
        '
        'BarStaticItem9
        '
        Me.BarStaticItem9.Caption = "Server : "
        Me.BarStaticItem9.Id = 137
        Me.BarStaticItem9.Name = "BarStaticItem9"
        Me.BarStaticItem9.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem10
        '
        Me.BarStaticItem10.Caption = "-"
        Me.BarStaticItem10.Id = 138
        Me.BarStaticItem10.Name = "BarStaticItem10"
        Me.BarStaticItem10.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem11
        '
        Me.BarStaticItem11.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem11.Caption = "User Login : "
        Me.BarStaticItem11.Id = 128
        Me.BarStaticItem11.Name = "BarStaticItem11"
        Me.BarStaticItem11.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem12
        '
        Me.BarStaticItem12.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem12.Caption = "-"
        Me.BarStaticItem12.Id = 129
        Me.BarStaticItem12.Name = "BarStaticItem12"
        Me.BarStaticItem12.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem13
        '
        Me.BarStaticItem13.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem13.Caption = "Level : "
        Me.BarStaticItem13.Id = 133
        Me.BarStaticItem13.Name = "BarStaticItem13"
        Me.BarStaticItem13.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem14
        '
        Me.BarStaticItem14.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem14.Caption = " - "
        Me.BarStaticItem14.Id = 134
        Me.BarStaticItem14.Name = "BarStaticItem14"
        Me.BarStaticItem14.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem15
        '
        Me.BarStaticItem15.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem15.Caption = "Version : "
        Me.BarStaticItem15.Id = 115
        Me.BarStaticItem15.Name = "BarStaticItem15"
        Me.BarStaticItem15.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarStaticItem16
        '
        Me.BarStaticItem16.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem16.Caption = "-"
        Me.BarStaticItem16.Id = 116
        Me.BarStaticItem16.Name = "BarStaticItem16"
        Me.BarStaticItem16.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "RibbonPage2"
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(208, 675)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 19)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'printingSystem1
        '
        Me.printingSystem1.Links.AddRange(New Object() {Me.PrintableComponentLink1})
        '
        'PrintableComponentLink1
        '
        Me.PrintableComponentLink1.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PrintableComponentLink1.PrintingSystemBase = Me.printingSystem1
        '
        'frmMain
        '
        Me.AllowFormGlass = DevExpress.Utils.DefaultBoolean.[False]
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 700)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.ribbonStatusBar)
        Me.Controls.Add(Me.ribbonControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.Ribbon = Me.ribbonControl
        Me.StatusBar = Me.ribbonStatusBar
        Me.Text = "LandeTra : Operation Control Systems (eOCS)"
        CType(Me.navbarImageCollectionLarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.navbarImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.appMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribbonImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribbonImageCollectionLarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl1.ResumeLayout(False)
        Me.NavBarGroupControlContainer1.ResumeLayout(False)
        CType(Me.CircularGauge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleEffectLayerComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleSpindleCapComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.printingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
