/*
 * Wraps a COM enumerator over a variable set. Init receives the set as IDispatch plus up to five
 * optional index VARIANTs. VB_Reset, VB_Skip and VB_Next follow the IEnumVARIANT Reset/Skip/Next
 * shape under their own DispIds. GetEnumerator at DISPID_NEWENUM is converted by the custom
 * marshaler into an IEnumerator, so foreach works directly.
 */
namespace LanroVio
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("29BB7B1D-6F6B-4494-B89C-4A4F5B73E40B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class PRINEZOVarSetEnumClass : IMOPSVarSetEnum, PRINEZOVarSetEnum, IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Init([In, MarshalAs(UnmanagedType.IDispatch)] object PRINEZOVarSet, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        public virtual extern void VB_Reset();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void VB_Skip([In] int ItemsToSkip);
        /// <summary>
        /// Items comes back as a single VARIANT, and NumberOfItemsFetched reports how many were
        /// delivered. Both are out parameters, so neither needs a value before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern void VB_Next([MarshalAs(UnmanagedType.Struct)] out object Items, out int NumberOfItemsFetched);
    }
}
