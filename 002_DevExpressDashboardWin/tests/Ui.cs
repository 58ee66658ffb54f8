using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using DevExpress.DataAccess.Wizard.Services;

namespace DevExpress.DashboardWin.Tests {
	// What a caller hands in (a wait form activator, a canceler), and ways to reach what the user sees.
	class Recorder : IWaitFormActivator, ISupportCancel {
		public readonly List<string> Log = new List<string>();
		public void ShowWaitForm(bool fadeIn, bool fadeOut, bool useDelay) { Log.Add($"show {fadeIn} {fadeOut} {useDelay}"); }
		public void CloseWaitForm() { Log.Add("close"); }
		public void Cancel() { Log.Add("cancel"); }
	}
	static class Ui {
		public static IEnumerable<Control> All(Control root) {
			return root.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));
		}
		public static T Find<T>(Control root, Func<T, bool> match) where T : Control {
			return All(root).OfType<T>().First(match);
		}
		public static void Pump(int milliseconds) {
			var watch = Stopwatch.StartNew();
			while(watch.ElapsedMilliseconds < milliseconds) {
				Application.DoEvents();
				Thread.Sleep(10);
			}
		}
		/// <summary>Answers each modal dialog that opens, in turn, with the next answer (which may fill the dialog first), then with Cancel.</summary>
		public static System.Windows.Forms.Timer Answer(params Func<Form, DialogResult>[] answers) {
			var answered = new HashSet<Form>();
			var timer = new System.Windows.Forms.Timer { Interval = 100 };
			timer.Tick += (s, e) => {
				Form dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal && f.Visible && !answered.Contains(f));
				if(dialog == null) return;
				dialog.DialogResult = answered.Count < answers.Length ? answers[answered.Count](dialog) : DialogResult.Cancel;
				answered.Add(dialog);
			};
			timer.Start();
			return timer;
		}
	}
}
