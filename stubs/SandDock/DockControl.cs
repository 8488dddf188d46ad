// Stand-in for the commercial docking library TD.SandDock: DockControl (the base of every window),
// TabbedDocument (a document shown as a tab in the manager's document area) and DockableWindow
// (a tool window shown in a DockContainer). The placing itself is done by SandDockManager.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandDock
{
    public class DockControl : UserControl
    {
        private SandDockManager _manager;
        private ControlLayoutSystem _layout;
        private string _tabText;
        private Image _tabImage;
        private bool _allowClose = true;
        private string _toolTipText = "";
        private Rendering.BorderStyle _borderStyle = Rendering.BorderStyle.None;
        private bool _loaded;

        // Where the window is now; set by the manager and the DockContainer.
        internal DockSituation Situation = DockSituation.None;
        internal DocumentGroup Group;      // documents: the tab group showing it
        internal DockContainer Home;       // tool windows: the container it docks into
        internal FloatForm FloatingForm;   // while floating
        internal bool IsCollapsed;

        public DockControl()
        {
            Guid = Guid.NewGuid();
            CloseAction = DockControlCloseAction.HideOnly;
            ShowOptions = true;
        }

        /// <summary>Cancellable; raised by Close() before anything happens.</summary>
        public event DockControlClosingEventHandler Closing;

        /// <summary>Raised once the window has been taken off the screen.</summary>
        public event EventHandler Closed;

        public SandDockManager Manager
        {
            get { return _manager ?? Home?.Manager; }
            set { _manager = value; }
        }

        /// <summary>The text on the tab or caption; the control's Text while not set.</summary>
        public string TabText
        {
            get { return string.IsNullOrEmpty(_tabText) ? Text : _tabText; }
            set { _tabText = value; RefreshTab(); }
        }

        public Image TabImage
        {
            get { return _tabImage; }
            set { _tabImage = value; RefreshTab(); }
        }

        /// <summary>False disables the close button of the tab group or caption; Close() still works.</summary>
        public bool AllowClose
        {
            get { return _allowClose; }
            set { _allowClose = value; RefreshTab(); }
        }

        public string ToolTipText
        {
            get { return _toolTipText; }
            set { _toolTipText = value ?? ""; RefreshTab(); }
        }

        /// <summary>Identifies the window for SandDockManager.FindControl.</summary>
        public Guid Guid { get; set; }

        /// <summary>Whether the options button is offered on the caption (kept; the stand-in has no options button).</summary>
        public bool ShowOptions { get; set; }

        public DockControlCloseAction CloseAction { get; set; }

        public new Rendering.BorderStyle BorderStyle
        {
            get { return _borderStyle; }
            set
            {
                _borderStyle = value;
                base.BorderStyle = value == Rendering.BorderStyle.Flat ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.None;
            }
        }

        public DockSituation DockSituation
        {
            get { return Situation; }
        }

        /// <summary>Auto-hide: a collapsed tool window shows only its caption bar. Only docked tool windows collapse.</summary>
        public bool Collapsed
        {
            get { return IsCollapsed; }
            set
            {
                bool collapse = value && Situation == DockSituation.Docked && Home != null;
                if (collapse == IsCollapsed) return;
                IsCollapsed = collapse;
                Home?.UpdateView();
            }
        }

        /// <summary>The group the window is in (its tab group, for a document).</summary>
        public ControlLayoutSystem LayoutSystem
        {
            get { return _layout ?? (_layout = new ControlLayoutSystem(SizeF.Empty, new[] { this }, this)); }
        }

        internal ControlLayoutSystem LayoutSystemInternal
        {
            set { _layout = value; }
        }

        public void Activate()
        {
            Manager?.ActivateControl(this, true);
        }

        public void Open()
        {
            Open(WindowOpenMethod.OnScreenActivate);
        }

        /// <summary>Shows a closed window again where it belongs (a document in the document area, a tool window in its container).</summary>
        public void Open(WindowOpenMethod openMethod)
        {
            RequireManager().Open(this, openMethod);
        }

        public void OpenDocked(ContainerDockLocation location)
        {
            RequireManager().OpenDocked(this, WindowOpenMethod.OnScreenActivate);
        }

        /// <summary>Docks the window (back) into the document area or its container, also from floating.</summary>
        public void OpenDocked(WindowOpenMethod openMethod)
        {
            RequireManager().OpenDocked(this, openMethod);
        }

        /// <summary>Moves the window into a form of its own.</summary>
        public void OpenFloating()
        {
            RequireManager().OpenFloating(this);
        }

        /// <summary>Opens a document in the tab group of another one, right after it; Nothing means the current group.</summary>
        public void OpenWith(DockControl existing)
        {
            RequireManager().OpenWith(this, existing);
        }

        /// <summary>Moves a document out of its tab group into a new group at the given side of it.</summary>
        public void Split(DockSide side)
        {
            RequireManager().Split(this, side);
        }

        /// <summary>Raises Closing; unless cancelled, takes the window off the screen (see SandDockManager.CloseControl).</summary>
        public void Close()
        {
            DockControlClosingEventArgs e = new DockControlClosingEventArgs(this);
            OnClosing(e);
            if (e.Cancel) return;
            SandDockManager m = Manager;
            if (m != null)
            {
                m.CloseControl(this);
            }
            else
            {
                OnClosed(EventArgs.Empty);
                if (CloseAction == DockControlCloseAction.Dispose && !IsDisposed) Dispose();
            }
        }

        protected virtual void OnClosing(DockControlClosingEventArgs e)
        {
            Closing?.Invoke(this, e);
        }

        protected virtual void OnClosed(EventArgs e)
        {
            Closed?.Invoke(this, e);
        }

        internal void RaiseClosing(DockControlClosingEventArgs e)
        {
            OnClosing(e);
        }

        internal void RaiseClosed()
        {
            OnClosed(EventArgs.Empty);
        }

        // Load fires once: either when WinForms creates the control or, if the owner form is not
        // created yet, when the manager places the control (EnsureLoaded).
        protected override void OnLoad(EventArgs e)
        {
            if (_loaded) return;
            _loaded = true;
            base.OnLoad(e);
        }

        internal void EnsureLoaded()
        {
            if (!IsDisposed) CreateControl();
            if (!_loaded) OnLoad(EventArgs.Empty);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            RefreshTab();
        }

        // Focus moving into the window (a click in it) activates it.
        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            Manager?.ActivateFromFocus(this);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Manager?.Forget(this);
            base.Dispose(disposing);
        }

        internal void RefreshTab()
        {
            Group?.RefreshTab(this);
            Home?.RefreshCaption();
            FloatingForm?.RefreshCaption();
        }

        private SandDockManager RequireManager()
        {
            SandDockManager m = Manager;
            if (m == null) throw new InvalidOperationException("The window has no SandDockManager.");
            return m;
        }
    }

    /// <summary>A document: opens as a tab in the manager's document area and is disposed when closed.</summary>
    public class TabbedDocument : DockControl
    {
        public TabbedDocument()
        {
            CloseAction = DockControlCloseAction.Dispose;
        }
    }

    /// <summary>A tool window: lives in a DockContainer, can float, collapse, and is only hidden when closed.</summary>
    public class DockableWindow : DockControl
    {
    }
}
