/*
 * Before an extract file is loaded, tries to open it and, whenever opening fails, shows a password
 * request form, repeating until opening succeeds or the user cancels. Any wait form from the
 * assigned activator is hidden during these prompts and shown again afterwards. A second class
 * sends message pumping to the WinForms application.
 */
using System;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.DataAccess.UI.Wizard.Views;
using DevExpress.DataAccess.Wizard.Services;
using DevExpress.XtraEditors;
using DevExpress.LookAndFeel;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;

namespace DevExpress.DashboardWin.Native {
    public class WinFormsExtractCustomizationServiceUI : IDashboardExtractCustomizationService {
        readonly IWin32Window owner;
        readonly UserLookAndFeel lookAndFeel;
        public IWaitFormActivator CurrentWaitFormActivator { get; set; }
        public WinFormsExtractCustomizationServiceUI(UserLookAndFeel lookAndFeel, IWin32Window win32Window) {
            this.lookAndFeel = lookAndFeel;
            owner = win32Window;
        }
        public void Customize(BeforeFillExtractEventArgs eventArgs) {
            if(CurrentWaitFormActivator != null)
                CurrentWaitFormActivator.CloseWaitForm();
            // The wait form is closed before this check, so a null eventArgs throws with the wait
            // form already hidden.
            Guard.ArgumentNotNull(eventArgs, "eventArgs");
            Exception wrongPasswordException;
            do {
                wrongPasswordException = null;
                try {
                    // The storage is created and disposed at once only to test whether the file
                    // opens; any exception, not only a password error, leads to the prompt.
                    using(ExtractDataFlowStorage.Create(eventArgs.FileName, ExtractCacheOptions.DefaultFileIOContext)) { }
                }
                catch(Exception ex) {
                    wrongPasswordException = ex;
                }
                if (wrongPasswordException != null) {
                    using(PasswordRequestForm requestPassword = new PasswordRequestForm(false, false)) {
                        requestPassword.FileName = eventArgs.FileName;
                        requestPassword.JustificationText = wrongPasswordException.Message;
                        requestPassword.Text = "Open file";
                        requestPassword.OpenFileDialogFilter = "Extract File (*.dat)|*.dat|All Files |*.*";
                        requestPassword.LookAndFeel.ParentLookAndFeel = lookAndFeel;
                        // Cancelling rethrows the last open failure and leaves the wait form
                        // closed.
                        if(requestPassword.ShowDialog(owner) != DialogResult.OK)
                            throw wrongPasswordException;
                        // The next pass of the loop tries the file name chosen in the form.
                        eventArgs.FileName = requestPassword.FileName;
                    }
                }
            } while (wrongPasswordException != null);
            if(CurrentWaitFormActivator != null)
                CurrentWaitFormActivator.ShowWaitForm(true, false, true);
        }
    }
    public class WinFormsPlatformDependenciesService : IPlatformDependenciesService {
        public void DoEvents() {
            Application.DoEvents();
        }
    }
}
