// Stand-in for the commercial docking library TD.SandDock: the layout classes.
// A ControlLayoutSystem is one group of windows (a tab group in the document area, or the windows
// of a DockContainer); DockControl.LayoutSystem returns the group a window is in. Sizes given to
// the constructors are not kept: WinForms docking sizes the panes.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandDock
{
    public abstract class LayoutSystemBase
    {
        internal abstract IEnumerable<DockControl> AllControls();
    }

    public class SplitLayoutSystem : LayoutSystemBase
    {
        private readonly List<LayoutSystemBase> _children;

        public SplitLayoutSystem(SizeF workingSize, Orientation splitMode, LayoutSystemBase[] layoutSystems)
        {
            SplitMode = splitMode;
            _children = new List<LayoutSystemBase>(layoutSystems ?? new LayoutSystemBase[0]);
        }

        public Orientation SplitMode { get; }

        internal override IEnumerable<DockControl> AllControls()
        {
            foreach (LayoutSystemBase child in _children)
                foreach (DockControl dc in child.AllControls())
                    yield return dc;
        }
    }

    public class ControlLayoutSystem : LayoutSystemBase
    {
        public ControlLayoutSystem(SizeF workingSize, DockControl[] controls, DockControl selectedControl)
        {
            Controls = new DockControlCollection();
            foreach (DockControl dc in controls ?? new DockControl[0])
            {
                Controls.Add(dc);
                dc.LayoutSystemInternal = this;
            }
            SelectedControl = selectedControl;
        }

        /// <summary>The windows of this group, in tab order.</summary>
        public DockControlCollection Controls { get; }

        public DockControl SelectedControl { get; internal set; }

        internal override IEnumerable<DockControl> AllControls()
        {
            return Controls;
        }
    }

    public class DockControlCollection : Collection<DockControl>
    {
    }
}
