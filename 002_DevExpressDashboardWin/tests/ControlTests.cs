/*
 * Tests three WinForms pieces by finding their child controls through Ui.Find: the extract
 * progress form driven by ProcessCommand, the custom period control, and the page that creates an
 * extract data source. The progress form updates its labels from a timer, so that test waits with
 * Ui.Pump after each change to the shared ProgressInfo before reading the labels.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.DataSourceWizard;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardWin.DataSourceWizard;
using DevExpress.DashboardWin.Native;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using Xunit;

namespace DevExpress.DashboardWin.Tests {
	public class ControlTests {
		/// <summary>
		/// The form is shown modeless so the test can send commands and click buttons on it
		/// directly.
		/// </summary>
		static ExtractCreationProgressForm ShowProgressForm() {
			var form = new ExtractCreationProgressForm();
			form.Show();
			return form;
		}

		[Fact]
		public void ProgressFormCancelsThroughTheCancelerAndCloses() {
			var canceler = new Recorder();
			using(ExtractCreationProgressForm form = ShowProgressForm()) {
				SimpleButton cancel = Ui.Find<SimpleButton>(form, b => b.Text == "Cancel");
				cancel.PerformClick();
				Assert.False(form.IsDisposed);
				form.ProcessCommand(ExtractCreationFormCommand.SetCanceler, null);
				Assert.False(cancel.Enabled);
				form.ProcessCommand(ExtractCreationFormCommand.SetCanceler, canceler);
				cancel.PerformClick();
				Assert.Equal(new[] { "cancel" }, canceler.Log);
				Assert.True(form.IsDisposed);
			}
		}

		[Fact]
		public void ProgressFormTimerShowsElapsedTimeAndEachStep() {
			using(ExtractCreationProgressForm form = ShowProgressForm()) {
				Label Label(string start) => Ui.Find<Label>(form, l => l.Text.StartsWith(start));
				ProgressBarControl bar = Ui.Find<ProgressBarControl>(form, c => true);
				MarqueeProgressBarControl marquee = Ui.Find<MarqueeProgressBarControl>(form, c => true);
				form.ProcessCommand(ExtractCreationFormCommand.StartTimer, null);
				Ui.Pump(400);
				Assert.Equal("Time elapsed 00:00:00", Label("Time elapsed").Text);
				Label("Fetching data...");

				var parameters = new FileExtractPreprocessingParameters();
				parameters.ProgressInfo.CurrentPosition = 42;
				form.ProcessCommand(ExtractCreationFormCommand.StartTimer, parameters);
				Ui.Pump(400);
				Label("42 row(s) fetched");
				Assert.Equal((true, false), (marquee.Visible, bar.Visible));

				parameters.ProgressInfo.CurrentStep = PreprocessingStep.Sort;
				parameters.ProgressInfo.MaxPosition = 500;
				parameters.ProgressInfo.CurrentPosition = 250;
				Ui.Pump(700);
				Label("Sorting");
				Assert.Equal((false, true, 250, 500), (marquee.Visible, bar.Visible, bar.Position, bar.Properties.Maximum));

				parameters.ProgressInfo.CurrentStep = PreprocessingStep.WritingData;
				Ui.Pump(400);
				Label("Writing extract data");
			}
		}

		[Fact]
		public void PeriodControlStartsWithTheCurrentYearAndReportsChanges() {
			int year = DateTime.Now.Year, changes = 0;
			var texts = new List<string>();
			using(var control = new CustomDateTimePeriodControl()) {
				DateTimePeriod period = control.Period;
				Assert.Equal((new DateTime(year, 1, 1), new DateTime(year + 1, 1, 1).AddTicks(-1)), (period.Start, period.End));
				control.PeriodChanged += (s, e) => changes++;
				control.CustomText += (s, e) => { Assert.Same(control, s); texts.Add(e.Text); e.Text = "until " + e.Value?.Year; };
				control.Initialize(new DateTimePeriod { Start = new DateTime(2020, 3, 15, 10, 30, 0), End = null }, "Spring");
				control.ApplyInterval(DateTimeInterval.Month);
				Assert.Equal(0, changes);
				Assert.Equal(("Spring", new DateTime(2020, 3, 1)), (control.Period.Name, control.Period.Start));

				CheckBox end = Ui.Find<CheckBox>(control, c => c.Text == "End");
				// Checking End raises one change and one CustomText, and the handler's text
				// replaces the caption. The end takes the picker's default, the last tick of the
				// current year, and Interval becomes null after the manual edit.
				end.Checked = true;
				Assert.Equal(1, changes);
				Assert.Single(texts);
				Ui.Find<Label>(control, l => l.Text == "until " + year);
				period = control.Period;
				Assert.Equal(("Spring", new DateTime(2020, 3, 1), new DateTime(year + 1, 1, 1).AddTicks(-1)), (period.Name, period.Start, period.End));
				Assert.Null(control.Interval);
			}
		}

		[Fact]
		public void ExtractPageEnablesTheChosenSourceAndReportsChoices() {
			using(var form = new Form { ClientSize = new Size(620, 440) }) {
				var page = new CreateExtractDataSourcePageView { Dock = DockStyle.Fill };
				form.Controls.Add(page);
				form.Show();
				var events = new List<string>();
				page.Changed += (s, e) => events.Add("changed");
				page.SelectedDataSourceChanged += (s, e) => events.Add("source");
				page.SelectedDataMemberChanged += (s, e) => events.Add("member");
				ComboBoxEdit sources = Ui.Find<ComboBoxEdit>(page, c => c.Name == "comboBoxChooseDataSource");
				ButtonEdit file = Ui.Find<ButtonEdit>(page, c => true);
				Assert.Equal((ExtractCreationMode.DataSource, true, false), (page.ExtractCreationMode, sources.Enabled, file.Enabled));

				page.DataSourceNames = new[] { "Sales", "Stock" };
				page.SelectedDataSourceIndex = 1;
				page.DataMembers = new[] { "Q1", "Q2" };
				page.DataMember = "Q2";
				Assert.Equal(("Stock", "Q2"), ((string)sources.SelectedItem, page.DataMember));
				// Switching the mode and reassigning the same file name each raise Changed, after
				// the source and member events.
				page.ExtractCreationMode = ExtractCreationMode.File;
				Assert.Equal((ExtractCreationMode.File, false, true), (page.ExtractCreationMode, sources.Enabled, file.Enabled));
				page.FileName = page.FileName;
				Assert.Equal(new[] { "source", "member", "changed", "changed" }, events);
				// The file is created first because the open-file dialog checks that the chosen
				// path exists.
				string picked = Path.Combine(Path.GetTempPath(), "dashboardwin-picked.dat");
				File.WriteAllText(picked, "");
				using(Ui.Answer(dialog => {
					Ui.Find<ComboBox>(dialog, c => c.DropDownStyle != ComboBoxStyle.DropDownList).Text = picked;
					Ui.Find<Button>(dialog, b => b.Text == "Open").PerformClick();
					return DialogResult.OK;
				}))
					Ui.Find<Button>(file, b => b.Text == "...").PerformClick();
				Assert.Equal(picked, page.FileName);
				Assert.Equal(new[] { "source", "member", "changed", "changed", "changed" }, events);

				// Once no data sources are left, the page falls back to file mode even though data
				// source mode was just set, and the existing-data-source option is disabled.
				page.ExtractCreationMode = ExtractCreationMode.DataSource;
				page.DataSourceNames = new string[0];
				Assert.Equal(ExtractCreationMode.File, page.ExtractCreationMode);
				Assert.False(Ui.Find<CheckEdit>(page, c => c.Name == "checkEditExistingDataSource").Enabled);
			}
		}
	}
}
