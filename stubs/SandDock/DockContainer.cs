// Stand-in for the commercial docking library TD.SandDock: DockContainer, the docked strip (for the
// studio: the bottom of the main panel) that shows tool windows under a caption bar. Its inner edge
// can be dragged to resize it. Also the caption bar and the form of a floating window.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandDock
{
    public class DockContainer : ContainerControl
    {
        private const int EdgeSize = 4;

        private SandDockManager _manager;
        private LayoutSystemBase _layoutSystem;
        private readonly CaptionBar _caption;
        private DockControl _shown;
        private int _expandedSize = -1;   // content size before the shown window collapsed
        private Point _dragStart;
        private int _dragStartSize;
        private bool _dragging;

        internal readonly List<DockControl> Windows = new List<DockControl>();

        public DockContainer()
        {
            _caption = new CaptionBar();
            Controls.Add(_caption);
        }

        public SandDockManager Manager
        {
            get { return _manager; }
            set
            {
                _manager?.RemoveContainer(this);
                _manager = value;
                _manager?.AddContainer(this);
            }
        }

        /// <summary>The windows of the container; each one is added to it if it is not yet.</summary>
        public LayoutSystemBase LayoutSystem
        {
            get { return _layoutSystem; }
            set
            {
                _layoutSystem = value;
                if (value == null) return;
                foreach (DockControl dc in value.AllControls())
                    if (dc.Parent != this) Controls.Add(dc);
            }
        }

        /// <summary>The depth of the container (height when docked at top or bottom), without the resize edge.</summary>
        public int ContentSize
        {
            get { return (IsVertical ? Width : Height) - EdgeSize; }
            set
            {
                if (IsVertical) Width = value + EdgeSize;
                else Height = value + EdgeSize;
            }
        }

        private bool IsVertical
        {
            get { return Dock == DockStyle.Left || Dock == DockStyle.Right; }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            DockControl dc = e.Control as DockControl;
            if (dc == null) return;
            dc.Dock = DockStyle.Fill;
            _caption.SendToBack();   // the caption docks first, the window fills the rest
            if (!Windows.Contains(dc))
            {
                Windows.Add(dc);
                dc.Home = this;
                dc.Situation = DockSituation.Docked;
                if (_shown == null) _shown = dc;
                _caption.Target = _shown;
            }
        }

        protected override void OnDockChanged(EventArgs e)
        {
            base.OnDockChanged(e);
            switch (Dock)
            {
                case DockStyle.Bottom: Padding = new Padding(0, EdgeSize, 0, 0); break;
                case DockStyle.Top: Padding = new Padding(0, 0, 0, EdgeSize); break;
                case DockStyle.Left: Padding = new Padding(0, 0, EdgeSize, 0); break;
                case DockStyle.Right: Padding = new Padding(EdgeSize, 0, 0, 0); break;
                default: Padding = Padding.Empty; break;
            }
        }

        /// <summary>Makes a docked window the one shown.</summary>
        internal void Show(DockControl dc)
        {
            _shown = dc;
            UpdateView();
        }

        /// <summary>Shows the chosen open, docked window (or its caption only, when collapsed); hides the container when none is open.</summary>
        internal void UpdateView()
        {
            if (_shown == null || _shown.Home != this || _shown.Situation != DockSituation.Docked)
                _shown = Windows.Find(w => w.Situation == DockSituation.Docked);
            foreach (DockControl w in Windows)
                if (w.Parent == this) w.Visible = w == _shown && !w.IsCollapsed;
            bool collapsed = _shown != null && _shown.IsCollapsed;
            if (collapsed && _expandedSize < 0)
            {
                _expandedSize = ContentSize;
                ContentSize = _caption.Height;
            }
            else if (!collapsed && _expandedSize >= 0)
            {
                ContentSize = _expandedSize;
                _expandedSize = -1;
            }
            _caption.Target = _shown;
            Visible = _shown != null;
        }

        internal void RefreshCaption()
        {
            _caption.RefreshCaption();
        }

        private bool OnEdge(Point p)
        {
            switch (Dock)
            {
                case DockStyle.Bottom: return p.Y < EdgeSize;
                case DockStyle.Top: return p.Y >= Height - EdgeSize;
                case DockStyle.Left: return p.X >= Width - EdgeSize;
                case DockStyle.Right: return p.X < EdgeSize;
                default: return false;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left || !OnEdge(e.Location) || _expandedSize >= 0) return;
            _dragging = true;
            _dragStart = Control.MousePosition;
            _dragStartSize = ContentSize;
            Capture = true;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!_dragging)
            {
                Cursor = OnEdge(e.Location) ? (IsVertical ? Cursors.VSplit : Cursors.HSplit) : Cursors.Default;
                return;
            }
            Point now = Control.MousePosition;
            int delta;
            switch (Dock)
            {
                case DockStyle.Bottom: delta = _dragStart.Y - now.Y; break;
                case DockStyle.Top: delta = now.Y - _dragStart.Y; break;
                case DockStyle.Left: delta = now.X - _dragStart.X; break;
                default: delta = _dragStart.X - now.X; break;
            }
            int max = Parent == null ? int.MaxValue : (IsVertical ? Parent.ClientSize.Width : Parent.ClientSize.Height) - EdgeSize - 20;
            ContentSize = Math.Max(_caption.Height, Math.Min(max, _dragStartSize + delta));
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _dragging = false;
            Capture = false;
        }
    }

    /// <summary>The title strip of a tool window: its text and a close button. Left click activates, right click asks for the context menu.</summary>
    internal sealed class CaptionBar : Panel
    {
        private readonly Label _title = new Label();
        private readonly Label _close = new Label();
        private DockControl _target;

        internal CaptionBar()
        {
            Dock = DockStyle.Top;
            Height = 20;
            BackColor = SystemColors.InactiveCaption;
            ForeColor = SystemColors.InactiveCaptionText;
            _title.Dock = DockStyle.Fill;
            _title.TextAlign = ContentAlignment.MiddleLeft;
            _title.AutoEllipsis = true;
            _close.Dock = DockStyle.Right;
            _close.Width = 20;
            _close.Text = "\u00D7";
            _close.TextAlign = ContentAlignment.MiddleCenter;
            _close.Cursor = Cursors.Hand;
            Controls.Add(_title);
            Controls.Add(_close);
            _title.MouseDown += (s, e) => { if (_target != null) _target.Manager?.ActivateControl(_target, true); };
            _title.MouseUp += (s, e) =>
            {
                if (e.Button == MouseButtons.Right && _target != null)
                    _target.Manager?.RaiseContextMenu(_target, _target.PointToClient(_title.PointToScreen(e.Location)));
            };
            _close.Click += (s, e) => _target?.Close();
        }

        internal DockControl Target
        {
            get { return _target; }
            set { _target = value; RefreshCaption(); }
        }

        internal void RefreshCaption()
        {
            _title.Text = _target == null ? "" : _target.TabText;
            _close.Enabled = _target != null && _target.AllowClose;
        }
    }

    /// <summary>The form a floating window lives in, with the window's caption bar. Closing the form closes the window.</summary>
    internal sealed class FloatForm : Form
    {
        private readonly CaptionBar _caption = new CaptionBar();
        private readonly DockControl _target;

        internal FloatForm(DockControl target, Rectangle bounds)
        {
            _target = target;
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.Manual;
            Bounds = bounds;
            target.Dock = DockStyle.Fill;
            Controls.Add(target);
            Controls.Add(_caption);
            _caption.Target = target;
            Text = target.TabText;
        }

        internal void RefreshCaption()
        {
            Text = _target.TabText;
            _caption.RefreshCaption();
        }

        protected override void OnActivated(EventArgs e)
        {
            base.OnActivated(e);
            _target.Manager?.ActivateFromFocus(_target);
        }

        // Closed by the user (or with the owner form): the window closes as if Close() was called.
        // The manager clears FloatingForm before it closes the form itself.
        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            base.OnFormClosing(e);
            if (e.Cancel || _target.FloatingForm != this) return;
            DockControlClosingEventArgs c = new DockControlClosingEventArgs(_target);
            _target.RaiseClosing(c);
            if (c.Cancel)
            {
                e.Cancel = true;
                return;
            }
            _target.FloatingForm = null;
            Controls.Remove(_target);
            _target.Manager?.CloseControl(_target);
        }
    }
}
