using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;

namespace DevExpress.DashboardWin.Native {
    partial class ExtractCreationProgressForm {
        private IContainer components;
        private DevExpress.XtraLayout.LayoutControl layoutControl;
        private SimpleButton buttonCancel;
        private LabelControl labelStatus;
        private LayoutControlGroup layoutControlGroup;
        private LayoutControlItem layoutItemStatus;

        private LayoutControlItem layoutItemCancel;
        ProgressBarControl progressBar;

        LayoutControlItem layoutItemProgressBar;
        private Timer timer;
        MarqueeProgressBarControl marqueeProgressBar;

        LayoutControlItem layoutItemMarquee;
        SimpleLabelItem layoutItemTimeElapsed;

        protected override void Dispose(bool disposing) {
            if (disposing && (this.components != null))
                this.components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            this.layoutControl = new DevExpress.XtraLayout.LayoutControl();
            this.marqueeProgressBar = new DevExpress.XtraEditors.MarqueeProgressBarControl();
            this.progressBar = new DevExpress.XtraEditors.ProgressBarControl();
            this.buttonCancel = new DevExpress.XtraEditors.SimpleButton();
            this.labelStatus = new DevExpress.XtraEditors.LabelControl();
            this.layoutControlGroup = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutItemProgressBar = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutItemStatus = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutItemCancel = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutItemMarquee = new DevExpress.XtraLayout.LayoutControlItem();
            this.timer = new System.Windows.Forms.Timer(this.components);
            this.layoutItemTimeElapsed = new DevExpress.XtraLayout.SimpleLabelItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl)).BeginInit();
            this.layoutControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.marqueeProgressBar.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.progressBar.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemProgressBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemStatus)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemCancel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemMarquee)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemTimeElapsed)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl
            // 
            this.layoutControl.BackColor = System.Drawing.Color.Transparent;
            this.layoutControl.Controls.Add(this.marqueeProgressBar);
            this.layoutControl.Controls.Add(this.progressBar);
            this.layoutControl.Controls.Add(this.buttonCancel);
            this.layoutControl.Controls.Add(this.labelStatus);
            this.layoutControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl.Location = new System.Drawing.Point(2, 2);
            this.layoutControl.Name = "layoutControl";
            this.layoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(683, 185, 929, 668);
            this.layoutControl.Root = this.layoutControlGroup;
            this.layoutControl.Size = new System.Drawing.Size(396, 156);
            this.layoutControl.TabIndex = 0;
            this.layoutControl.Text = "layoutControl1";
            // 
            // marqueeProgressBar
            // 
            this.marqueeProgressBar.EditValue = 0;
            this.marqueeProgressBar.Location = new System.Drawing.Point(234, 50);
            this.marqueeProgressBar.Name = "marqueeProgressBar";
            this.marqueeProgressBar.Size = new System.Drawing.Size(127, 18);
            this.marqueeProgressBar.StyleController = this.layoutControl;
            this.marqueeProgressBar.TabIndex = 10;
            // 
            // progressBar
            // 
            this.progressBar.Location = new System.Drawing.Point(35, 50);
            this.progressBar.Name = "progressBar";
            this.progressBar.Size = new System.Drawing.Size(149, 18);
            this.progressBar.StyleController = this.layoutControl;
            this.progressBar.TabIndex = 8;
            // 
            // buttonCancel
            // 
            this.buttonCancel.Location = new System.Drawing.Point(310, 115);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(74, 29);
            this.buttonCancel.StyleController = this.layoutControl;
            this.buttonCancel.TabIndex = 2;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // labelStatus
            // 
            this.labelStatus.Location = new System.Drawing.Point(35, 32);
            this.labelStatus.Name = "labelStatus";
            this.labelStatus.Size = new System.Drawing.Size(349, 14);
            this.labelStatus.StyleController = this.layoutControl;
            this.labelStatus.TabIndex = 4;
            this.labelStatus.Text = "Fetching data...";
            // 
            // layoutControlGroup
            // 
            this.layoutControlGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup.GroupBordersVisible = false;
            this.layoutControlGroup.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutItemProgressBar,
            this.layoutItemStatus,
            this.layoutItemCancel,
            this.layoutItemMarquee,
            this.layoutItemTimeElapsed});
            this.layoutControlGroup.Location = new System.Drawing.Point(0, 0);
            this.layoutControlGroup.Name = "Root";
            this.layoutControlGroup.Size = new System.Drawing.Size(396, 156);
            this.layoutControlGroup.TextVisible = false;
            // 
            // layoutItemProgressBar
            // 
            this.layoutItemProgressBar.Control = this.progressBar;
            this.layoutItemProgressBar.Location = new System.Drawing.Point(0, 38);
            this.layoutItemProgressBar.MinSize = new System.Drawing.Size(54, 25);
            this.layoutItemProgressBar.Name = "layoutItemProgressBar";
            this.layoutItemProgressBar.Padding = new DevExpress.XtraLayout.Utils.Padding(25, 25, 2, 5);
            this.layoutItemProgressBar.Size = new System.Drawing.Size(199, 25);
            this.layoutItemProgressBar.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutItemProgressBar.TextSize = new System.Drawing.Size(0, 0);
            this.layoutItemProgressBar.TextVisible = false;
            // 
            // layoutItemStatus
            // 
            this.layoutItemStatus.Control = this.labelStatus;
            this.layoutItemStatus.Location = new System.Drawing.Point(0, 0);
            this.layoutItemStatus.MinSize = new System.Drawing.Size(82, 35);
            this.layoutItemStatus.Name = "layoutItemStatus";
            this.layoutItemStatus.Padding = new DevExpress.XtraLayout.Utils.Padding(25, 2, 22, 2);
            this.layoutItemStatus.Size = new System.Drawing.Size(376, 38);
            this.layoutItemStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutItemStatus.TextSize = new System.Drawing.Size(0, 0);
            this.layoutItemStatus.TextVisible = false;
            // 
            // layoutItemCancel
            // 
            this.layoutItemCancel.Control = this.buttonCancel;
            this.layoutItemCancel.Location = new System.Drawing.Point(0, 80);
            this.layoutItemCancel.MinSize = new System.Drawing.Size(80, 26);
            this.layoutItemCancel.Name = "layoutItemCancel";
            this.layoutItemCancel.Padding = new DevExpress.XtraLayout.Utils.Padding(300, 2, 25, 2);
            this.layoutItemCancel.Size = new System.Drawing.Size(376, 56);
            this.layoutItemCancel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutItemCancel.TextSize = new System.Drawing.Size(0, 0);
            this.layoutItemCancel.TextVisible = false;
            // 
            // layoutItemMarquee
            // 
            this.layoutItemMarquee.Control = this.marqueeProgressBar;
            this.layoutItemMarquee.Location = new System.Drawing.Point(199, 38);
            this.layoutItemMarquee.Name = "layoutItemMarquee";
            this.layoutItemMarquee.Padding = new DevExpress.XtraLayout.Utils.Padding(25, 25, 2, 5);
            this.layoutItemMarquee.Size = new System.Drawing.Size(177, 25);
            this.layoutItemMarquee.TextSize = new System.Drawing.Size(0, 0);
            this.layoutItemMarquee.TextVisible = false;
            // 
            // timer
            // 
            this.timer.Interval = 1000;
            this.timer.Tick += new System.EventHandler(this.timer_Tick);
            // 
            // layoutItemTimeElapsed
            // 
            this.layoutItemTimeElapsed.AllowHotTrack = false;
            this.layoutItemTimeElapsed.AppearanceItemCaption.Options.UseTextOptions = true;
            this.layoutItemTimeElapsed.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.layoutItemTimeElapsed.Location = new System.Drawing.Point(0, 63);
            this.layoutItemTimeElapsed.Name = "layoutItemTimeElapsed";
            this.layoutItemTimeElapsed.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 25, 2, 2);
            this.layoutItemTimeElapsed.Size = new System.Drawing.Size(376, 17);
            this.layoutItemTimeElapsed.TextSize = new System.Drawing.Size(136, 13);
            // 
            // ExtractCreationProgressForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(400, 160);
            this.Controls.Add(this.layoutControl);
            this.Name = "ExtractCreationProgressForm";
            this.Padding = new System.Windows.Forms.Padding(2);
            this.Text = "ExtractCreationProgressForm";
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl)).EndInit();
            this.layoutControl.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.marqueeProgressBar.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.progressBar.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemProgressBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemStatus)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemCancel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemMarquee)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutItemTimeElapsed)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
