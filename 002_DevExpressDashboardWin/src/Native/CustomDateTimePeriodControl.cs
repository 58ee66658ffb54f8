/*
 * Lets the user edit a date-time period through two side-by-side limit editors, the start on the
 * left and the end on the right. Each user edit rebuilds a named period from both limits, stores
 * it and raises PeriodChanged, and CustomText from either editor is re-raised with this control as
 * the sender. Initialize and ApplyInterval reload the editors with their handlers detached, so
 * programmatic loads raise no PeriodChanged. They also clear the stored period, so the next Period
 * read rebuilds it from the reloaded limits.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.DashboardCommon;
using DevExpress.DashboardCommon.Native;

namespace DevExpress.DashboardWin.Native {
	[DXToolboxItem(false)]
	public class CustomDateTimePeriodControl : DashboardUserControl, IDateTimePeriodControl {
		/// <summary>
		/// Copied onto a period only when non-empty.
		/// </summary>
		string name;
		DevExpress.DashboardCommon.DateTimePeriod period;
		IContainer components;
		DevExpress.XtraLayout.LayoutControl layoutControl1;
		DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
		DateTimePeriodLimitControl startLimitControl;
		DateTimePeriodLimitControl endLimitControl;
		DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
		DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
		public DevExpress.DashboardCommon.DateTimePeriod Period {
			get {
				if(period == null) { 
					// Built lazily from the current limits when no change has been reported since they were loaded,
					// so a freshly opened control still returns the default range.
					period = new DashboardCommon.DateTimePeriod() { Start = startLimitControl.Limit, End = endLimitControl.Limit };
					if(!string.IsNullOrEmpty(name))
						period.Name = name;
				}
				return period;
			}
			private set {
				period = value;
				if(PeriodChanged != null)
					PeriodChanged(this, EventArgs.Empty);
			}
		}
		/// <summary>
		/// Always null.
		/// </summary>
		public DateTimeInterval? Interval { get { return null; } }
		public event EventHandler PeriodChanged;
		public event EventHandler<CustomTextEventArgs> CustomText;
		public CustomDateTimePeriodControl() {
			InitializeComponent();
			startLimitControl.Initialize(new DateTime(DateTime.Now.Year, 1, 1), 0);
			// Defaults cover the current year: from January 1 of year Y up to the last tick before
			// January 1 of year Y+1.
			endLimitControl.Initialize(new DateTime(DateTime.Now.Year + 1, 1, 1).AddTicks(-1), 1);
			SubscribeEvents();
		}
		public void Initialize(IDateTimePeriod period, string displayName) {
			name = displayName;
			// Detaching first keeps the reload from firing OnLimitChanged.
			UnsubscribeEvents();
			startLimitControl.Initialize(period.Start);
			endLimitControl.Initialize(period.End);
			this.period = null;
			SubscribeEvents();
		}
		public void ApplyInterval(DateTimeInterval interval) {
			UnsubscribeEvents();
			startLimitControl.ApplyDateTimeInterval(interval);
			endLimitControl.ApplyDateTimeInterval(interval);
			period = null;
			SubscribeEvents();
		}
		void SubscribeEvents() {
			startLimitControl.Changed += OnLimitChanged;
			startLimitControl.CustomText += OnCustomText;
			endLimitControl.Changed += OnLimitChanged;
			endLimitControl.CustomText += OnCustomText;
		}
		void UnsubscribeEvents() {
			startLimitControl.Changed -= OnLimitChanged;
			startLimitControl.CustomText -= OnCustomText;
			endLimitControl.Changed -= OnLimitChanged;
			endLimitControl.CustomText -= OnCustomText;
		}
		void OnCustomText(object sender, CustomTextEventArgs e) {
			if(CustomText != null)
				CustomText(this, e);
		}
		void OnLimitChanged(object sender, EventArgs e) {
			var changedPeriod = new DevExpress.DashboardCommon.DateTimePeriod() { Start = startLimitControl.Limit, End = endLimitControl.Limit };
			if(!string.IsNullOrEmpty(name))
				changedPeriod.Name = name;
			// The private setter stores the new period and raises PeriodChanged.
			Period = changedPeriod;
		}
		protected override void Dispose(bool disposing) {
			// Disposes only the components container.
			if(disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}
		void InitializeComponent() {
			layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
			startLimitControl = new DateTimePeriodLimitControl();
			endLimitControl = new DateTimePeriodLimitControl();
			layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
			layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
			layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
			((ISupportInitialize)layoutControl1).BeginInit();
			layoutControl1.SuspendLayout();
			((ISupportInitialize)layoutControlGroup1).BeginInit();
			((ISupportInitialize)layoutControlItem1).BeginInit();
			((ISupportInitialize)layoutControlItem2).BeginInit();
			SuspendLayout();
			layoutControl1.Controls.Add(startLimitControl);
			layoutControl1.Controls.Add(endLimitControl);
			layoutControl1.Dock = DockStyle.Fill;
			layoutControl1.Location = new Point(0, 0);
			layoutControl1.Name = "layoutControl1";
			layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(567, 48, 797, 462);
			layoutControl1.Root = layoutControlGroup1;
			layoutControl1.Size = new Size(520, 251);
			layoutControl1.TabIndex = 0;
			layoutControl1.Text = "layoutControl1";
			startLimitControl.Location = new Point(0, 8);
			startLimitControl.Name = "startLimitControl";
			startLimitControl.Size = new Size(260, 243);
			startLimitControl.TabIndex = 5;
			endLimitControl.Location = new Point(260, 8);
			endLimitControl.Name = "endLimitControl";
			endLimitControl.Size = new Size(260, 243);
			endLimitControl.TabIndex = 4;
			layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
			layoutControlGroup1.GroupBordersVisible = false;
			layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] { layoutControlItem1, layoutControlItem2 });
			layoutControlGroup1.Location = new Point(0, 0);
			layoutControlGroup1.Name = "Root";
			layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 8, 0);
			layoutControlGroup1.Size = new Size(520, 251);
			layoutControlGroup1.TextVisible = false;
			layoutControlItem1.Control = endLimitControl;
			layoutControlItem1.Location = new Point(260, 0);
			layoutControlItem1.Name = "layoutControlItem1";
			layoutControlItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			layoutControlItem1.Size = new Size(260, 243);
			layoutControlItem1.TextSize = new Size(0, 0);
			layoutControlItem1.TextVisible = false;
			layoutControlItem2.Control = startLimitControl;
			layoutControlItem2.Location = new Point(0, 0);
			layoutControlItem2.Name = "layoutControlItem2";
			layoutControlItem2.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			layoutControlItem2.Size = new Size(260, 243);
			layoutControlItem2.TextSize = new Size(0, 0);
			layoutControlItem2.TextVisible = false;
			AutoScaleDimensions = new SizeF(6F, 13F);
			AutoScaleMode = AutoScaleMode.Font;
			Controls.Add(layoutControl1);
			Name = "CustomDateTimePeriodControl";
			Size = new Size(520, 251);
			((ISupportInitialize)layoutControl1).EndInit();
			layoutControl1.ResumeLayout(false);
			((ISupportInitialize)layoutControlGroup1).EndInit();
			((ISupportInitialize)layoutControlItem1).EndInit();
			((ISupportInitialize)layoutControlItem2).EndInit();
			ResumeLayout(false);
		}
	}
}
