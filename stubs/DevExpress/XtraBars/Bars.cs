// Stand-in for DevExpress.XtraBars: bar items (buttons, static captions, check items, sub menus)
// and their links. Each link is shown as a Windows Forms ToolStrip item; clicking it raises the
// item's ItemClick, and caption, visibility, enabled, checked state and colours follow the item.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarItemVisibility { Always, Never }
    public enum BarItemLinkAlignment { Default, Right }
    public enum BarButtonStyle { Default, DropDown }
    public enum CheckBoxVisibility { None, BeforeText }
    public enum BarLinkUserDefines { None, PaintStyle }
    public enum BarItemPaintStyle { Standard }

    /// <summary>A collection that tells its owner when an element is added or the contents change.</summary>
    public partial class NotifyingCollection<T> : Collection<T>
    {
        internal Action<T> Added;
        internal Action Changed;
        public void AddRange(IEnumerable<T> items) { foreach (var item in items) Add(item); }
        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Added?.Invoke(item); Changed?.Invoke(); }
        protected override void SetItem(int index, T item) { base.SetItem(index, item); Added?.Invoke(item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
    }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public partial class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }

    public partial class BarItemAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
    }

    /// <summary>One place where an item is shown (a ribbon group, the status bar, a sub menu).</summary>
    public partial class BarItemLink
    {
        public BarItemLink(BarItem item) { Item = item; }
        public BarItem Item { get; }
        public void PerformClick() => Item.OnClick(this);
    }

    public partial class BarItemLinkCollection : NotifyingCollection<BarItemLink>
    {
        public BarItemLink Add(BarItem item) { var link = new BarItemLink(item); Add(link); return link; }
    }

    public partial class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) : this(item) { PaintStyle = paintStyle; }
        public BarItem Item { get; }
        public BarItemPaintStyle PaintStyle { get; }
    }

    /// <summary>A command. Its links are shown as ToolStrip items (the views) that it keeps up to date.</summary>
    public partial class BarItem : Component
    {
        readonly List<ToolStripItem> views = new List<ToolStripItem>();
        string caption;
        bool enabled = true;
        BarItemVisibility visibility;
        Image glyph, largeGlyph;

        public BarItem() { ItemAppearance.Normal.Changed += (s, e) => UpdateViews(); }
        public string Name { get; set; }
        public int Id { get; set; }
        public string Description { get; set; }
        public string Hint { get; set; }
        public Guid CategoryGuid { get; set; }
        public RibbonItemStyles RibbonStyle { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public BarItemAppearances ItemAppearance { get; } = new BarItemAppearances();
        public string Caption { get => caption; set { caption = value; UpdateViews(); } }
        public bool Enabled { get => enabled; set { enabled = value; UpdateViews(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; UpdateViews(); } }
        public Image Glyph { get => glyph; set { glyph = value; UpdateViews(); } }
        public Image LargeGlyph { get => largeGlyph; set { largeGlyph = value; UpdateViews(); } }

        public event ItemClickEventHandler ItemClick;

        /// <summary>Acts as a click on the item by the user.</summary>
        public void PerformClick() => OnClick(null);

        internal virtual void OnClick(BarItemLink link)
        {
            if (enabled) ItemClick?.Invoke(this, new ItemClickEventArgs(this, link));
        }

        /// <summary>Makes the ToolStrip item that shows a link: a menu entry inside drop-downs, a button or label elsewhere.</summary>
        internal ToolStripItem CreateView(BarItemLink link, bool inMenu)
        {
            var view = NewView(inMenu);
            view.Tag = link;
            view.Click += (s, e) => OnClick(link);
            views.Add(view);
            UpdateView(view);
            return view;
        }

        protected virtual ToolStripItem NewView(bool inMenu) => inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();

        internal void UpdateViews() { foreach (var view in views) UpdateView(view); }

        protected virtual void UpdateView(ToolStripItem view)
        {
            view.Text = Caption;
            view.ToolTipText = Hint;
            view.Image = glyph ?? largeGlyph;
            view.Enabled = enabled;
            view.Available = visibility != BarItemVisibility.Never;
            var look = ItemAppearance.Normal;
            if (look.Font != null) view.Font = look.Font;
            if (!look.ForeColor.IsEmpty) view.ForeColor = look.ForeColor;
            if (!look.BackColor.IsEmpty) view.BackColor = look.BackColor;
        }

        /// <summary>Shows the links in a ToolStrip item list, releasing the views that were there before.</summary>
        internal static void ShowLinks(ToolStripItemCollection target, IEnumerable<BarItemLink> links, bool inMenu)
        {
            Release(target);
            target.Clear();
            foreach (var link in links) target.Add(link.Item.CreateView(link, inMenu));
        }

        internal static void Release(ToolStripItemCollection shown)
        {
            foreach (ToolStripItem view in shown)
            {
                if (view.Tag is BarItemLink link) link.Item.views.Remove(view);
                if (view is ToolStripDropDownItem dropDown) Release(dropDown.DropDownItems);
            }
        }
    }

    public partial class BarButtonItem : BarItem
    {
        public BarButtonStyle ButtonStyle { get; set; }
        public bool ActAsDropDown { get; set; }
        public object DropDownControl { get; set; }
    }

    /// <summary>A caption on a bar, e.g. the status bar's user, server and connection state.</summary>
    public partial class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
        protected override ToolStripItem NewView(bool inMenu) => inMenu ? base.NewView(true) : new ToolStripStatusLabel();
    }

    /// <summary>A button that toggles Checked on each click and raises CheckedChanged when it changes.</summary>
    public partial class BarCheckItem : BarItem
    {
        bool isChecked;
        public CheckBoxVisibility CheckBoxVisibility { get; set; }
        public event ItemClickEventHandler CheckedChanged;
        public bool Checked
        {
            get => isChecked;
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                UpdateViews();
                CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, null));
            }
        }

        internal override void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            Checked = !Checked;
            base.OnClick(link);
        }

        protected override void UpdateView(ToolStripItem view)
        {
            base.UpdateView(view);
            if (view is ToolStripButton button) button.Checked = isChecked;
            if (view is ToolStripMenuItem menuItem) menuItem.Checked = isChecked;
        }
    }

    public partial class BarToggleSwitchItem : BarCheckItem { }
    public partial class BarListItem : BarItem { }
    public partial class BarLinkContainerItem : BarItem { }

    /// <summary>A drop-down whose entries are the items of LinksPersistInfo.</summary>
    public partial class BarSubItem : BarItem
    {
        public List<LinkPersistInfo> LinksPersistInfo { get; } = new List<LinkPersistInfo>();

        protected override ToolStripItem NewView(bool inMenu)
        {
            ToolStripDropDownItem view = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            foreach (var info in LinksPersistInfo)
            {
                var link = new BarItemLink(info.Item);
                view.DropDownItems.Add(info.Item.CreateView(link, true));
            }
            return view;
        }
    }

    /// <summary>An editor on a bar; shows its EditValue as text.</summary>
    public partial class BarEditItem : BarItem
    {
        object editValue;
        public RepositoryItem Edit { get; set; }
        public object EditValue { get => editValue; set { editValue = value; UpdateViews(); } }
        protected override void UpdateView(ToolStripItem view)
        {
            base.UpdateView(view);
            if (editValue != null) view.Text = Caption + " " + editValue;
        }
    }

    /// <summary>Menu of workspaces: capture the current layout under a new name, or apply a saved one.</summary>
    public partial class BarWorkspaceMenuItem : BarItem
    {
        public WorkspaceManager WorkspaceManager { get; set; }

        protected override ToolStripItem NewView(bool inMenu)
        {
            ToolStripDropDownItem view = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            view.DropDownItems.Add(new ToolStripMenuItem());
            view.DropDownOpening += (s, e) =>
            {
                view.DropDownItems.Clear();
                var manager = WorkspaceManager;
                if (manager == null) return;
                view.DropDownItems.Add("Capture Workspace", null, (s2, e2) => manager.CaptureWorkspace("Workspace " + (manager.Workspaces.Count + 1)));
                foreach (var name in manager.Workspaces)
                    view.DropDownItems.Add(name, null, (s2, e2) => manager.ApplyWorkspace(name));
            };
            return view;
        }
    }

    /// <summary>A gallery on a bar (the skin gallery): a drop-down of the gallery's items. Picking one
    /// raises the gallery's ItemClick and then this item's ItemClick.</summary>
    public partial class RibbonGalleryBarItem : BarItem
    {
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public BaseGallery Gallery { get; } = new BaseGallery();

        protected override ToolStripItem NewView(bool inMenu)
        {
            ToolStripDropDownItem view = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            view.DropDownItems.Add(new ToolStripMenuItem());
            view.DropDownOpening += (s, e) =>
            {
                view.DropDownItems.Clear();
                foreach (var group in Gallery.Groups)
                    foreach (var item in group.Items)
                    {
                        var entry = new ToolStripMenuItem(item.Caption, item.Image) { Checked = item.Checked };
                        entry.Click += (s2, e2) => { Gallery.RaiseItemClick(item); OnClick(view.Tag as BarItemLink); };
                        view.DropDownItems.Add(entry);
                    }
            };
            return view;
        }
    }

    /// <summary>A drop-down menu attached to a button; kept as settings.</summary>
    public partial class PopupMenu : Component, ISupportInitialize
    {
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }
        public string Name { get; set; }
        public RibbonControl Ribbon { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
