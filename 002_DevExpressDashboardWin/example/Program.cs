/*
 * A WinForms timer plays the extract as a small state machine. Each 20 ms tick adds 10 rows until
 * 300, then moves to the next preprocessing step with the position reset. Once the rows of
 * WritingData are full, or a cancel has been requested, the timer stops and the progress form is
 * closed. After the progress form is shown, it receives the window bounds, the canceler and the
 * parameters, in that order, before the timer starts.
 */
using System;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.DataSourceWizard;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardWin.DataSourceWizard;
using DevExpress.DashboardWin.Native;
using DevExpress.DataAccess.Wizard.Services;

// Shows the period control and the extract wizard page in a window, and over it the extract progress form driven
// through its commands while a pretend extract of 300 rows is fetched, sorted and written. With --auto it closes
// itself after a few seconds.
class Program {
	/// <summary>
	/// The progress form's Cancel button cancels this source, and the token it owns is the one that
	/// the tick checks and that goes into the parameters.
	/// </summary>
	class Canceler : ISupportCancel {
		public readonly CancellationTokenSource Source = new CancellationTokenSource();
		public void Cancel() { Source.Cancel(); }
	}

	[STAThread]
	static void Main(string[] args) {
		Application.EnableVisualStyles();
		var form = new Form { Text = "Dashboard designer pieces", ClientSize = new Size(1300, 520), StartPosition = FormStartPosition.CenterScreen };
		var period = new CustomDateTimePeriodControl { Dock = DockStyle.Left };
		var page = new CreateExtractDataSourcePageView { Dock = DockStyle.Fill, DataSourceNames = new[] { "Sales", "Stock" }, DataMembers = new[] { "Orders", "Returns" } };
		page.SelectedDataSourceIndex = 0;
		page.DataMember = "Orders";
		period.PeriodChanged += (s, e) => Console.WriteLine("Period: {0} - {1}", period.Period.Start, period.Period.End);
		page.Changed += (s, e) => Console.WriteLine("Extract: {0} {1}", page.ExtractCreationMode, page.FileName);
		form.Controls.Add(page);
		form.Controls.Add(period);

		var activator = new DashboardWaitFormActivator(form, typeof(ExtractCreationProgressForm));
		var canceler = new Canceler();
		var parameters = new FileExtractPreprocessingParameters { CancellationToken = canceler.Source.Token };
		ProgressInfo progress = parameters.ProgressInfo;
		var work = new System.Windows.Forms.Timer { Interval = 20 };
		work.Tick += (s, e) => {
			// While fewer than 300 rows are done and no cancel has been requested, each tick only
			// advances the count; 30 ticks fill a step, so each step takes at least about 0.6
			// seconds.
			if(progress.CurrentPosition < 300 && !parameters.CancellationToken.IsCancellationRequested) {
				progress.CurrentPosition += 10;
				return;
			}
			// Only a full WritingData step or a cancel ends the run, and the console line tells
			// the two apart.
			if(progress.CurrentStep == PreprocessingStep.WritingData || parameters.CancellationToken.IsCancellationRequested) {
				work.Stop();
				activator.CloseWaitForm();
				Console.WriteLine(parameters.CancellationToken.IsCancellationRequested ? "Extract cancelled" : "Extract written: 300 rows");
				return;
			}
			// The next step starts with the same 300-row maximum and an empty count.
			progress.CurrentStep++;
			progress.MaxPosition = 300;
			progress.CurrentPosition = 0;
		};
		// The commands are sent only once the form is shown, because SetBounds passes the form's
		// current bounds.
		form.Shown += (s, e) => {
			activator.ShowWaitForm(false, false, false);
			activator.SendCommand(ExtractCreationFormCommand.SetBounds, form.Bounds);
			activator.SendCommand(ExtractCreationFormCommand.SetCanceler, canceler);
			activator.SendCommand(ExtractCreationFormCommand.StartTimer, parameters);
			work.Start();
		};
		// The auto-close timer also applies a month interval and switches the page to file mode,
		// so the final console line shows the widened period.
		if(args.Length > 0 && args[0] == "--auto") {
			var close = new System.Windows.Forms.Timer { Interval = 5000 };
			close.Tick += (s, e) => {
				period.ApplyInterval(DevExpress.DashboardCommon.DateTimeInterval.Month);
				page.ExtractCreationMode = ExtractCreationMode.File;
				page.FileName = "sales.dat";
				Console.WriteLine("Period: {0} - {1}", period.Period.Start, period.Period.End);
				form.Close();
			};
			close.Start();
		}
		Application.Run(form);
	}
}
