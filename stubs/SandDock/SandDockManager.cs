// Stand-in for the commercial docking library TD.SandDock: SandDockManager. It keeps the document
// area (tab groups in the DockSystemContainer), the tool-window containers and the floating forms,
// knows the active window and raises its events synchronously, on the caller's thread.
// Layout persistence (AutoSaveLayout) is not done.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TD.SandDock
{
    public class SandDockManager : Component
    {
        private readonly List<DockControl> _documents = new List<DockControl>();   // in open order
        private readonly List<DockContainer> _containers = new List<DockContainer>();
        private readonly List<DocumentGroup> _groups = new List<DocumentGroup>();  // the first is the root group
        private Control _dockSystemContainer;
        private Panel _documentArea;
        private Rendering.BorderStyle _borderStyle = Rendering.BorderStyle.None;
        private DockControl _activeDocument;
        private DockControl _activeControl;

        // Set while the manager moves controls, so that the focus and tab changes it causes do not
        // count as the user activating a window.
        internal bool Busy;

        public event ShowControlContextMenuEventHandler ShowControlContextMenu;
        public event EventHandler ActiveTabbedDocumentChanged;
        public event DockControlEventHandler DockControlRemoved;
        public event DockControlEventHandler DockControlActivated;

        /// <summary>Kept only: the stand-in does not save or restore layouts.</summary>
        public bool AutoSaveLayout { get; set; }

        /// <summary>Kept only: the tab strip scrolls when the tabs do not fit.</summary>
        public DocumentOverflowMode DocumentOverflow { get; set; }

        /// <summary>Kept only: windows are not dragged in the stand-in.</summary>
        public bool SelectTabsOnDrag { get; set; }

        /// <summary>The form that owns the floating windows.</summary>
        public Form OwnerForm { get; set; }

        /// <summary>The border of the document area.</summary>
        public Rendering.BorderStyle BorderStyle
        {
            get { return _borderStyle; }
            set
            {
                _borderStyle = value;
                if (_documentArea != null) _documentArea.BorderStyle = AreaBorder();
            }
        }

        /// <summary>The control whose remaining space (after its docked DockContainers) is the document area.</summary>
        public Control DockSystemContainer
        {
            get { return _dockSystemContainer; }
            set
            {
                if (value == _dockSystemContainer) return;
                if (_documentArea != null && _documents.Count > 0)
                    throw new InvalidOperationException("Documents are open in the current DockSystemContainer.");
                _documentArea?.Dispose();
                _groups.Clear();
                _documentArea = null;
                _dockSystemContainer = value;
                if (value == null) return;
                _documentArea = new Panel { Dock = DockStyle.Fill, BorderStyle = AreaBorder() };
                DocumentGroup root = new DocumentGroup(this) { Visible = false };
                _groups.Add(root);
                _documentArea.Controls.Add(root);
                value.Controls.Add(_documentArea);
                _documentArea.BringToFront();   // laid out last, so it fills what the containers leave
            }
        }

        /// <summary>The document last activated; moves to another document (or Nothing) when it closes.</summary>
        public DockControl ActiveTabbedDocument
        {
            get { return _activeDocument; }
        }

        /// <summary>The open windows: the documents in the order they were opened, then the open tool windows.</summary>
        public DockControl[] GetDockControls()
        {
            List<DockControl> all = new List<DockControl>(_documents);
            foreach (DockContainer c in _containers)
                foreach (DockControl w in c.Windows)
                    if (w.Situation != DockSituation.None && !all.Contains(w)) all.Add(w);
            return all.ToArray();
        }

        /// <summary>A window by its Guid: an open document, or a tool window of a container, open or closed.</summary>
        public DockControl FindControl(Guid guid)
        {
            foreach (DockControl dc in _documents)
                if (dc.Guid == guid) return dc;
            foreach (DockContainer c in _containers)
                foreach (DockControl w in c.Windows)
                    if (w.Guid == guid) return w;
            return null;
        }

        internal void AddContainer(DockContainer container)
        {
            if (!_containers.Contains(container)) _containers.Add(container);
        }

        internal void RemoveContainer(DockContainer container)
        {
            _containers.Remove(container);
        }

        // ---- opening and placing ----

        internal void Open(DockControl dc, WindowOpenMethod how)
        {
            if (dc.Situation == DockSituation.None) OpenDocked(dc, how);
            else Present(dc, how);
        }

        internal void OpenDocked(DockControl dc, WindowOpenMethod how)
        {
            if (!(dc is TabbedDocument)) DockHome(dc, how);
            else if (dc.Group != null) Present(dc, how);
            else DockDocument(dc, DefaultGroup(), null, how);
        }

        internal void OpenWith(DockControl dc, DockControl existing)
        {
            if (!(dc is TabbedDocument))
                DockHome(dc, WindowOpenMethod.OnScreenActivate);
            else if (existing == null || existing == dc || existing.Group == null || existing.Group == dc.Group)
                OpenDocked(dc, WindowOpenMethod.OnScreenActivate);
            else
                DockDocument(dc, existing.Group, existing, WindowOpenMethod.OnScreenActivate);
        }

        internal void OpenFloating(DockControl dc)
        {
            if (dc.FloatingForm == null)
            {
                Rectangle bounds;
                if (dc.Situation != DockSituation.None && dc.IsHandleCreated && dc.Visible)
                    bounds = dc.RectangleToScreen(dc.ClientRectangle);
                else if (OwnerForm != null)
                    bounds = new Rectangle(OwnerForm.Left + 60, OwnerForm.Top + 60, 400, 250);
                else
                    bounds = new Rectangle(100, 100, 400, 250);
                bounds.Height += SystemInformation.ToolWindowCaptionHeight + 24;
                Busy = true;
                try
                {
                    Detach(dc);
                    if (dc.Parent != null) dc.Parent.Controls.Remove(dc);
                    dc.Visible = true;
                    FloatForm form = new FloatForm(dc, bounds);
                    dc.FloatingForm = form;
                    dc.Situation = DockSituation.Floating;
                    if (dc is TabbedDocument && !_documents.Contains(dc)) _documents.Add(dc);
                    if (OwnerForm != null) form.Owner = OwnerForm;
                    form.Show();
                }
                finally
                {
                    Busy = false;
                }
                dc.Home?.UpdateView();
                dc.EnsureLoaded();
            }
            ActivateControl(dc, true);
        }

        internal void Split(DockControl dc, DockSide side)
        {
            DocumentGroup group = dc.Group;
            if (group == null || group.Count < 2 || side == DockSide.None) return;
            Busy = true;
            try
            {
                group.Remove(dc);
                DocumentGroup added = new DocumentGroup(this);
                _groups.Add(added);
                PlaceBeside(group, added, side);
                added.Insert(dc, 0);
                added.Select(dc);
            }
            finally
            {
                Busy = false;
            }
            ActivateControl(dc, true);
        }

        // Puts a document into a tab group (after the given document, else at the end).
        private void DockDocument(DockControl dc, DocumentGroup group, DockControl after, WindowOpenMethod how)
        {
            Busy = true;
            try
            {
                Detach(dc);
                if (!_groups.Contains(group)) group = DefaultGroup();
                int index = after != null && after.Group == group ? group.IndexOf(after) + 1 : group.Count;
                group.Insert(dc, index);
                group.Visible = true;
                dc.Situation = DockSituation.Document;
                if (!_documents.Contains(dc)) _documents.Add(dc);
                if (how != WindowOpenMethod.OnScreen || group.Count == 1) group.Select(dc);
            }
            finally
            {
                Busy = false;
            }
            dc.EnsureLoaded();
            Present(dc, how);
        }

        // Puts a tool window back into its DockContainer, shown.
        private void DockHome(DockControl dc, WindowOpenMethod how)
        {
            DockContainer home = dc.Home;
            if (home == null) throw new InvalidOperationException("The window belongs to no DockContainer.");
            if (dc.Situation != DockSituation.Docked)
            {
                Busy = true;
                try
                {
                    Detach(dc);
                    dc.Situation = DockSituation.Docked;
                    home.Show(dc);
                }
                finally
                {
                    Busy = false;
                }
                dc.EnsureLoaded();
            }
            else if (dc.IsCollapsed)
            {
                dc.Collapsed = false;
            }
            Present(dc, how);
        }

        private void Present(DockControl dc, WindowOpenMethod how)
        {
            if (how == WindowOpenMethod.OnScreenActivate) ActivateControl(dc, true);
            else if (how == WindowOpenMethod.OnScreenSelect) Reveal(dc, false);
        }

        // Selects the window's tab (or shows it in its container), optionally giving it the focus.
        private void Reveal(DockControl dc, bool focus)
        {
            Busy = true;
            try
            {
                dc.Group?.Select(dc);
                if (dc.Situation == DockSituation.Docked) dc.Home?.Show(dc);
                if (focus)
                {
                    dc.FloatingForm?.Activate();
                    if (dc.CanFocus && !dc.ContainsFocus) dc.Focus();
                }
            }
            finally
            {
                Busy = false;
            }
        }

        // Takes a window off the screen, without events: out of its tab group (dropping an emptied
        // group), out of its floating form; a tool window goes back into its container, hidden.
        private void Detach(DockControl dc)
        {
            DocumentGroup group = dc.Group;
            if (group != null)
            {
                group.Remove(dc);
                if (group.Count == 0) DropGroup(group);
            }
            FloatForm form = dc.FloatingForm;
            if (form != null)
            {
                dc.FloatingForm = null;
                form.Controls.Remove(dc);
                form.Close();
            }
            dc.Situation = DockSituation.None;
            dc.IsCollapsed = false;
            if (dc.Home != null)
            {
                if (dc.Parent != dc.Home)
                {
                    dc.Visible = false;
                    dc.Home.Controls.Add(dc);
                }
                dc.Home.UpdateView();
            }
        }

        // ---- tab groups ----

        private DocumentGroup DefaultGroup()
        {
            if (_groups.Count == 0) throw new InvalidOperationException("The SandDockManager has no DockSystemContainer.");
            if (_activeDocument != null && _activeDocument.Group != null) return _activeDocument.Group;
            return _groups.FirstOrDefault(g => g.Count > 0) ?? _groups[0];
        }

        // Replaces the group by a panel holding it (filling) and the new group at the given side,
        // with a splitter between them.
        private static void PlaceBeside(DocumentGroup group, DocumentGroup added, DockSide side)
        {
            Control parent = group.Parent;
            int index = parent.Controls.GetChildIndex(group);
            Panel split = new Panel { Dock = group.Dock, Size = group.Size };
            parent.Controls.Remove(group);
            parent.Controls.Add(split);
            parent.Controls.SetChildIndex(split, index);
            DockStyle dock = side == DockSide.Left ? DockStyle.Left : side == DockSide.Top ? DockStyle.Top
                : side == DockSide.Bottom ? DockStyle.Bottom : DockStyle.Right;
            group.Dock = DockStyle.Fill;
            added.Dock = dock;
            if (dock == DockStyle.Left || dock == DockStyle.Right) added.Width = Math.Max(split.Width / 2, 40);
            else added.Height = Math.Max(split.Height / 2, 40);
            split.Controls.Add(group);                          // front: fills what is left
            split.Controls.Add(new Splitter { Dock = dock });
            split.Controls.Add(added);                          // back: docked first
        }

        // Removes an empty group; its sibling takes the place of the panel they shared. The last
        // group stays, hidden.
        private void DropGroup(DocumentGroup group)
        {
            if (_groups.Count == 1)
            {
                group.Visible = false;
                return;
            }
            _groups.Remove(group);
            Control split = group.Parent;
            Control sibling = split.Controls.Cast<Control>().First(c => c != group && !(c is Splitter));
            Control parent = split.Parent;
            int index = parent.Controls.GetChildIndex(split);
            split.Controls.Remove(sibling);
            sibling.Dock = split.Dock;
            sibling.Size = split.Size;
            parent.Controls.Add(sibling);
            parent.Controls.SetChildIndex(sibling, index);
            parent.Controls.Remove(split);
            split.Dispose();
        }

        // ---- activation, closing, removal ----

        /// <summary>Makes the window the active one (and, for a document, the active document), raising DockControlActivated and ActiveTabbedDocumentChanged when they change.</summary>
        internal void ActivateControl(DockControl dc, bool focus, bool raiseAlways = false)
        {
            if (dc.IsDisposed || dc.Situation == DockSituation.None) return;
            Reveal(dc, focus);
            bool changed = raiseAlways || _activeControl != dc;
            _activeControl = dc;
            bool documentChanged = dc is TabbedDocument && _activeDocument != dc;
            if (documentChanged) _activeDocument = dc;
            if (changed || documentChanged) DockControlActivated?.Invoke(this, new DockControlEventArgs(dc));
            if (documentChanged) ActiveTabbedDocumentChanged?.Invoke(this, EventArgs.Empty);
        }

        internal void ActivateFromFocus(DockControl dc)
        {
            if (!Busy && dc.Manager == this) ActivateControl(dc, false);
        }

        // The menu's handlers act on the window last named by DockControlActivated, so that event
        // is raised here even when the window already was the active one.
        internal void RaiseContextMenu(DockControl dc, Point position)
        {
            ActivateControl(dc, true, true);
            ShowControlContextMenu?.Invoke(this, new ShowControlContextMenuEventArgs(dc, position));
        }

        /// <summary>
        /// The rest of DockControl.Close() once Closing was not cancelled: the window leaves the
        /// screen, ActiveTabbedDocument moves to the selected document of its group (or another
        /// group, or Nothing); then Closed, DockControlRemoved, the activation of the next document
        /// with ActiveTabbedDocumentChanged, and Dispose when CloseAction says so.
        /// </summary>
        internal void CloseControl(DockControl dc)
        {
            bool wasOpen = dc.Situation != DockSituation.None;
            bool wasActiveDocument = _activeDocument == dc;
            DocumentGroup group = dc.Group;
            Busy = true;
            try
            {
                Detach(dc);
            }
            finally
            {
                Busy = false;
            }
            _documents.Remove(dc);
            if (_activeControl == dc) _activeControl = null;
            DockControl next = null;
            if (wasActiveDocument)
            {
                if (group != null && _groups.Contains(group)) next = group.Selected;
                if (next == null) next = _groups.Select(g => g.Selected).FirstOrDefault(s => s != null);
                _activeDocument = next;
            }
            dc.RaiseClosed();
            if (wasOpen) DockControlRemoved?.Invoke(this, new DockControlEventArgs(dc));
            if (wasActiveDocument)
            {
                if (next != null && !next.IsDisposed)
                {
                    Reveal(next, true);
                    _activeControl = next;
                    DockControlActivated?.Invoke(this, new DockControlEventArgs(next));
                }
                ActiveTabbedDocumentChanged?.Invoke(this, EventArgs.Empty);
            }
            if (dc.CloseAction == DockControlCloseAction.Dispose && !dc.IsDisposed) dc.Dispose();
        }

        // A window being disposed: drop every reference to it, without events.
        internal void Forget(DockControl dc)
        {
            _documents.Remove(dc);
            if (_activeDocument == dc) _activeDocument = null;
            if (_activeControl == dc) _activeControl = null;
            DocumentGroup group = dc.Group;
            if (group != null && !group.IsDisposed && !group.Disposing)
            {
                Busy = true;
                try
                {
                    group.Remove(dc);
                    if (group.Count == 0) DropGroup(group);
                }
                finally
                {
                    Busy = false;
                }
            }
            FloatForm form = dc.FloatingForm;
            if (form != null)
            {
                dc.FloatingForm = null;
                if (!form.IsDisposed && !form.Disposing)
                {
                    form.Controls.Remove(dc);
                    form.Close();
                }
            }
            dc.Home?.Windows.Remove(dc);
        }

        private System.Windows.Forms.BorderStyle AreaBorder()
        {
            return _borderStyle == Rendering.BorderStyle.Flat ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.None;
        }
    }
}
