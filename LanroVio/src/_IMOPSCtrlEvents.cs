namespace LanroVio
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only event interface of the engine's ActiveX control (PRINEZOCtrl). The control's
    /// events are not used by the studio, so the interface declares none; AxLanroVio's multicaster
    /// implements it.
    /// </summary>
    [ComImport, Guid("6C1B7F3E-2A57-4C4B-9D1E-8B3F0C6A2D41"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IMOPSCtrlEvents
    {
    }
}
