// Stand-in for the DevExpress.XtraEditors members the dashboard designer's pages use on top of the shared
// editors (a button editor's push buttons, check edits grouped as radio buttons, initializable panels) and
// for DevExpress.DXToolboxItemAttribute.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;

namespace DevExpress {
	public partial class DXToolboxItemAttribute : ToolboxItemAttribute {
		public DXToolboxItemAttribute(bool defaultType) : base(defaultType) { }
	}
}

namespace DevExpress.XtraEditors.Controls {
	public enum CheckStyles { Standard, Style1, Style2, Style3, Style4, Style5, Style6, Style7 }

	public partial class ButtonPressedEventArgs : EventArgs {
		public ButtonPressedEventArgs(EditorButton button) { Button = button; }
		public EditorButton Button { get; }
	}
	public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);
}

namespace DevExpress.XtraEditors {
	/// <summary>Each of Properties.Buttons is a "..." push button at the text box's right edge that raises ButtonClick.</summary>
	public partial class ButtonEdit {
		public event ButtonPressedEventHandler ButtonClick;
		protected override void OnCreateControl() {
			base.OnCreateControl();
			foreach(EditorButton button in Properties.Buttons) {
				var push = new Button { Text = "...", Width = 22, Dock = DockStyle.Right, Cursor = Cursors.Default };
				push.Click += (s, e) => ButtonClick?.Invoke(this, new ButtonPressedEventArgs(button));
				Controls.Add(push);
			}
		}
	}

	public partial class ComboBoxEdit { public object StyleController { get; set; } }
	public partial class ProgressBarControl { public object StyleController { get; set; } }
	public partial class MarqueeProgressBarControl { public object StyleController { get; set; } }

	public partial class PanelControl : ISupportInitialize {
		public void BeginInit() { }
		public void EndInit() { }
	}
}

namespace DevExpress.XtraEditors.Repository {
	public partial class RepositoryItemCheckEdit {
		int radioGroupIndex = -1;
		public CheckStyles CheckStyle { get; set; }
		public bool AutoWidth { get => OwnerEdit?.AutoSize ?? false; set { if(OwnerEdit != null) OwnerEdit.AutoSize = value; } }
		/// <summary>
		/// Check edits of one parent that share a group index (0 or more) act as radio buttons: a click checks the
		/// edit, and checking it unchecks the others.
		/// </summary>
		public int RadioGroupIndex {
			get => radioGroupIndex;
			set {
				bool join = radioGroupIndex < 0 && value >= 0;
				radioGroupIndex = value;
				if(!join || !(OwnerEdit is CheckEdit edit)) return;
				edit.AutoCheck = false;
				edit.Click += (s, e) => edit.Checked = true;
				edit.CheckedChanged += (s, e) => {
					if(!edit.Checked || radioGroupIndex < 0 || edit.Parent == null) return;
					foreach(Control other in edit.Parent.Controls)
						if(other != edit && other is CheckEdit check && check.Properties.RadioGroupIndex == radioGroupIndex)
							check.Checked = false;
				};
			}
		}
	}
}
