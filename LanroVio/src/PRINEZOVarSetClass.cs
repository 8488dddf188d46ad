/*
 * Exposes a COM variable set to managed code as a runtime callable wrapper. Every method is
 * extern, so the runtime sends each call to the COM object and converts the arguments and results:
 * object parameters become VARIANTs, strings become BSTRs and object handles become IDispatch.
 * Init receives an IDispatch model, a name and an array of index sets. The element accessors then
 * take up to five optional index VARIANTs. Get/set pairs share a DispId because they are the read
 * and write halves of one COM property, and GetEnumerator with IEnumerable lets C# foreach walk
 * the set.
 */
namespace LanroVio
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because of ComImport with this Guid, new PRINEZOVarSetClass() asks COM to create an object
    /// with that CLSID rather than building a managed instance. ClassInterfaceType.None means no
    /// class interface is generated, so COM clients reach the object only through the listed
    /// interfaces.
    /// </summary>
    [ComImport, Guid("A21E7EA4-2A9A-426D-BA53-ABB95DA85537"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class PRINEZOVarSetClass : IMOPSVarSet, PRINEZOVarSet, IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard DISPID_NEWENUM slot. The COM side hands back an IEnumVARIANT,
        /// and EnumeratorToEnumVariantMarshaler wraps it as the IEnumerator that foreach uses.
        /// FRestricted keeps the member out of macro-language and browser views.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        /// <summary>
        /// Indexsets is passed by reference, so it crosses as a SAFEARRAY of VARIANTs in both
        /// directions, and anything the COM side writes back replaces the caller's array. The model
        /// is typed only as IDispatch, so nothing at compile time checks what object is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Init([In, MarshalAs(UnmanagedType.IDispatch)] object PRINEZOModel, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In] ref object[] Indexsets);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void Clear();
        /// <summary>
        /// The value comes last, after the five optional indices, following the COM property-put
        /// rule that the new value is the final argument. For a variable over two index sets,
        /// set_UB(1, 2, pVal: 10.0) sends Index3 to Index5 as Type.Missing, which COM sees as
        /// omitted parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        public virtual extern void set_UB([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        /// <summary>
        /// This shares DispId 12 with set_UB, so through IDispatch they form one UB property. A
        /// caller reading an element indexed by one set passes only Index1.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_UB([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Cost uses the same index convention as UB. The value is an untyped VARIANT, so whatever
        /// numeric or other type the caller boxes is passed through unchanged in form.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        public virtual extern void set_Cost([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        /// <summary>
        /// The getter returns a boxed object, so the caller must cast it to the expected type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Cost([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Type follows the same five-index put pattern under DispId 14.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        public virtual extern void set_Type([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Type([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// Status, IPSol, LPSol and RedCost have only getters here, so they are read-only from
        /// managed code. Each returns one boxed VARIANT for the element picked by the indices.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_Status([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// IPSol and LPSol are separate DispIds (16 and 17), so each is its own property on the COM
        /// side and not one property with a mode argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(16)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_IPSol([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(17)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_LPSol([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// RedCost follows the same read-only, five-index pattern under DispId 18.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(18)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_RedCost([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// This accessor takes a plain int instead of a VARIANT index and returns an int count.
        /// Paired with get_IndexsetElement, it lets a caller list an index set's elements.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(21)]
        public virtual extern int get_SizeOfIndexset([In] int Indexset);
        /// <summary>
        /// The lookup takes integer positions, but the result is a BSTR converted to a .NET string,
        /// so elements come back as text.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_IndexsetElement([In] int Indexset, [In] int Element);
        /// <summary>
        /// The five optional indices match those of PRINEZOVarSetEnumClass.Init after its set
        /// argument. The result is a bare IDispatch, so the caller must cast it or use late
        /// binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(23)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object get_Enum([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// This takes a single int instead of the five index VARIANTs, so names are looked up by
        /// one flat position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(24)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_VarName([In] int Index);
        /// <summary>
        /// DispId 0 makes ItemByIndex the default member, so late-bound clients that index the
        /// object directly land here. Elements travel as IDispatch objects, unlike UB or Cost,
        /// which carry plain VARIANT values.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object get_ItemByIndex([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5);
        /// <summary>
        /// pVal is marshalled as IDispatch, so it must be a COM-visible object and not a plain
        /// number or string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0)]
        public virtual extern void set_ItemByIndex([In, Optional, MarshalAs(UnmanagedType.Struct)] object Index1, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index2, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index3, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index4, [In, Optional, MarshalAs(UnmanagedType.Struct)] object Index5, [In, MarshalAs(UnmanagedType.IDispatch)] object pVal);
        /// <summary>
        /// Item (DispId 26) takes one VARIANT key instead of five positional indices.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(26)]
        public virtual extern void set_Item([In, MarshalAs(UnmanagedType.Struct)] object Index, [In, MarshalAs(UnmanagedType.IDispatch)] object pVal);
        /// <summary>
        /// This is the getter half of Item. It returns an IDispatch object, like get_ItemByIndex,
        /// rather than a value VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(26)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object get_Item([In, MarshalAs(UnmanagedType.Struct)] object Index);
    }
}
