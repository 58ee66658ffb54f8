/*
 * Supplies two interchangeable wait-form activators behind IDashboardWaitFormActivator: one shows
 * a real wait form for an owner form and forwards commands to it, the other does nothing, so
 * callers can send commands without checking which one they hold.
 */
using System;
using System.Windows.Forms;
using DevExpress.DashboardCommon.Native;
using DevExpress.DataAccess.Wizard.Services;

namespace DevExpress.DashboardWin.Native {
    public class DashboardWaitFormActivator : DevExpress.DataAccess.UI.Native.WaitFormActivator, IDashboardWaitFormActivator, DevExpress.DataAccess.Wizard.Services.IWaitFormActivator {
        public DashboardWaitFormActivator(Form ownerForm, Type waitFormType) : base(ownerForm, waitFormType) { }

        public void SendCommand(Enum commandType, object value) {
            // Commands sent while Manager is null are dropped.
            if (Manager != null)
                Manager.SendCommand(commandType, value);
        }
    }

    public class DashboardEmptyWaitFormActivator : DevExpress.DataAccess.Native.EmptyWaitFormActivator, IDashboardWaitFormActivator, DevExpress.DataAccess.Wizard.Services.IWaitFormActivator {
        public void SendCommand(Enum commandType, object value) {
        }
    }
}
