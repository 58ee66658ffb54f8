// Stand-in for DevExpress.XtraLayout: a panel that keeps the bounds the designer gives each control.
// An item shows or hides its control and shows its caption as a Label; a label item is a Label.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout.Utils {
	public partial struct Padding {
		public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
		public int Left, Right, Top, Bottom;
	}
	public enum LayoutVisibility { Always, Never }
}

namespace DevExpress.XtraLayout {
	public enum SizeConstraintsType { Default, SupportHorzAlignment, Custom }

	public partial class OptionsCustomizationForm {
		public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; }
	}

	public partial class LayoutControl : Panel, ISupportInitialize {
		LayoutControlGroup root;
		public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
		public LayoutControlGroup Root { get => root; set { root = value; value.Owner = this; } }
		public void BeginInit() { }
		public void EndInit() { }
	}

	public abstract partial class BaseLayoutItem : Component, ISupportInitialize {
		/// <summary>How far the designer's control bounds sit in from their items' bounds (the root group's margin).</summary>
		protected const int Indent = 10;
		internal LayoutControlGroup Parent;
		public string Name { get; set; }
		public virtual string Text { get; set; }
		public bool TextVisible { get; set; } = true;
		public Size TextSize { get; set; }
		public Point Location { get; set; }
		public Size Size { get; set; }
		public Size MinSize { get; set; }
		public SizeConstraintsType SizeConstraintsType { get; set; }
		public Utils.Padding Padding { get; set; }
		public bool AllowHotTrack { get; set; }
		public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
		public void BeginInit() { }
		public virtual void EndInit() { }
	}

	public partial class LayoutGroupItemCollection : List<BaseLayoutItem> {
		internal LayoutControlGroup Group;
		public void AddRange(BaseLayoutItem[] items) {
			foreach(BaseLayoutItem item in items) {
				item.Parent = Group;
				Add(item);
			}
		}
	}

	public partial class LayoutControlGroup : BaseLayoutItem {
		public LayoutControlGroup() { Items = new LayoutGroupItemCollection { Group = this }; }
		internal LayoutControl Owner;
		public LayoutGroupItemCollection Items { get; }
		public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
		public bool GroupBordersVisible { get; set; } = true;
	}

	/// <summary>Hosts a control: Visibility shows or hides it, a visible Text is a Label at its left.</summary>
	public partial class LayoutControlItem : BaseLayoutItem {
		LayoutVisibility visibility;
		Label caption;
		public Control Control { get; set; }
		public LayoutVisibility Visibility {
			get => visibility;
			set {
				visibility = value;
				if(Control != null) Control.Visible = value != LayoutVisibility.Never;
				if(caption != null) caption.Visible = value != LayoutVisibility.Never;
			}
		}
		public override void EndInit() {
			if(caption != null || !TextVisible || string.IsNullOrEmpty(Text) || Control?.Parent == null) return;
			caption = new Label { Text = Text, AutoSize = true, Location = new Point(Control.Left - TextSize.Width - 6, Control.Top + 3) };
			Control.Parent.Controls.Add(caption);
		}
	}

	/// <summary>A caption alone: a Label placed on the item's bounds inside the layout control.</summary>
	public partial class SimpleLabelItem : BaseLayoutItem {
		readonly Label label = new Label { AutoSize = false };
		public override string Text { get => label.Text; set => label.Text = value; }
		public override void EndInit() {
			label.Bounds = new Rectangle(Location.X + Indent + Padding.Left, Location.Y + Indent + Padding.Top,
				Size.Width - Padding.Left - Padding.Right, Size.Height - Padding.Top - Padding.Bottom);
			if(AppearanceItemCaption.TextOptions.HAlignment == HorzAlignment.Far) label.TextAlign = ContentAlignment.MiddleRight;
			Parent?.Owner?.Controls.Add(label);
		}
	}

	public partial class EmptySpaceItem : BaseLayoutItem { }
}
