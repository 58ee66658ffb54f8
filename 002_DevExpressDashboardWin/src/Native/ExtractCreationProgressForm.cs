/*
 * Shows the progress of building a file extract in a wait form, driven by commands sent through
 * ProcessCommand. A SetCanceler command supplies the object that the Cancel button calls,
 * SetBounds centers the form over a given rectangle, and StartTimer stores the extract parameters
 * and starts a timer. Each tick then polls the parameters' ProgressInfo. While importing, it shows
 * a marquee with a row count; while sorting or writing, it shows a determinate bar. The elapsed
 * time is shown throughout.
 */
#region Using Directives

using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.DashboardCommon.DataProcessing;
using DevExpress.DashboardCommon.Native;
using DevExpress.DataAccess.Wizard.Services;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;
using DevExpress.XtraLayout.Utils;
using DevExpress.XtraWaitForm;

#endregion

namespace DevExpress.DashboardWin.Native {
    public partial class ExtractCreationProgressForm : WaitForm {
        /// <summary>
        /// Set by StartTimer; the elapsed-time caption is measured from it.
        /// </summary>
        DateTime startTime;
        FileExtractPreprocessingParameters extractCreationParameters;
        /// <summary>
        /// Null keeps the Cancel button disabled, and its click then does nothing.
        /// </summary>
        ISupportCancel canceler;

        public ExtractCreationProgressForm() {
            InitializeComponent();
        }

        public override void SetCaption(string caption) {
            base.SetCaption(caption);
        }

        public override void SetDescription(string description) {
            base.SetDescription(description);
        }

        public override void ProcessCommand(Enum cmd, object arg) {
            base.ProcessCommand(cmd, arg);
            // The unboxing cast requires cmd to be an ExtractCreationFormCommand; other values of
            // that enum fall through unhandled.
            switch ((ExtractCreationFormCommand)cmd) {
                case ExtractCreationFormCommand.SetCanceler:
                    canceler = (ISupportCancel)arg;
                    buttonCancel.Enabled = canceler != null;
                    break;
                case ExtractCreationFormCommand.SetBounds:
                    Rectangle bounds = (Rectangle)arg;
                    // Integer centering: bounds at 100,100 sized 800x600 and a 400x160 form give a
                    // location of 300,320.
                    Location = new Point(bounds.Left + (bounds.Width - Width) / 2, bounds.Top + (bounds.Height - Height) / 2);
                    break;
                case ExtractCreationFormCommand.StartTimer:
                    extractCreationParameters = (FileExtractPreprocessingParameters)arg;
                    StartTimer();
                    break;
            }
        }

        void StartTimer() {
            startTime = DateTime.Now;
            // Replaces the designer's 1000 ms interval, so progress is polled about three times a
            // second.
            timer.Interval = 300;
            timer.Start();
        }

        private void buttonCancel_Click(object sender, EventArgs e) {
            if (canceler != null) {
                canceler.Cancel();
                Close();
            }            
        }

        void timer_Tick(object sender, EventArgs e) {
            // hh is the hours component, so whole days are not shown and the count restarts after
            // 24 hours.
            layoutItemTimeElapsed.Text = string.Format("Time elapsed {0}", (DateTime.Now - startTime).ToString(@"hh\:mm\:ss"));
            // A null StartTimer argument leaves only the elapsed time updating.
            if (extractCreationParameters != null) {
                switch (extractCreationParameters.ProgressInfo.CurrentStep) {
                    case PreprocessingStep.Import:
                        // The import total is not used here, so a marquee and a running row count
                        // replace the determinate bar.
                        layoutItemProgressBar.Visibility = LayoutVisibility.Never;
                        layoutItemMarquee.Visibility = LayoutVisibility.Always;
                        labelStatus.Text = string.Format("{0} row(s) fetched", extractCreationParameters.ProgressInfo.CurrentPosition);
                        break;
                    case PreprocessingStep.Sort:
                        layoutItemMarquee.Visibility = LayoutVisibility.Never;
                        layoutItemProgressBar.Visibility = LayoutVisibility.Always;
                        labelStatus.Text = "Sorting";
                        progressBar.Position = extractCreationParameters.ProgressInfo.CurrentPosition;
                        progressBar.Properties.Maximum = extractCreationParameters.ProgressInfo.MaxPosition;
                        break;
                    case PreprocessingStep.WritingData:
                        layoutItemMarquee.Visibility = LayoutVisibility.Never;
                        layoutItemProgressBar.Visibility = LayoutVisibility.Always;
                        labelStatus.Text = "Writing extract data";
                        progressBar.Position = extractCreationParameters.ProgressInfo.CurrentPosition;
                        progressBar.Properties.Maximum = extractCreationParameters.ProgressInfo.MaxPosition;
                        break;
                }
            }
        }
    }
}
