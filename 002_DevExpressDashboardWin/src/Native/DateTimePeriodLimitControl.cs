using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.DashboardCommon;
using DevExpress.XtraEditors;

namespace DevExpress.DashboardWin.Native {
	public class DashboardUserControl : XtraUserControl { }

	/// <summary>A control that edits a date-time period.</summary>
	public interface IDateTimePeriodControl {
		DateTimePeriod Period { get; }
		DateTimeInterval? Interval { get; }
		event EventHandler PeriodChanged;
		event EventHandler<CustomTextEventArgs> CustomText;
		void Initialize(IDateTimePeriod period, string displayName);
		void ApplyInterval(DateTimeInterval interval);
	}

	/// <summary>
	/// Edits one limit of a period: the check box sets whether there is a limit (unchecked leaves the period open on
	/// that side), the picker its date and time, and the caption shows the limit as text that CustomText may change.
	/// </summary>
	public class DateTimePeriodLimitControl : DashboardUserControl {
		readonly CheckBox checkLimit = new CheckBox { Location = new Point(8, 8), AutoSize = true, Text = "Start" };
		readonly DateTimePicker picker = new DateTimePicker { Location = new Point(8, 34), Width = 240, Enabled = false,
			Format = DateTimePickerFormat.Custom, CustomFormat = "yyyy-MM-dd HH:mm:ss" };
		readonly Label caption = new Label { Location = new Point(8, 62), Width = 240 };
		bool isEnd;
		public event EventHandler Changed;
		public event EventHandler<CustomTextEventArgs> CustomText;
		public DateTimePeriodLimitControl() {
			checkLimit.CheckedChanged += OnLimitChanged;
			picker.ValueChanged += OnLimitChanged;
			Controls.AddRange(new Control[] { checkLimit, picker, caption });
		}
		public DateTime? Limit { get { return checkLimit.Checked ? picker.Value : (DateTime?)null; } }
		/// <summary>Sets the limit to a date; limitIndex 0 makes this the start of the period, 1 its end.</summary>
		public void Initialize(DateTime value, int limitIndex) {
			isEnd = limitIndex == 1;
			checkLimit.Text = isEnd ? "End" : "Start";
			Initialize(value);
		}
		public void Initialize(DateTime? limit) {
			checkLimit.Checked = limit.HasValue;
			if(limit.HasValue)
				picker.Value = limit.Value;
		}
		/// <summary>Widens the limit to whole intervals: a start moves to its interval's first moment, an end to its last.</summary>
		public void ApplyDateTimeInterval(DateTimeInterval interval) {
			if(!checkLimit.Checked)
				return;
			DateTime d = picker.Value, start;
			switch(interval) {
				case DateTimeInterval.Year: start = new DateTime(d.Year, 1, 1); break;
				case DateTimeInterval.Quarter: start = new DateTime(d.Year, (d.Month - 1) / 3 * 3 + 1, 1); break;
				case DateTimeInterval.Month: start = new DateTime(d.Year, d.Month, 1); break;
				case DateTimeInterval.Day: start = d.Date; break;
				case DateTimeInterval.Hour: start = d.Date.AddHours(d.Hour); break;
				default: start = d.Date.AddHours(d.Hour).AddMinutes(d.Minute); break;
			}
			if(isEnd) {
				switch(interval) {
					case DateTimeInterval.Year: start = start.AddYears(1); break;
					case DateTimeInterval.Quarter: start = start.AddMonths(3); break;
					case DateTimeInterval.Month: start = start.AddMonths(1); break;
					case DateTimeInterval.Day: start = start.AddDays(1); break;
					case DateTimeInterval.Hour: start = start.AddHours(1); break;
					default: start = start.AddMinutes(1); break;
				}
				start = start.AddTicks(-1);
			}
			picker.Value = start;
		}
		void OnLimitChanged(object sender, EventArgs e) {
			picker.Enabled = checkLimit.Checked;
			var args = new CustomTextEventArgs(Limit, Limit.HasValue ? Limit.Value.ToString("g") : "No limit");
			CustomText?.Invoke(this, args);
			caption.Text = args.Text;
			Changed?.Invoke(this, EventArgs.Empty);
		}
	}
}
