namespace LanroVio
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The .NET face of the _IMOPSModelEvents source interface: subscribing goes through
    /// _IMOPSModelEvents_EventProvider, which advises a sink on the engine's connection point.
    /// </summary>
    [ComEventInterface(typeof(_IMOPSModelEvents), typeof(_IMOPSModelEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IMOPSModelEvents_Event
    {
        event _IMOPSModelEvents_OptimizationFinishedEventHandler OptimizationFinished;
    }
}
