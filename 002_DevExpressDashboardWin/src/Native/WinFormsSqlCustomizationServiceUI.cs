/*
 * Shows the base connection parameters form with any wait form from the assigned activator hidden
 * while the form is open and shown again afterwards. The native connection provider starts as null
 * and is supplied later through SetNativeProvider.
 */
using DevExpress.DataAccess.UI.Native.Sql;
using DevExpress.DataAccess.Wizard.Services;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.DataAccess.ConnectionParameters;
using System.Threading.Tasks;
using DevExpress.DataAccess.Native.Sql;
using DevExpress.DashboardCommon.Native;

namespace DevExpress.DashboardWin.Native {
    public class WinFormsSqlCustomizationServiceUI : DataConnectionParametersServiceUI, IDashboardSqlCustomizationService {
        public IWaitFormActivator CurrentWaitFormActivator { get; set; }
        /// <summary>
        /// The base gets no provider here; SetNativeProvider assigns one afterwards.
        /// </summary>
        public WinFormsSqlCustomizationServiceUI(TaskScheduler ui, UserLookAndFeel lookAndFeel, IWin32Window win32Window)
            : base(ui, (IDataConnectionParametersService)null, lookAndFeel, win32Window) {
        }
        public void SetNativeProvider(IDataConnectionParametersService nativeProvider) {
            NativeConnectionProvider = nativeProvider;
        }
        protected override DataConnectionParametersBase ShowForm(string connectionName, DataConnectionParametersBase connectionParameters, string message) {
            if(CurrentWaitFormActivator != null)
                CurrentWaitFormActivator.CloseWaitForm();
            // The parameters from the form are returned unchanged after the wait form is shown
            // again; if the form throws, the wait form stays closed.
            DataConnectionParametersBase parameters = base.ShowForm(connectionName, connectionParameters, message);
            if(CurrentWaitFormActivator != null)
                CurrentWaitFormActivator.ShowWaitForm(true, false, true);
            return parameters;
        }
    }
}
