/*
 * Declares three COM coclasses so managed code can create and call objects served by a registered
 * COM component: a collection with add, insert, delete, lookup and enumeration members, an
 * enumerator that takes such a collection, and an object that attaches to a model and a column.
 * Every method is extern, so the runtime creates the object from its class GUID and forwards each
 * call under the dispatch IDs given here. Object arguments go across as VARIANTs and object arrays
 * as SAFEARRAYs. A collection reaches the enumerator's Init as an IDispatch, and get_Enum also
 * returns an IDispatch, so these objects meet only through COM. None of the classes has fields, so
 * no state is kept on the managed side.
 */
namespace LanroVio
{
    /// <summary>
    /// ComImport with this Guid makes `new PRINEZOSetClass()` create the object through COM from
    /// that class ID, so the GUID must match the registered server. ClassInterfaceType.None means
    /// no class interface is generated, so callers reach the members through the listed interfaces.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("549B2182-3041-4AFA-A27C-C8BCBD61DD20")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class PRINEZOSetClass : IMOPSSet, PRINEZOSet, System.Collections.IEnumerable
    {
        /// <summary>
        /// Late-bound callers look up members by these dispatch IDs, so each one must match the
        /// server's type library; renumbering one breaks those calls even though the C# still
        /// compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Add([System.Runtime.InteropServices.In] ref object[] ListOfElements);
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern void Addition([System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Value);
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern void Clear();
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern void InsertAfter([System.Runtime.InteropServices.In] int Index, [System.Runtime.InteropServices.In] ref object[] ListOfElements);
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern void InsertBefore([System.Runtime.InteropServices.In] int Index, [System.Runtime.InteropServices.In] ref object[] ListOfElements);
        [System.Runtime.InteropServices.DispId(10)]
        public virtual extern void Multiplication([System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Value);
        [System.Runtime.InteropServices.DispId(11)]
        public virtual extern void Del([System.Runtime.InteropServices.In] ref object[] varpar);
        /// <summary>
        /// DispId -4 is the standard COM new-enum ID; the custom marshaler wraps the IEnumVARIANT
        /// the server returns as an IEnumerator, which is what lets foreach walk this object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(-4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        /// <summary>
        /// SpecialName marks this and the following get_ and set_ methods as accessors of COM
        /// properties that take arguments, which C# cannot declare as properties, so callers invoke
        /// them as ordinary methods.
        /// </summary>
        [System.Runtime.InteropServices.DispId(22)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern double get_DotProduct([System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Vector);
        /// <summary>
        /// When a C# caller omits Start, End or Step, the compiler passes Type.Missing, which
        /// reaches the server as a VARIANT marked as a missing parameter. The result is marshaled
        /// as IDispatch, so it comes back as a COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(23)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern object get_Enum([System.Runtime.InteropServices.In][System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Start, [System.Runtime.InteropServices.In][System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object End, [System.Runtime.InteropServices.In][System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Step);
        [System.Runtime.InteropServices.DispId(24)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern int get_Index([System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Item);
        /// <summary>
        /// get_Item and set_Item share DispId 25 because a COM property's getter and setter are one
        /// member, told apart by the invoke kind, so the two IDs must stay equal.
        /// </summary>
        [System.Runtime.InteropServices.DispId(25)]
        [System.Runtime.CompilerServices.SpecialName]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object get_Item([System.Runtime.InteropServices.In] int Index);
        [System.Runtime.InteropServices.DispId(25)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void set_Item([System.Runtime.InteropServices.In] int Index, [System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object pVal);
        [System.Runtime.InteropServices.DispId(26)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern int get_FindNextIndex([System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Item, [System.Runtime.InteropServices.In] int StartIndex);
        /// <summary>
        /// get_Contains and get_IsIn return int rather than bool, so the caller gets the raw 32-bit
        /// result and must read it as a number.
        /// </summary>
        [System.Runtime.InteropServices.DispId(27)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern int get_Contains([System.Runtime.InteropServices.In] ref object[] varpar);
        [System.Runtime.InteropServices.DispId(29)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern int get_IsIn([System.Runtime.InteropServices.In] ref object[] varpar);
    }
    /// <summary>
    /// Created through COM from its own GUID in the same way as the collection class, with no class
    /// interface generated.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("66B933B5-7B95-4152-97F5-E544BF14EF1A")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class PRINEZOSetEnumClass : IMOPSSetEnum, PRINEZOSetEnum, System.Collections.IEnumerable
    {
        /// <summary>
        /// The set is passed as IDispatch, so the object must be a COM dispatch object such as
        /// PRINEZOSetClass; Start, End and Step are optional like those of get_Enum.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Init([System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object PRINEZOSet, [System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Start, [System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object End, [System.Runtime.InteropServices.Optional][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Step);
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void MoveFirst();
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void MoveNext();
        /// <summary>
        /// FRestricted hides this member from clients that honor the type-library flag, while
        /// foreach in C# still reaches it through IEnumerable.
        /// </summary>
        [System.Runtime.InteropServices.DispId(-4)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    /// <summary>
    /// Implements only its two interfaces and not IEnumerable, so unlike the other two classes it
    /// cannot be used in foreach.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("E70AEA59-942B-421A-B8F5-F8841FE86ECD")]
    public class PRINEZOVarClass : IMOPSVar, PRINEZOVar
    {
        /// <summary>
        /// The model is marshaled as IDispatch, so it must be a COM dispatch object; Col goes
        /// across as a VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Attach([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object PRINEZOModel, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Col);
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void Detach();
        /// <summary>
        /// FHidden keeps this member out of browsers that honor the type-library flag, but it stays
        /// callable; unlike Attach, its column argument is a plain int rather than a VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void SetIMOPSModel([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object IMOPSModel, int lColIndex1);
    }
}
