/*
 * Declares a dispatch-only callback interface. Its single member, OptimizationFinished, is reached
 * through IDispatch::Invoke with DispId 1 and carries no arguments.
 */
namespace LanroVio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    [ComImport, Guid("69949746-AD80-4CE7-A7B8-56B30915E3F3"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IMOPSModelEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void OptimizationFinished();
    }
}
