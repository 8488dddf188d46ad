// Stand-in for the commercial docking library TD.SandDock: event arguments and handlers.
using System;
using System.Drawing;

namespace TD.SandDock
{
    public delegate void DockControlEventHandler(object sender, DockControlEventArgs e);
    public delegate void DockControlClosingEventHandler(object sender, DockControlClosingEventArgs e);
    public delegate void ShowControlContextMenuEventHandler(object sender, ShowControlContextMenuEventArgs e);

    public class DockControlEventArgs : EventArgs
    {
        public DockControlEventArgs(DockControl dockControl)
        {
            DockControl = dockControl;
        }

        public DockControl DockControl { get; }
    }

    /// <summary>Raised before a window closes; setting Cancel keeps it open.</summary>
    public class DockControlClosingEventArgs : DockControlEventArgs
    {
        public DockControlClosingEventArgs(DockControl dockControl) : base(dockControl)
        {
        }

        public bool Cancel { get; set; }
    }

    /// <summary>Right-click on a tab or caption. Position is in the DockControl's client coordinates.</summary>
    public class ShowControlContextMenuEventArgs : DockControlEventArgs
    {
        public ShowControlContextMenuEventArgs(DockControl dockControl, Point position) : base(dockControl)
        {
            Position = position;
        }

        public Point Position { get; }
    }
}
