/*
 * Shows a wizard page where the user either builds a data extract from an existing data source,
 * picking a source and a member from drop-down lists, or loads an extract from a .dat file. The
 * two check edits share radio group 0, so checking one clears the other. A switch between them
 * re-enables the matching controls and raises Changed. Choices in the drop-downs are passed on as
 * SelectedDataSourceChanged and SelectedDataMemberChanged. The caller fills DataSourceNames and
 * DataMembers, and an empty source list forces file mode.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.DataAccess;
using DevExpress.DataAccess.ObjectBinding;
using DevExpress.DataAccess.Sql;
using DevExpress.DashboardWin.Localization;
using DevExpress.DashboardCommon.DataSourceWizard;
using DevExpress.DataAccess.UI.Native.Wizard;
using DevExpress.DataAccess.UI.Native.DataSourceWizard;
using DevExpress.DataAccess.DataSourceWizard.Native;
using DevExpress.DataAccess.UI.Wizard.Views;
using DevExpress.XtraEditors;

namespace DevExpress.DashboardWin.DataSourceWizard {
	public class CreateExtractDataSourcePageView : WizardViewBase, ICreateExtractDataSourcePageView {
		/// <summary>
		/// Filter for the open dialog, set again before each showing, so only .dat files are
		/// listed.
		/// </summary>
		public const string ExtractFileMask = "Dashboard data file| *.dat";
		public event EventHandler SelectedDataSourceChanged;
		public event EventHandler SelectedDataMemberChanged;
		public event EventHandler Changed;
		public override string HeaderDescription { get { return DashboardWinLocalizer.GetString(DashboardWinStringId.CreateExtractDataSourceHeaderDescription); } }
		/// <summary>
		/// checkEditCheckedChanged also writes this Enabled flag, so a later mode switch overrides
		/// whatever is set here.
		/// </summary>
		public bool DataMemberEnabled {
			get { return comboBoxChooseDataMember.Enabled; }
			set {
				comboBoxChooseDataMember.Enabled = value;
			}
		}
		/// <summary>
		/// The getter builds a new array from the combo items. The setter replaces the items. Null
		/// leaves the list empty and the mode unchanged. An empty array disables the
		/// existing-source option and checks the file option. The radio group then unchecks the
		/// other option, and checkEditCheckedChanged enables the file name box.
		/// </summary>
		public string[] DataSourceNames {
			get { return comboBoxChooseDataSource.Properties.Items.Cast<string>().ToArray(); }
			set {
				comboBoxChooseDataSource.Properties.Items.Clear();
				if(value != null) {
					comboBoxChooseDataSource.Properties.Items.AddRange(value);
					if(value.Length == 0) {
						checkEditExistingDataSource.Enabled = false;
						checkEditCreateFromFile.Checked = true;
					}
				}
			}
		}
		/// <summary>
		/// When the index actually changes, the combo's handler raises SelectedDataSourceChanged.
		/// </summary>
		public int SelectedDataSourceIndex {
			get { return comboBoxChooseDataSource.SelectedIndex; }
			set {
				comboBoxChooseDataSource.SelectedIndex = value;
			}
		}
		public string[] DataMembers {
			get { return comboBoxChooseDataMember.Properties.Items.Cast<string>().ToArray(); }
			set {
				comboBoxChooseDataMember.Properties.Items.Clear();
				// Null leaves the member list empty.
				if(value != null) {
					comboBoxChooseDataMember.Properties.Items.AddRange(value);
				}
			}
		}
		public string DataMember {
			// Returns null when no item is selected.
			get { return (string)comboBoxChooseDataMember.SelectedItem; }
			set {
				comboBoxChooseDataMember.SelectedItem = value;
			}
		}
		public ExtractCreationMode ExtractCreationMode {
			get { return GetExtractCreationMode(); }
			// Checking one edit lets the radio group clear the other, so the mode is never left
			// half set.
			set {
				if(value == ExtractCreationMode.File)
					checkEditCreateFromFile.Checked = true;
				else
					checkEditExistingDataSource.Checked = true;
			}
		}
		public string FileName {
			get { return textEditFileName.Text; }
			set {
				if(textEditFileName.Text != value) {
					textEditFileName.Text = value;
				}
				// Raised even when the text is unchanged, so listeners re-check the page every
				// time a value is assigned.
				RaiseChanged();
			}
		}
		protected CheckEdit CheckEditCreateFromFile { get { return checkEditCreateFromFile; } }
		protected CheckEdit CheckEditExistingDataSource { get { return checkEditExistingDataSource; } }
		protected TextEdit TextEditFileName { get { return textEditFileName; } }
		public CreateExtractDataSourcePageView() {
			InitializeComponent();
		}
		/// <summary>
		/// The mode follows only the file check edit: unchecked means DataSource.
		/// </summary>
		protected virtual ExtractCreationMode GetExtractCreationMode() {
			if(!checkEditCreateFromFile.Checked)
				return ExtractCreationMode.DataSource;
			else
				return ExtractCreationMode.File;
		}
		void textEditFileName_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e) {
			OnTextEditFileNameButtonClick();
		}
		/// <summary>
		/// Wired only to the existing-source edit, but the radio grouping makes it fire on every
		/// switch. For example, choosing the file option unchecks the existing-source edit. That
		/// disables the label and both combos, enables the file box and raises Changed.
		/// </summary>
		void checkEditCheckedChanged(object sender, EventArgs e) {
			labelNotifyText.Enabled = comboBoxChooseDataSource.Enabled = comboBoxChooseDataMember.Enabled = checkEditExistingDataSource.Checked;
			textEditFileName.Enabled = !checkEditExistingDataSource.Checked;
			RaiseChanged();
		}
		void RaiseChanged() {
			if(Changed != null)
				Changed(this, EventArgs.Empty);
		}
		protected virtual void OnTextEditFileNameButtonClick() {
			openDialog.Filter = ExtractFileMask;
			if(openDialog.ShowDialog() == DialogResult.OK) {
				// A cancelled dialog leaves the file name as it was; a picked file is assigned
				// through FileName, which raises Changed.
				FileName = openDialog.FileName;
			}
		}
		private void comboBoxChooseDataSource_SelectedIndexChanged(object sender, EventArgs e) {
			if(SelectedDataSourceChanged != null)
				SelectedDataSourceChanged(this, EventArgs.Empty);
		}
		/// <summary>
		/// Hooked to the combo's SelectedIndexChanged event.
		/// </summary>
		void comboBoxChooseDataMember_SelectedValueChanged(object sender, EventArgs e) {
			if(SelectedDataMemberChanged != null)
				SelectedDataMemberChanged(this, EventArgs.Empty);
		}
		#region Dispose
		/// <summary>
		/// components holds designer-made components; the child controls are released by the base
		/// class.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		#endregion

		#region Component Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.checkEditExistingDataSource = new DevExpress.XtraEditors.CheckEdit();
			this.layouttemCreateFromExistingDataSource = new DevExpress.XtraLayout.LayoutControlItem();
			this.checkEditCreateFromFile = new DevExpress.XtraEditors.CheckEdit();
			this.layoutItemCreateFromFile = new DevExpress.XtraLayout.LayoutControlItem();
			this.layoutItemFileName = new DevExpress.XtraLayout.LayoutControlItem();
			this.textEditFileName = new DevExpress.XtraEditors.ButtonEdit();
			this.openDialog = new System.Windows.Forms.OpenFileDialog();
			this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
			this.labelNotifyText = new DevExpress.XtraEditors.LabelControl();
			this.layoutItemNotifyText = new DevExpress.XtraLayout.LayoutControlItem();
			this.comboBoxChooseDataSource = new DevExpress.XtraEditors.ComboBoxEdit();
			this.layoutItemChooseDataSource = new DevExpress.XtraLayout.LayoutControlItem();
			this.comboBoxChooseDataMember = new DevExpress.XtraEditors.ComboBoxEdit();
			this.layoutItemChooseDataMember = new DevExpress.XtraLayout.LayoutControlItem();
			((System.ComponentModel.ISupportInitialize)(this.layoutControlBase)).BeginInit();
			this.layoutControlBase.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.layoutGroupBase)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemFinishButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemNextButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemHeaderLabel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemSeparatorTop)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemPreviousButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.panelBaseContent)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemBaseContentPanel)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemAdditionalButtons)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.panelAdditionalButtons)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.checkEditExistingDataSource.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layouttemCreateFromExistingDataSource)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.checkEditCreateFromFile.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemCreateFromFile)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemFileName)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditFileName.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemNotifyText)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.comboBoxChooseDataSource.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemChooseDataSource)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.comboBoxChooseDataMember.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemChooseDataMember)).BeginInit();
			this.SuspendLayout();
			// 
			// layoutControlBase
			// 
			this.layoutControlBase.Controls.Add(this.comboBoxChooseDataMember);
			this.layoutControlBase.Controls.Add(this.comboBoxChooseDataSource);
			this.layoutControlBase.Controls.Add(this.labelNotifyText);
			this.layoutControlBase.Controls.Add(this.checkEditCreateFromFile);
			this.layoutControlBase.Controls.Add(this.checkEditExistingDataSource);
			this.layoutControlBase.Controls.Add(this.textEditFileName);
			this.layoutControlBase.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(864, 200, 749, 738);
			this.layoutControlBase.Controls.SetChildIndex(this.textEditFileName, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.buttonFinish, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.buttonNext, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.buttonPrevious, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.panelBaseContent, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.labelHeader, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.separatorTop, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.panelAdditionalButtons, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.checkEditExistingDataSource, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.checkEditCreateFromFile, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.labelNotifyText, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.comboBoxChooseDataSource, 0);
			this.layoutControlBase.Controls.SetChildIndex(this.comboBoxChooseDataMember, 0);
			// 
			// layoutGroupBase
			// 
			this.layoutGroupBase.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layouttemCreateFromExistingDataSource,
            this.layoutItemCreateFromFile,
            this.layoutItemFileName,
            this.emptySpaceItem1,
            this.layoutItemNotifyText,
            this.layoutItemChooseDataSource,
            this.layoutItemChooseDataMember});
			// 
			// panelBaseContent
			// 
			this.panelBaseContent.Location = new System.Drawing.Point(2, 246);
			this.panelBaseContent.Size = new System.Drawing.Size(606, 143);
			// 
			// layoutItemBaseContentPanel
			// 
			this.layoutItemBaseContentPanel.Location = new System.Drawing.Point(0, 234);
			this.layoutItemBaseContentPanel.Size = new System.Drawing.Size(610, 143);
			// 
			// checkEditExistingDataSource
			// 
			this.checkEditExistingDataSource.EditValue = true;
			this.checkEditExistingDataSource.Location = new System.Drawing.Point(80, 93);
			this.checkEditExistingDataSource.Name = "checkEditExistingDataSource";
			this.checkEditExistingDataSource.Properties.Caption = "Create a new data extract from the existing data source";
			this.checkEditExistingDataSource.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(((((((DevExpress.XtraEditors.Controls.CheckStyles.Style1 | DevExpress.XtraEditors.Controls.CheckStyles.Style2) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style3) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style4) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style5) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style6) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style7)));
			this.checkEditExistingDataSource.Properties.RadioGroupIndex = 0;
			this.checkEditExistingDataSource.Size = new System.Drawing.Size(528, 19);
			this.checkEditExistingDataSource.StyleController = this.layoutControlBase;
			this.checkEditExistingDataSource.TabIndex = 7;
			this.checkEditExistingDataSource.CheckedChanged += new System.EventHandler(this.checkEditCheckedChanged);
			// 
			// layouttemCreateFromExistingDataSource
			// 
			this.layouttemCreateFromExistingDataSource.Control = this.checkEditExistingDataSource;
			this.layouttemCreateFromExistingDataSource.Location = new System.Drawing.Point(0, 79);
			this.layouttemCreateFromExistingDataSource.Name = "layouttemCreateFromExistingDataSource";
			this.layouttemCreateFromExistingDataSource.Padding = new DevExpress.XtraLayout.Utils.Padding(80, 2, 2, 2);
			this.layouttemCreateFromExistingDataSource.Size = new System.Drawing.Size(610, 23);
			this.layouttemCreateFromExistingDataSource.TextSize = new System.Drawing.Size(0, 0);
			this.layouttemCreateFromExistingDataSource.TextVisible = false;
			// 
			// checkEditCreateFromFile
			// 
			this.checkEditCreateFromFile.Location = new System.Drawing.Point(80, 201);
			this.checkEditCreateFromFile.Name = "checkEditCreateFromFile";
			this.checkEditCreateFromFile.Properties.AutoWidth = true;
			this.checkEditCreateFromFile.Properties.Caption = "Load an existing data extract from a file";
			this.checkEditCreateFromFile.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(((((((DevExpress.XtraEditors.Controls.CheckStyles.Style1 | DevExpress.XtraEditors.Controls.CheckStyles.Style2) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style3) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style4) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style5) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style6) 
            | DevExpress.XtraEditors.Controls.CheckStyles.Style7)));
			this.checkEditCreateFromFile.Properties.RadioGroupIndex = 0;
			this.checkEditCreateFromFile.Size = new System.Drawing.Size(214, 19);
			this.checkEditCreateFromFile.StyleController = this.layoutControlBase;
			this.checkEditCreateFromFile.TabIndex = 14;
			this.checkEditCreateFromFile.TabStop = false;
			// 
			// layoutItemCreateFromFile
			// 
			this.layoutItemCreateFromFile.Control = this.checkEditCreateFromFile;
			this.layoutItemCreateFromFile.Location = new System.Drawing.Point(0, 167);
			this.layoutItemCreateFromFile.Name = "layoutItemCreateFromFile";
			this.layoutItemCreateFromFile.Padding = new DevExpress.XtraLayout.Utils.Padding(80, 2, 22, 2);
			this.layoutItemCreateFromFile.Size = new System.Drawing.Size(610, 43);
			this.layoutItemCreateFromFile.TextSize = new System.Drawing.Size(0, 0);
			this.layoutItemCreateFromFile.TextVisible = false;
			// 
			// layoutItemFileName
			// 
			this.layoutItemFileName.Control = this.textEditFileName;
			this.layoutItemFileName.Location = new System.Drawing.Point(0, 210);
			this.layoutItemFileName.Name = "layoutItemFileName";
			this.layoutItemFileName.Padding = new DevExpress.XtraLayout.Utils.Padding(120, 80, 2, 2);
			this.layoutItemFileName.Size = new System.Drawing.Size(610, 24);
			this.layoutItemFileName.Text = "File Name:";
			this.layoutItemFileName.TextSize = new System.Drawing.Size(68, 13);
			// 
			// textEditFileName
			// 
			this.textEditFileName.Enabled = false;
			this.textEditFileName.Location = new System.Drawing.Point(192, 224);
			this.textEditFileName.Name = "textEditFileName";
			this.textEditFileName.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
			this.textEditFileName.Size = new System.Drawing.Size(338, 20);
			this.textEditFileName.StyleController = this.layoutControlBase;
			this.textEditFileName.TabIndex = 15;
			this.textEditFileName.ButtonClick += new DevExpress.XtraEditors.Controls.ButtonPressedEventHandler(this.textEditFileName_ButtonClick);
			// 
			// emptySpaceItem1
			// 
			this.emptySpaceItem1.AllowHotTrack = false;
			this.emptySpaceItem1.Location = new System.Drawing.Point(0, 40);
			this.emptySpaceItem1.Name = "emptySpaceItem1";
			this.emptySpaceItem1.Size = new System.Drawing.Size(610, 39);
			this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
			// 
			// labelNotifyText
			// 
			this.labelNotifyText.Location = new System.Drawing.Point(120, 116);
			this.labelNotifyText.Name = "labelNotifyText";
			this.labelNotifyText.Size = new System.Drawing.Size(370, 13);
			this.labelNotifyText.StyleController = this.layoutControlBase;
			this.labelNotifyText.TabIndex = 16;
			this.labelNotifyText.Text = "Note that the data source copy will be stored along with the created extract.";
			// 
			// layoutItemNotifyText
			// 
			this.layoutItemNotifyText.Control = this.labelNotifyText;
			this.layoutItemNotifyText.Location = new System.Drawing.Point(0, 102);
			this.layoutItemNotifyText.Name = "layoutItemNotifyText";
			this.layoutItemNotifyText.Padding = new DevExpress.XtraLayout.Utils.Padding(120, 2, 2, 2);
			this.layoutItemNotifyText.Size = new System.Drawing.Size(610, 17);
			this.layoutItemNotifyText.TextSize = new System.Drawing.Size(0, 0);
			this.layoutItemNotifyText.TextVisible = false;
			// 
			// comboBoxChooseDataSource
			// 
			this.comboBoxChooseDataSource.Location = new System.Drawing.Point(192, 133);
			this.comboBoxChooseDataSource.Name = "comboBoxChooseDataSource";
			this.comboBoxChooseDataSource.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
			this.comboBoxChooseDataSource.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.comboBoxChooseDataSource.Size = new System.Drawing.Size(338, 20);
			this.comboBoxChooseDataSource.StyleController = this.layoutControlBase;
			this.comboBoxChooseDataSource.TabIndex = 17;
			this.comboBoxChooseDataSource.SelectedIndexChanged += new System.EventHandler(this.comboBoxChooseDataSource_SelectedIndexChanged);
			// 
			// layoutItemChooseDataSource
			// 
			this.layoutItemChooseDataSource.Control = this.comboBoxChooseDataSource;
			this.layoutItemChooseDataSource.Location = new System.Drawing.Point(0, 119);
			this.layoutItemChooseDataSource.Name = "layoutItemChooseDataSource";
			this.layoutItemChooseDataSource.Padding = new DevExpress.XtraLayout.Utils.Padding(120, 80, 2, 2);
			this.layoutItemChooseDataSource.Size = new System.Drawing.Size(610, 24);
			this.layoutItemChooseDataSource.Text = "Data Source:";
			this.layoutItemChooseDataSource.TextSize = new System.Drawing.Size(68, 13);
			// 
			// comboBoxChooseDataMember
			// 
			this.comboBoxChooseDataMember.Location = new System.Drawing.Point(192, 157);
			this.comboBoxChooseDataMember.Name = "comboBoxChooseDataMember";
			this.comboBoxChooseDataMember.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
			this.comboBoxChooseDataMember.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
			this.comboBoxChooseDataMember.Size = new System.Drawing.Size(338, 20);
			this.comboBoxChooseDataMember.StyleController = this.layoutControlBase;
			this.comboBoxChooseDataMember.TabIndex = 18;
			this.comboBoxChooseDataMember.SelectedIndexChanged += new System.EventHandler(this.comboBoxChooseDataMember_SelectedValueChanged);
			// 
			// layoutItemChooseDataMember
			// 
			this.layoutItemChooseDataMember.Control = this.comboBoxChooseDataMember;
			this.layoutItemChooseDataMember.Location = new System.Drawing.Point(0, 143);
			this.layoutItemChooseDataMember.Name = "layoutItemChooseDataMember";
			this.layoutItemChooseDataMember.Padding = new DevExpress.XtraLayout.Utils.Padding(120, 80, 2, 2);
			this.layoutItemChooseDataMember.Size = new System.Drawing.Size(610, 24);
			this.layoutItemChooseDataMember.Text = "Data Member:";
			this.layoutItemChooseDataMember.TextSize = new System.Drawing.Size(68, 13);
			// 
			// CreateExtractDataSourcePageView
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Name = "CreateExtractDataSourcePageView";
			((System.ComponentModel.ISupportInitialize)(this.layoutControlBase)).EndInit();
			this.layoutControlBase.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.layoutGroupBase)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemFinishButton)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemNextButton)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemHeaderLabel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemSeparatorTop)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemPreviousButton)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.panelBaseContent)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemBaseContentPanel)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemAdditionalButtons)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.panelAdditionalButtons)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.checkEditExistingDataSource.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layouttemCreateFromExistingDataSource)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.checkEditCreateFromFile.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemCreateFromFile)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemFileName)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.textEditFileName.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemNotifyText)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.comboBoxChooseDataSource.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemChooseDataSource)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.comboBoxChooseDataMember.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.layoutItemChooseDataMember)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
		/// <summary>
		/// Created once and reused by every browse click.
		/// </summary>
		OpenFileDialog openDialog;
		DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
		DevExpress.XtraEditors.LabelControl labelNotifyText;
		DevExpress.XtraLayout.LayoutControlItem layouttemCreateFromExistingDataSource;
		DevExpress.XtraEditors.ComboBoxEdit comboBoxChooseDataSource;
		DevExpress.XtraLayout.LayoutControlItem layoutItemCreateFromFile, layoutItemChooseDataMember;
		DevExpress.XtraEditors.CheckEdit checkEditExistingDataSource;
		DevExpress.XtraEditors.CheckEdit checkEditCreateFromFile;
		DevExpress.XtraEditors.ButtonEdit textEditFileName;
		DevExpress.XtraLayout.LayoutControlItem layoutItemFileName, layoutItemNotifyText, layoutItemChooseDataSource;
		DevExpress.XtraEditors.ComboBoxEdit comboBoxChooseDataMember;
		/// <summary>
		/// InitializeComponent never assigns this, so Dispose's null check skips it.
		/// </summary>
		IContainer components = null;
	}
}
