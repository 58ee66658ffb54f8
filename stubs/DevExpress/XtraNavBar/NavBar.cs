// Stand-in for DevExpress.XtraNavBar: the navigation bar on a scrolling panel. Each group is a
// header button (a click expands or collapses it) followed by its item links as LinkLabels, or by
// its control container. Clicking a link, or NavBarItemLink.PerformClick, raises the item's
// LinkClicked. Views and images are stored only.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars;

namespace DevExpress.XtraNavBar.ViewInfo
{
    public partial class BaseViewInfoRegistrator { }
    public partial class SkinExplorerBarViewInfoRegistrator : BaseViewInfoRegistrator { }
}

namespace DevExpress.XtraNavBar
{
    public enum NavBarGroupStyle { Default, ControlContainer }

    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);

    public partial class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; }
        public NavBarItem Item => Link.Item;
    }

    public partial class OptionsNavPane
    {
        /// <summary>
        /// This width is only stored in this stub and never sizes anything, whereas DevExpress uses
        /// it as the width of the navigation pane when it is expanded.
        /// </summary>
        public int ExpandedWidth { get; set; }
    }

    /// <summary>A command of the nav bar; it is shown through its links in groups.</summary>
    public partial class NavBarItem : Component
    {
        string caption;
        bool visible = true, enabled = true;
        public string Name { get; set; }
        /// <summary>
        /// The hint is only stored in this stub and never appears, whereas DevExpress shows it as a
        /// tooltip over the item's links.
        /// </summary>
        public string Hint { get; set; }
        public Image SmallImage { get; set; }
        public int SmallImageIndex { get; set; } = -1;
        public Size SmallImageSize { get; set; }
        public int LargeImageIndex { get; set; } = -1;
        public Size LargeImageSize { get; set; }
        /// <summary>
        /// This flag is only stored here and links can never be dragged, whereas DevExpress lets
        /// the user drag the links of an item that allows it.
        /// </summary>
        public bool CanDrag { get; set; } = true;
        public string Caption { get => caption; set { caption = value; ShowChange(); } }
        public bool Visible { get => visible; set { visible = value; ShowChange(); } }
        public bool Enabled { get => enabled; set { enabled = value; ShowChange(); } }

        /// <summary>The links that show this item, in the order they were put into groups.</summary>
        public List<NavBarItemLink> Links { get; } = new List<NavBarItemLink>();

        public event NavBarLinkEventHandler LinkClicked;
        internal void RaiseLinkClicked(NavBarItemLink link) => LinkClicked?.Invoke(this, new NavBarLinkEventArgs(link));

        void ShowChange() { foreach (var link in Links) link.Group?.NavBar?.ShowGroups(); }
    }

    public partial class NavBarSeparatorItem : NavBarItem { }

    public partial class NavBarItemLink
    {
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; }
        public NavBarGroup Group { get; internal set; }

        /// <summary>Acts as a click on the link by the user.</summary>
        public void PerformClick()
        {
            if (Item.Enabled) Item.RaiseLinkClicked(this);
        }
    }

    public partial class NavBarGroupControlContainer : Panel { }

    public partial class NavBarGroup : Component
    {
        string caption;
        bool expanded;

        public NavBarGroup()
        {
            ItemLinks.Added = link => { link.Group = this; link.Item.Links.Add(link); };
            ItemLinks.Changed = () => NavBar?.ShowGroups();
        }

        internal NavBarControl NavBar { get; set; }
        public string Name { get; set; }
        public Image SmallImage { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public NavBarGroupStyle GroupStyle { get; set; }
        public NavBarGroupControlContainer ControlContainer { get; set; }
        public int GroupClientHeight { get; set; } = 100;
        public NotifyingCollection<NavBarItemLink> ItemLinks { get; } = new NotifyingCollection<NavBarItemLink>();
        public string Caption { get => caption; set { caption = value; NavBar?.ShowGroups(); } }
        public bool Expanded { get => expanded; set { expanded = value; NavBar?.Arrange(); } }
    }

    /// <summary>The nav bar: group headers, links and containers stacked from the top, scrolling when long.</summary>
    public partial class NavBarControl : Panel, ISupportInitialize
    {
        readonly List<Control> shown = new List<Control>();
        bool initializing;
        TextBox searchBox;

        public NavBarControl()
        {
            AutoScroll = true;
            Groups.Added = group => group.NavBar = this;
            Groups.Changed = ShowGroups;
        }

        public NotifyingCollection<NavBarGroup> Groups { get; } = new NotifyingCollection<NavBarGroup>();
        public List<NavBarItem> Items { get; } = new List<NavBarItem>();
        public NavBarGroup ActiveGroup { get; set; }
        public OptionsNavPane OptionsNavPane { get; } = new OptionsNavPane();
        public ViewInfo.BaseViewInfoRegistrator View { get; set; }

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; ShowGroups(); }

        /// <summary>Makes a header for each group and a control for each of its links.</summary>
        internal void ShowGroups()
        {
            if (initializing) return;
            foreach (var control in shown)
                if (!(control is NavBarGroupControlContainer)) { Controls.Remove(control); control.Dispose(); }
            shown.Clear();
            foreach (var group in Groups)
            {
                var header = new Button { Text = group.Caption, Tag = group, FlatStyle = FlatStyle.Flat, TextAlign = ContentAlignment.MiddleLeft, Height = 26 };
                if (group.Appearance.Font != null) header.Font = group.Appearance.Font;
                header.Click += (s, e) => group.Expanded = !group.Expanded;
                shown.Add(header);
                if (group.GroupStyle == NavBarGroupStyle.ControlContainer && group.ControlContainer != null)
                    shown.Add(group.ControlContainer);
                else
                    foreach (var link in group.ItemLinks) shown.Add(LinkControl(link));
            }
            foreach (var control in shown) if (control.Parent != this) Controls.Add(control);
            Arrange();
        }

        Control LinkControl(NavBarItemLink link)
        {
            if (link.Item is NavBarSeparatorItem)
                return new Label { Tag = link, BorderStyle = BorderStyle.Fixed3D, Height = 2 };
            var label = new LinkLabel { Tag = link, Text = link.Item.Caption, Enabled = link.Item.Enabled, Height = 20, LinkBehavior = LinkBehavior.HoverUnderline };
            label.LinkClicked += (s, e) => link.PerformClick();
            return label;
        }

        /// <summary>Places the controls of expanded groups one under another; with search text, only matching links show.</summary>
        internal void Arrange()
        {
            if (initializing) return;
            SuspendLayout();
            string filter = searchBox?.Text.Trim() ?? "";
            int y = AutoScrollPosition.Y, width = ClientSize.Width;
            if (searchBox != null) { searchBox.SetBounds(0, y, width, searchBox.Height); y += searchBox.Height; }
            NavBarGroup group = null;
            foreach (var control in shown)
            {
                bool show;
                if (control.Tag is NavBarGroup header) { group = header; show = true; }
                else if (control.Tag is NavBarItemLink link)
                    show = link.Item.Visible && (filter == "" ? group.Expanded
                        : !(link.Item is NavBarSeparatorItem) && (link.Item.Caption ?? "").IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0);
                else show = group.Expanded;
                control.Visible = show;
                if (!show) continue;
                int height = control is NavBarGroupControlContainer ? group.GroupClientHeight : control.Height;
                int indent = control is LinkLabel ? 12 : 0;
                control.SetBounds(indent, y, width - indent, height);
                y += height;
            }
            AutoScrollMinSize = new Size(0, y - AutoScrollPosition.Y);
            ResumeLayout(false);
        }

        /// <summary>Adds a search box above the groups; typing shows only the links whose captions contain the text.</summary>
        internal void CreateSearchBox()
        {
            if (searchBox != null) return;
            searchBox = new TextBox();
            searchBox.TextChanged += (s, e) => Arrange();
            Controls.Add(searchBox);
            Arrange();
        }

        protected override void OnClientSizeChanged(EventArgs e)
        {
            base.OnClientSizeChanged(e);
            Arrange();
        }
    }
}
