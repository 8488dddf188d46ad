// Stand-in for the commercial docking library TD.SandDock: one tab group of the document area, a
// TabControl whose pages hold the documents, with a close mark for the selected document.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandDock
{
    internal sealed class DocumentGroup : Panel
    {
        private readonly SandDockManager _manager;
        private readonly TabControl _tabs = new TabControl();
        private readonly Label _close = new Label();
        private readonly ImageList _images = new ImageList();
        private readonly Dictionary<DockControl, int> _imageSlots = new Dictionary<DockControl, int>();
        private readonly Dictionary<DockControl, Image> _imagesShown = new Dictionary<DockControl, Image>();

        internal readonly ControlLayoutSystem Layout = new ControlLayoutSystem(SizeF.Empty, new DockControl[0], null);

        internal DocumentGroup(SandDockManager manager)
        {
            _manager = manager;
            Dock = DockStyle.Fill;
            _images.ColorDepth = ColorDepth.Depth32Bit;
            _images.ImageSize = new Size(16, 16);
            _tabs.Dock = DockStyle.Fill;
            _tabs.ImageList = _images;
            _tabs.ShowToolTips = true;
            _close.Size = new Size(18, 18);
            _close.Location = new Point(Width - 20, 1);
            _close.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            _close.Text = "\u00D7";
            _close.TextAlign = ContentAlignment.MiddleCenter;
            _close.Cursor = Cursors.Hand;
            _close.BackColor = SystemColors.Control;
            _close.Enabled = false;
            Controls.Add(_tabs);
            Controls.Add(_close);
            _close.BringToFront();

            _tabs.SelectedIndexChanged += (s, e) =>
            {
                RefreshClose();
                DockControl dc = Selected;
                if (dc != null && !_manager.Busy) _manager.ActivateControl(dc, false);
            };
            _tabs.MouseDown += (s, e) =>
            {
                DockControl dc = TabAt(e.Location);
                if (dc != null) _manager.ActivateControl(dc, true);
            };
            _tabs.MouseUp += (s, e) =>
            {
                DockControl dc = TabAt(e.Location);
                if (dc != null && e.Button == MouseButtons.Right)
                    _manager.RaiseContextMenu(dc, dc.PointToClient(_tabs.PointToScreen(e.Location)));
            };
            _close.Click += (s, e) => Selected?.Close();
        }

        internal int Count
        {
            get { return Layout.Controls.Count; }
        }

        internal DockControl Selected
        {
            get { return _tabs.SelectedTab?.Tag as DockControl; }
        }

        internal int IndexOf(DockControl dc)
        {
            return Layout.Controls.IndexOf(dc);
        }

        internal void Insert(DockControl dc, int index)
        {
            index = System.Math.Max(0, System.Math.Min(index, Count));
            TabPage page = new TabPage { Tag = dc };
            dc.Dock = DockStyle.Fill;
            dc.Visible = true;
            page.Controls.Add(dc);
            _tabs.TabPages.Insert(index, page);
            Layout.Controls.Insert(index, dc);
            dc.Group = this;
            dc.LayoutSystemInternal = Layout;
            RefreshTab(dc);
        }

        internal void Remove(DockControl dc)
        {
            TabPage page = PageOf(dc);
            if (page != null)
            {
                int index = _tabs.TabPages.IndexOf(page);
                // Mono moves the focus off a removed page onto the TabControl before it updates
                // SelectedIndex, and fails when no page is left; so the focus is moved first.
                Form form = FindForm();
                if (form != null && form.ActiveControl != null && page.Contains(form.ActiveControl))
                    form.ActiveControl = _tabs;
                _tabs.TabPages.Remove(page);
                if (dc.Parent == page) page.Controls.Remove(dc);
                page.Dispose();
                if (_tabs.SelectedIndex < 0 && _tabs.TabPages.Count > 0)
                    _tabs.SelectedIndex = System.Math.Min(index, _tabs.TabPages.Count - 1);
                // Mono keeps the index of a removed selected page, leaving the page that moves
                // into it hidden.
                else if (_tabs.SelectedTab != null && !_tabs.SelectedTab.Visible)
                {
                    int selected = _tabs.SelectedIndex;
                    _tabs.SelectedIndex = -1;
                    _tabs.SelectedIndex = selected;
                }
            }
            Layout.Controls.Remove(dc);
            if (Layout.SelectedControl == dc) Layout.SelectedControl = Selected;
            _imageSlots.Remove(dc);
            _imagesShown.Remove(dc);
            dc.Group = null;
            dc.LayoutSystemInternal = null;
            RefreshClose();
        }

        internal void Select(DockControl dc)
        {
            TabPage page = PageOf(dc);
            if (page != null && _tabs.SelectedTab != page) _tabs.SelectedTab = page;
            Layout.SelectedControl = dc;
            RefreshClose();
        }

        internal void RefreshTab(DockControl dc)
        {
            TabPage page = PageOf(dc);
            if (page == null) return;
            page.Text = dc.TabText;
            page.ToolTipText = dc.ToolTipText;
            Image image = dc.TabImage;
            Image shown;
            _imagesShown.TryGetValue(dc, out shown);
            if (image != shown)
            {
                int slot;
                if (image == null)
                {
                    page.ImageIndex = -1;
                }
                else if (_imageSlots.TryGetValue(dc, out slot))
                {
                    _images.Images[slot] = image;
                    page.ImageIndex = slot;
                    _tabs.Invalidate();
                }
                else
                {
                    _images.Images.Add(image);
                    slot = _images.Images.Count - 1;
                    _imageSlots[dc] = slot;
                    page.ImageIndex = slot;
                }
                _imagesShown[dc] = image;
            }
            RefreshClose();
        }

        private void RefreshClose()
        {
            DockControl dc = Selected;
            _close.Enabled = dc != null && dc.AllowClose;
        }

        private TabPage PageOf(DockControl dc)
        {
            foreach (TabPage page in _tabs.TabPages)
                if (page.Tag == dc) return page;
            return null;
        }

        private DockControl TabAt(Point p)
        {
            for (int i = 0; i < _tabs.TabPages.Count; i++)
                if (_tabs.GetTabRect(i).Contains(p)) return _tabs.TabPages[i].Tag as DockControl;
            return null;
        }
    }
}
