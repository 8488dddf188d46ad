/*
 * Declares the COM enumerator interface that walks a variable set's elements, optionally narrowed
 * by indices. It exposes a .NET IEnumerator alongside Reset, Skip and Next calls in the style of
 * IEnumVARIANT.
 */
namespace LanroVio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("9D684BB4-5617-4648-8F67-A26783910779"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSVarSetEnum : System.Collections.IEnumerable
    {
        /// <summary>
        /// DispId -4 with the custom marshaler lets foreach iterate this enumerator as an
        /// IEnumerator.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        System.Collections.IEnumerator GetEnumerator();
        /// <summary>
        /// PRINEZOVarSet is the set to enumerate. The optional indices restrict which elements are
        /// walked, under the same rules as the set's indexed properties.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Init([In, MarshalAs(UnmanagedType.IDispatch)] object PRINEZOVarSet, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void VB_Reset();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void VB_Skip([In] int ItemsToSkip);
        /// <summary>
        /// Items comes back as one VARIANT, and NumberOfItemsFetched says how many entries in it
        /// are valid.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void VB_Next([MarshalAs(UnmanagedType.Struct)] out object Items, out int NumberOfItemsFetched);
    }
}
