// Stand-in for the commercial docking library TD.SandDock: the enumerations the studio uses.

namespace TD.SandDock.Rendering
{
    /// <summary>Border drawn round the document area or a window. Flat is a single line.</summary>
    public enum BorderStyle
    {
        None,
        Flat
    }
}

namespace TD.SandDock
{
    /// <summary>What the document tab strip does when the tabs do not fit (kept, not acted on).</summary>
    public enum DocumentOverflowMode
    {
        None,
        Menu
    }

    /// <summary>How Open/OpenDocked shows a window: only open it, also select its tab, or also activate it.</summary>
    public enum WindowOpenMethod
    {
        OnScreen,
        OnScreenSelect,
        OnScreenActivate
    }

    /// <summary>Where OpenDocked puts a document. Center is the document area.</summary>
    public enum ContainerDockLocation
    {
        Center
    }

    /// <summary>The side of its tab group at which Split puts the new group.</summary>
    public enum DockSide
    {
        None,
        Left,
        Right,
        Top,
        Bottom
    }

    /// <summary>Where a window is now: closed (None), in a DockContainer, a document tab, or in its own form.</summary>
    public enum DockSituation
    {
        None,
        Docked,
        Document,
        Floating
    }

    /// <summary>What Close does after the Closing event: only hide the window, or dispose it.</summary>
    public enum DockControlCloseAction
    {
        HideOnly,
        Dispose
    }
}
