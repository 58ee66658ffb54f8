// Stand-in for DevExpress.DataAccess's WinForms side (DataAccess.UI): wait form activators, the Excel options and
// SQL connection dialogs behind their customization services, the file/password request dialog and the
// wizard page base. Dialogs are plain modal forms; options are edited in a property grid.
using System;
using System.Drawing;
using System.Threading.Tasks;
using System.Windows.Forms;
using DevExpress.DataAccess.ConnectionParameters;
using DevExpress.DataAccess.Excel;
using DevExpress.DataAccess.Wizard.Services;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;
using DevExpress.XtraSplashScreen;

namespace DevExpress.DataAccess.Wizard.Services {
	public partial interface ISupportCancel {
		void Cancel();
	}
}

namespace DevExpress.DataAccess.Native {
	public partial class EmptyWaitFormActivator : IWaitFormActivator {
		public void ShowWaitForm(bool fadeIn, bool fadeOut, bool useDelay) { }
		public void CloseWaitForm() { }
	}
}

namespace DevExpress.DataAccess.UI.Native {
	/// <summary>Shows a wait form of the given type over its owner through the splash screen manager.</summary>
	public partial class WaitFormActivator : IWaitFormActivator {
		readonly Form owner;
		readonly Type waitFormType;
		public WaitFormActivator(Form owner, Type waitFormType) {
			this.owner = owner;
			this.waitFormType = waitFormType;
		}
		/// <summary>The manager that runs the shown wait form; null while none is shown.</summary>
		protected SplashScreenManager Manager { get; private set; }
		public void ShowWaitForm(bool fadeIn, bool fadeOut, bool useDelay) {
			SplashScreenManager.ShowForm(owner, waitFormType, fadeIn, fadeOut, false);
			Manager = SplashScreenManager.Default;
		}
		public void CloseWaitForm() {
			if(Manager == null) return;
			SplashScreenManager.CloseForm(false);
			Manager = null;
		}
	}

	/// <summary>A modal dialog that edits an object in a property grid under a message.</summary>
	partial class PropertiesDialog : XtraForm {
		public PropertiesDialog(string caption, string message, object value, UserLookAndFeel lookAndFeel) {
			Text = caption;
			LookAndFeel.ParentLookAndFeel = lookAndFeel;
			ClientSize = new Size(420, 300);
			StartPosition = FormStartPosition.CenterParent;
			ShowInTaskbar = false;
			var ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
			var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
			var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 34, FlowDirection = FlowDirection.RightToLeft };
			buttons.Controls.AddRange(new Control[] { cancel, ok });
			Controls.Add(new PropertyGrid { Dock = DockStyle.Fill, SelectedObject = value, ToolbarVisible = false });
			Controls.Add(buttons);
			if(!string.IsNullOrEmpty(message))
				Controls.Add(new Label { Text = message, Dock = DockStyle.Top, Height = 40 });
			AcceptButton = ok;
			CancelButton = cancel;
		}
	}
}

namespace DevExpress.DataAccess.Excel {
	public partial class BeforeFillEventArgs : EventArgs { }
}

namespace DevExpress.DataAccess.UI.Native.Excel {
	/// <summary>Shows the Excel import options of a data source that is about to fill.</summary>
	public partial class ExcelOptionsCustomizationServiceUI : IExcelOptionsCustomizationService {
		readonly IWin32Window owner;
		readonly UserLookAndFeel lookAndFeel;
		public ExcelOptionsCustomizationServiceUI(IWin32Window owner, UserLookAndFeel lookAndFeel) {
			this.owner = owner;
			this.lookAndFeel = lookAndFeel;
		}
		public virtual void Customize(BeforeFillEventArgs eventArgs) {
			using(var dialog = new PropertiesDialog("Excel Data Source Options", null, eventArgs, lookAndFeel))
				dialog.ShowDialog(owner);
		}
	}
}

namespace DevExpress.DataAccess.UI.Native.Sql {
	/// <summary>Asks the user for a connection's parameters.</summary>
	public partial class DataConnectionParametersServiceUI : IDataConnectionParametersService {
		readonly UserLookAndFeel lookAndFeel;
		readonly IWin32Window owner;
		public DataConnectionParametersServiceUI(TaskScheduler ui, IDataConnectionParametersService nativeConnectionProvider, UserLookAndFeel lookAndFeel, IWin32Window owner) {
			NativeConnectionProvider = nativeConnectionProvider;
			this.lookAndFeel = lookAndFeel;
			this.owner = owner;
		}
		public IDataConnectionParametersService NativeConnectionProvider { get; set; }
		/// <summary>Shows the parameters with the message; returns them as edited, or null when the user cancels.</summary>
		protected virtual DataConnectionParametersBase ShowForm(string connectionName, DataConnectionParametersBase connectionParameters, string message) {
			using(var dialog = new PropertiesDialog(connectionName, message, connectionParameters, lookAndFeel))
				return dialog.ShowDialog(owner) == DialogResult.OK ? connectionParameters : null;
		}
	}
}

namespace DevExpress.DataAccess.UI.Wizard.Views {
	/// <summary>Asks for another file: the reason, the file name with a browse button, OK and Cancel.</summary>
	public partial class PasswordRequestForm : XtraForm {
		readonly Label justification = new Label { Location = new Point(12, 12), Size = new Size(400, 40) };
		readonly TextBox fileName = new TextBox { Location = new Point(12, 60), Width = 370 };
		/// <summary>This stand-in asks for the file alone; its caller shows neither password choice (both false).</summary>
		public PasswordRequestForm(bool showPassword, bool showSavePassword) {
			ClientSize = new Size(424, 130);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			StartPosition = FormStartPosition.CenterParent;
			ShowInTaskbar = false;
			var browse = new Button { Text = "...", Location = new Point(388, 59), Width = 24 };
			browse.Click += (s, e) => {
				using(var dialog = new OpenFileDialog { Filter = OpenFileDialogFilter, FileName = FileName })
					if(dialog.ShowDialog(this) == DialogResult.OK) FileName = dialog.FileName;
			};
			var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(256, 96) };
			var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(337, 96) };
			Controls.AddRange(new Control[] { justification, fileName, browse, ok, cancel });
			AcceptButton = ok;
			CancelButton = cancel;
		}
		public string FileName { get => fileName.Text; set => fileName.Text = value; }
		public string JustificationText { get => justification.Text; set => justification.Text = value; }
		public string OpenFileDialogFilter { get; set; }
	}

	/// <summary>A wizard page: a header, a separator, the page's content and Previous/Next/Finish buttons on a layout control.</summary>
	public partial class WizardViewBase : XtraUserControl {
		protected LayoutControl layoutControlBase = new LayoutControl { Dock = DockStyle.Fill };
		protected LayoutControlGroup layoutGroupBase = new LayoutControlGroup { GroupBordersVisible = false };
		protected LabelControl labelHeader = new LabelControl { Location = new Point(12, 12), Size = new Size(586, 20) };
		protected Label separatorTop = new Label { BorderStyle = BorderStyle.Fixed3D, Location = new Point(12, 38), Size = new Size(586, 2) };
		protected PanelControl panelBaseContent = new PanelControl(), panelAdditionalButtons = new PanelControl { Location = new Point(12, 400), Size = new Size(200, 26) };
		protected SimpleButton buttonPrevious = new SimpleButton { Text = "Previous", Location = new Point(358, 400), Size = new Size(75, 26) },
			buttonNext = new SimpleButton { Text = "Next", Location = new Point(438, 400), Size = new Size(75, 26) },
			buttonFinish = new SimpleButton { Text = "Finish", Location = new Point(518, 400), Size = new Size(75, 26) };
		protected LayoutControlItem layoutItemHeaderLabel, layoutItemSeparatorTop, layoutItemBaseContentPanel, layoutItemAdditionalButtons,
			layoutItemPreviousButton, layoutItemNextButton, layoutItemFinishButton;
		public WizardViewBase() {
			layoutItemHeaderLabel = Item(labelHeader);
			layoutItemSeparatorTop = Item(separatorTop);
			layoutItemBaseContentPanel = Item(panelBaseContent);
			layoutItemAdditionalButtons = Item(panelAdditionalButtons);
			layoutItemPreviousButton = Item(buttonPrevious);
			layoutItemNextButton = Item(buttonNext);
			layoutItemFinishButton = Item(buttonFinish);
			layoutControlBase.Root = layoutGroupBase;
			layoutGroupBase.Items.AddRange(new BaseLayoutItem[] { layoutItemHeaderLabel, layoutItemSeparatorTop, layoutItemBaseContentPanel,
				layoutItemAdditionalButtons, layoutItemPreviousButton, layoutItemNextButton, layoutItemFinishButton });
			layoutControlBase.Controls.AddRange(new Control[] { labelHeader, separatorTop, panelBaseContent, panelAdditionalButtons, buttonPrevious, buttonNext, buttonFinish });
			Controls.Add(layoutControlBase);
			Size = new Size(610, 436);
		}
		static LayoutControlItem Item(Control control) { return new LayoutControlItem { Control = control, TextVisible = false }; }
		public virtual string HeaderDescription { get { return string.Empty; } }
		protected override void OnLoad(EventArgs e) {
			labelHeader.Text = HeaderDescription;
			base.OnLoad(e);
		}
	}
}
