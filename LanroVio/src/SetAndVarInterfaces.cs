/*
 * Declares three COM interfaces that are imported rather than implemented, so managed code can
 * call a set object, an enumerator over such a set and a variable object that live in a COM
 * server. Each method is an internal call that the runtime forwards to the COM object, through the
 * vtable or, for late binding, through IDispatch using its DispId. Parameters marked Struct travel
 * as VARIANTs, object arrays as SAFEARRAYs of VARIANTs, and objects marked IDispatch as dispatch
 * pointers. Both set interfaces expose a DispId -4 enumerator, so foreach works over them.
 */
namespace LanroVio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Because this imported interface is dual, the order of its members sets the vtable slots the
    /// runtime calls. Reordering, inserting or removing a member would send calls to the wrong COM
    /// method.
    /// </summary>
    [ComImport()]
    [Guid("ED6EF218-845E-4d70-9518-633BB838312E")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSSet : System.Collections.IEnumerable
    {
        /// <summary>
        /// The array goes over as a SAFEARRAY passed by reference, but it is marked In, so the
        /// marshaler copies it only toward the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void Add([In] ref object[] ListOfElements);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Addition([In, MarshalAs(UnmanagedType.Struct)] object Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void InsertAfter([In] int Index, [In] ref object[] ListOfElements);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void InsertBefore([In] int Index, [In] ref object[] ListOfElements);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        void Multiplication([In, MarshalAs(UnmanagedType.Struct)] object Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        void Del([In] ref object[] varpar);
        /// <summary>
        /// DispId -4 is the standard new-enum member. The custom marshaler wraps the IEnumVARIANT
        /// that the COM object returns in an IEnumerator, and new hides the inherited IEnumerable
        /// method so that this marshaling applies.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new System.Collections.IEnumerator GetEnumerator();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        double get_DotProduct([In, MarshalAs(UnmanagedType.Struct)] object Vector);
        /// <summary>
        /// Start, End and Step are optional. The result comes back as a bare dispatch pointer, so
        /// callers must cast it or late-bind it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object get_Enum([In, Optional, MarshalAs(UnmanagedType.Struct)] object Start, [In, Optional, MarshalAs(UnmanagedType.Struct)] object End, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Step);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        int get_Index([In, MarshalAs(UnmanagedType.Struct)] object Item);
        /// <summary>
        /// get_Item and set_Item share DispId 25, which makes them the getter and setter of one
        /// indexed Item property for late-bound callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_Item([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        void set_Item([In] int Index, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        int get_FindNextIndex([In, MarshalAs(UnmanagedType.Struct)] object Item, [In] int StartIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        int get_Contains([In] ref object[] varpar);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        int get_IsIn([In] ref object[] varpar);
    }
    
    [ComImport()]
    [Guid("DD6308C0-8832-4bb2-BE03-CF614482C245")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSSetEnum : System.Collections.IEnumerable
    {
        /// <summary>
        /// Takes the set as a dispatch pointer, plus the same optional Start, End and Step
        /// arguments that IMOPSSet.get_Enum accepts.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void Init([In, MarshalAs(UnmanagedType.IDispatch)] object PRINEZOSet, [Optional, MarshalAs(UnmanagedType.Struct)] object Start, [Optional, MarshalAs(UnmanagedType.Struct)] object End, [Optional, MarshalAs(UnmanagedType.Struct)] object Step);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void MoveFirst();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void MoveNext();
        /// <summary>
        /// The Restricted flag keeps scripting clients from calling this member directly, while
        /// foreach still reaches it through IEnumerable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// Attach takes a model as a dispatch pointer and a column value as a VARIANT, and Detach takes
    /// no arguments.
    /// </summary>
    [ComImport()]
    [Guid("F0887057-41D9-47e3-9045-8F3AD9F57B71")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSVar
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void Attach([MarshalAs(UnmanagedType.IDispatch)] object PRINEZOModel, [MarshalAs(UnmanagedType.Struct)] object Col);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void Detach();
        /// <summary>
        /// Hidden in the type library, so object browsers don't list it, but it still occupies the
        /// vtable slot after Detach and must stay there.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(3)]
        void SetIMOPSModel([MarshalAs(UnmanagedType.IDispatch)] object IMOPSModel, int lColIndex1);
    }
}
