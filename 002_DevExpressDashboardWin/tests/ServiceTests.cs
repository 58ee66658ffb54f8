/*
 * Tests the WinForms dashboard services that surround data loading: the wait form activators, the
 * bound image options presenter with its undo history, and the Excel, SQL and extract
 * customization dialogs. The timer from Ui.Answer answers each modal dialog. A Recorder set as
 * CurrentWaitFormActivator logs every wait form call, so each test can check the order in which
 * the wait form closes, the dialog appears and the wait form returns. The Extract helper writes
 * the temp files that the two extract tests open.
 */
using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.DataProcessing.ExtractStorage;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardWin.Native;
using DevExpress.DashboardWin.ServiceModel;
using DevExpress.DataAccess.ConnectionParameters;
using DevExpress.DataAccess.Excel;
using DevExpress.DataAccess.UI.Wizard.Views;
using DevExpress.LookAndFeel;
using Xunit;

namespace DevExpress.DashboardWin.Tests {
	public class ServiceTests {
		/// <summary>
		/// Exposes the protected ShowForm so the test can call it. The test expects ShowForm to
		/// return the given parameters when the dialog answers OK, and null when it answers Cancel.
		/// </summary>
		class SqlService : WinFormsSqlCustomizationServiceUI {
			public SqlService() : base(TaskScheduler.Default, UserLookAndFeel.Default, null) { }
			public DataConnectionParametersBase Ask(DataConnectionParametersBase parameters) { return ShowForm("extract", parameters, "Check the file"); }
		}
		/// <summary>
		/// Logs the dialog's caption into the same list as the wait form calls, so one log shows
		/// the order of both.
		/// </summary>
		static Func<Form, DialogResult> Answer(Recorder recorder, DialogResult result) {
			return dialog => { recorder.Log.Add("dialog " + dialog.Text); return result; };
		}

		[Fact]
		public void WaitFormActivatorShowsTheFormPassesCommandsAndClosesIt() {
			using(var owner = new Form { StartPosition = FormStartPosition.Manual, Bounds = new Rectangle(0, 0, 900, 700) }) {
				owner.Show();
				var activator = new DashboardWaitFormActivator(owner, typeof(ExtractCreationProgressForm));
				activator.SendCommand(ExtractCreationFormCommand.SetBounds, new Rectangle(100, 100, 800, 600));
				// A SetBounds sent before the form is shown must not open one.
				Assert.Empty(Application.OpenForms.OfType<ExtractCreationProgressForm>());
				activator.ShowWaitForm(false, false, false);
				ExtractCreationProgressForm form = Application.OpenForms.OfType<ExtractCreationProgressForm>().Single();
				activator.SendCommand(ExtractCreationFormCommand.SetBounds, new Rectangle(100, 100, 800, 600));
				// The form is centred in the sent rectangle. For example, a 300 by 100 form lands
				// at (100 + 500 / 2, 100 + 500 / 2) = (350, 350).
				Assert.Equal(new Point(100 + (800 - form.Width) / 2, 100 + (600 - form.Height) / 2), form.Location);
				activator.CloseWaitForm();
				// Closing disposes the form rather than hiding it.
				Assert.True(form.IsDisposed);

				var empty = new DashboardEmptyWaitFormActivator();
				empty.ShowWaitForm(false, false, false);
				empty.SendCommand(ExtractCreationFormCommand.SetBounds, Rectangle.Empty);
				empty.CloseWaitForm();
				// The empty activator opens nothing and leaves nothing open, so the owner stays
				// the only open form.
				Assert.Equal(new Form[] { owner }, Application.OpenForms.Cast<Form>());
			}
		}

		[Fact]
		public void BoundImagePresenterCleansTheUriPatternIntoAnUndoableChange() {
			var view = new OptionsView();
			// The setter lambda writes back into this tuple, so both the applied change and its
			// undo can be read here.
			var settings = (mode: ImageDataBindingMode.Binary, pattern: "old");
			var history = new DashboardDesignerHistoryService();
			var item = new BoundImageOptionsHistoryItem(settings.mode, settings.pattern, (m, p) => settings = (m, p));
			new BoundImageOptionsFormPresenter(history, item).Initialize(view);
			// The presenter passes the current values to the view and then calls UpdateUI.
			Assert.Equal("Binary old updated", view.Shown);
			view.Click(ImageDataBindingMode.Uri, "http://img/{0}/{id}/{x}.png?{0}}");
			// Traced: both {0} stay, {id} becomes id, {x} is dropped, and the stray closing brace
			// is removed.
			Assert.Equal((ImageDataBindingMode.Uri, "http://img/{0}/id/.png?{0}"), settings);
			history.Undo();
			Assert.Equal((ImageDataBindingMode.Binary, "old"), settings);
		}
		class OptionsView : IBoundImageOptionsForm {
			public string Shown;
			public event EventHandler<BoundImageOptionsEventArgs> Apply;
			public void Initialize(ImageDataBindingMode mode, string uriPattern) { Shown = mode + " " + uriPattern; }
			public void UpdateUI() { Shown += " updated"; }
			/// <summary>
			/// Raises Apply directly, so the presenter must have subscribed through Initialize
			/// first, or this throws a NullReferenceException.
			/// </summary>
			public void Click(ImageDataBindingMode mode, string pattern) { Apply(this, new BoundImageOptionsEventArgs { ImageDataBindingMode = mode, UriPattern = pattern }); }
		}

		[Fact]
		public void ExcelAndSqlServicesCloseTheWaitFormAroundTheirDialog() {
			var recorder = new Recorder();
			var excel = new WinFormsExcelCustomizationServiceUI(UserLookAndFeel.Default, null) { CurrentWaitFormActivator = recorder };
			using(Ui.Answer(Answer(recorder, DialogResult.OK)))
				excel.Customize(new BeforeFillEventArgs());
			// The wait form closes before the dialog and is shown again after it, with fadeIn and
			// useDelay set.
			Assert.Equal(new[] { "close", "dialog Excel Data Source Options", "show True False True" }, recorder.Log);

			recorder.Log.Clear();
			var sql = new SqlService { CurrentWaitFormActivator = recorder };
			var parameters = new ExtractDataSourceConnectionParameters("a.dat");
			// Answers go to dialogs in the order they open: OK for the first Ask, Cancel for the
			// second.
			using(Ui.Answer(Answer(recorder, DialogResult.OK), Answer(recorder, DialogResult.Cancel))) {
				Assert.Same(parameters, sql.Ask(parameters));
				Assert.Null(sql.Ask(parameters));
			}
			// Each dialog is wrapped in its own close and show pair, whatever the answer.
			Assert.Equal(new[] { "close", "dialog extract", "show True False True", "close", "dialog extract", "show True False True" }, recorder.Log);
		}

		/// <summary>
		/// When valid is true, writes a one-row table as an extract. Otherwise writes plain text
		/// that cannot open as an extract. The file sits in the temp folder and is overwritten on
		/// each run.
		/// </summary>
		static string Extract(string name, bool valid) {
			string file = Path.Combine(Path.GetTempPath(), "dashboardwin-" + name);
			var table = new DataTable("Sales");
			table.Columns.Add("Amount", typeof(int));
			table.Rows.Add(5);
			if(valid) ExtractDataFlowStorage.Write(file, table);
			else File.WriteAllText(file, "not an extract");
			return file;
		}

		[Fact]
		public void ExtractServiceAsksForAnotherFileUntilTheExtractOpens() {
			string bad = Extract("bad.dat", false), good = Extract("good.dat", true), asked = null;
			var recorder = new Recorder();
			var service = new WinFormsExtractCustomizationServiceUI(UserLookAndFeel.Default, null) { CurrentWaitFormActivator = recorder };
			var args = new BeforeFillExtractEventArgs { FileName = bad };
			// The first answer records the file name the dialog offered and swaps in a path that
			// does not exist, so the service has to ask again. The second answer supplies the good
			// file.
			using(Ui.Answer(d => { asked = ((PasswordRequestForm)d).FileName; ((PasswordRequestForm)d).FileName = bad + ".missing"; return DialogResult.OK; },
					d => { ((PasswordRequestForm)d).FileName = good; return DialogResult.OK; }))
				service.Customize(args);
			Assert.Equal((bad, good), (asked, args.FileName));
			// Only one close and show pair appears: the wait form stays closed across both
			// dialogs.
			Assert.Equal(new[] { "close", "show True False True" }, recorder.Log);
		}

		[Fact]
		public void ExtractServiceRethrowsWhenTheUserCancels() {
			var recorder = new Recorder();
			var service = new WinFormsExtractCustomizationServiceUI(UserLookAndFeel.Default, null) { CurrentWaitFormActivator = recorder };
			var args = new BeforeFillExtractEventArgs { FileName = Path.Combine(Path.GetTempPath(), "dashboardwin-none.dat") };
			string reason = null;
			Exception error;
			// The dialog's justification text is expected to equal the message of the exception
			// rethrown on Cancel.
			using(Ui.Answer(d => { reason = ((PasswordRequestForm)d).JustificationText; return DialogResult.Cancel; }))
				error = Assert.Throws<FileNotFoundException>(() => service.Customize(args));
			Assert.Equal(reason, error.Message);
			// After a cancel, the wait form is not shown again.
			Assert.Equal(new[] { "close" }, recorder.Log);
			Assert.Throws<ArgumentNullException>(() => service.Customize(null));
		}
	}
}
