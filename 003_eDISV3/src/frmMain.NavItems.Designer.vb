Partial Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents PrintableComponentLink1 As DevExpress.XtraPrinting.PrintableComponentLink
    Friend WithEvents NavBarItem75 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroup6 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem61 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem64 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem44 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem62 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem63 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroup8 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem81 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem83 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NavBarItem82 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents WorkspaceManager3 As DevExpress.Utils.WorkspaceManager
    Friend WithEvents NavBarItem6 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarSeparatorItem2 As DevExpress.XtraNavBar.NavBarSeparatorItem
    Friend WithEvents NavBarItem7 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem8 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem9 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem10 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarSeparatorItem3 As DevExpress.XtraNavBar.NavBarSeparatorItem
    Friend WithEvents NavBarItem13 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem14 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarSeparatorItem4 As DevExpress.XtraNavBar.NavBarSeparatorItem
    Friend WithEvents NavBarItem15 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem16 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarSeparatorItem5 As DevExpress.XtraNavBar.NavBarSeparatorItem
    Friend WithEvents NavBarItem17 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarSeparatorItem6 As DevExpress.XtraNavBar.NavBarSeparatorItem
    Friend WithEvents NavBarItem24 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroup9 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem19 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem26 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroup10 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem27 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem28 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem29 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem18 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem20 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents NavBarSeparatorItem7 As DevExpress.XtraNavBar.NavBarSeparatorItem
End Class
