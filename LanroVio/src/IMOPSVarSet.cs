/*
 * Declares the managed view of a COM dual interface for a set of variables indexed by up to five
 * index sets, so .NET code can call the COM object both early-bound and through IDispatch. Each
 * named value is an indexed property whose get and put halves share one DispId, and values cross
 * the boundary as VARIANTs. The members split into setup (Init, Clear), per-element values and
 * results selected by five optional indices, index-set inspection by integer position, and element
 * objects reached by key or by index. Enumeration is bridged from IEnumVARIANT to a .NET
 * IEnumerator.
 */
namespace LanroVio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid means instances are created by COM, not by managed code. For a dual
    /// interface the runtime calls members in their declared order, so the member order below must
    /// match the COM interface exactly; reordering or inserting a member would call the wrong slot.
    /// </summary>
    [ComImport, Guid("E1BE4D3C-3BD5-4FF6-8447-62F58D120907"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSVarSet : System.Collections.IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard new-enum DISPID. The custom marshaler wraps the returned
        /// IEnumVARIANT as an IEnumerator, which is what lets foreach walk the set. FRestricted
        /// marks the member as restricted in the type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))]
        System.Collections.IEnumerator GetEnumerator();
        /// <summary>
        /// The owning model arrives as an IDispatch and the name as a BSTR. The index sets are an
        /// object array passed by reference, which marshals as a SAFEARRAY of VARIANTs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Init([In, MarshalAs(UnmanagedType.IDispatch)] object PRINEZOModel, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In] ref object[] Indexsets);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void Clear();
        /// <summary>
        /// Property put for UB. The five optional VARIANT indices pick the element, and pVal, which
        /// comes last and is required, carries the new value. It shares DispId 12 with get_UB, so
        /// late-bound callers see one UB property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        void set_UB([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        object get_UB([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Cost follows the same indexing and get/put pairing as UB, under DispId 13.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        void set_Cost([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        object get_Cost([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Type follows the same pattern under DispId 14. The value is an untyped VARIANT, so its
        /// accepted range is decided by the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        void set_Type([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        object get_Type([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Status, IPSol, LPSol and RedCost have only a get accessor here, so they are read-only
        /// through this interface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        object get_Status([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        object get_IPSol([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        object get_LPSol([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        object get_RedCost([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// The index set is chosen by a plain int position rather than a VARIANT, and the call
        /// returns its element count. Together with get_IndexsetElement it lets a caller walk an
        /// index set's elements by position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        int get_SizeOfIndexset([In] int Indexset);
        /// <summary>
        /// Elements are located by integer position but come back as BSTR names.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        string get_IndexsetElement([In] int Indexset, [In] int Element);
        /// <summary>
        /// Returns an IDispatch object and takes the same five optional indices as
        /// IMOPSVarSetEnum.Init.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object get_Enum([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Takes a single int, unlike the five-VARIANT indexing of the value properties.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        string get_VarName([In] int Index);
        /// <summary>
        /// Item uses one VARIANT key to return an IDispatch element. Its get and put halves share
        /// DispId 0x1a.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        object get_Item([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Item([In, MarshalAs(UnmanagedType.Struct)] object Index, [In, MarshalAs(UnmanagedType.IDispatch)] object pVal);
        /// <summary>
        /// DispId 0 is DISPID_VALUE, which makes ItemByIndex the default property. Late-bound
        /// callers that index the set object directly reach this accessor with up to five indices.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object get_ItemByIndex([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Put half of the default property. The element is passed as IDispatch, the same form
        /// get_ItemByIndex returns.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ItemByIndex([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.IDispatch)] object pVal);
    }
}
