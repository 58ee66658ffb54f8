/*
 * Hides any wait form shown by the assigned activator while the base Excel options dialog is open,
 * then shows it again once the dialog returns.
 */
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.DataAccess.UI.Native.Excel;
using DevExpress.DataAccess.Excel;
using DevExpress.DataAccess.Wizard.Services;
using DevExpress.DashboardCommon.Native;

namespace DevExpress.DashboardWin.Native {
    public class WinFormsExcelCustomizationServiceUI : ExcelOptionsCustomizationServiceUI, IDashboardExcelCustomizationService {
        public IWaitFormActivator CurrentWaitFormActivator { get; set; }
        public WinFormsExcelCustomizationServiceUI(UserLookAndFeel lookAndFeel, IWin32Window win32Window) : 
            base(win32Window, lookAndFeel) { }
        public override void Customize(BeforeFillEventArgs eventArgs) {
            if(CurrentWaitFormActivator != null)
                CurrentWaitFormActivator.CloseWaitForm();
            base.Customize(eventArgs);
            // The wait form is shown again only after base.Customize returns; if it throws, the
            // wait form stays closed.
            if(CurrentWaitFormActivator != null)
                CurrentWaitFormActivator.ShowWaitForm(true, false, true);
        }
    }    
}
