#pragma warning disable 1591

namespace LanroVio
{
    /// <summary>
    /// With no InterfaceType attribute, the interface defaults to dual, and FDual marks it dual in
    /// the type library too, so calls go through the vtable. The member order below must match the
    /// COM layout slot for slot: moving, adding or removing a member shifts every later slot and
    /// sends calls to the wrong native method.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5374645B-89A5-4AE5-9247-27031E28118C")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSArray : System.Collections.IEnumerable
    {
        /// <summary>
        /// Object parameters marshaled as Struct travel as VARIANTs, so the callee decides what
        /// value types it accepts here; the managed signature does not restrict them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void AddMatrix([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Matrix);

        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void AddScalar([System.Runtime.InteropServices.In()] double Value);

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void Clear();

        /// <summary>
        /// Unlike most other parameters, this one has no In attribute, so it gets the default
        /// marshaling direction for a by-value VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void CloneFrom([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Array);

        /// <summary>
        /// A by-reference object array marshals as a SAFEARRAY of VARIANTs. The In attribute limits
        /// marshaling to caller-to-callee, so changes the component makes to the array are not
        /// copied back into the managed array.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void Init([System.Runtime.InteropServices.In()] ref object[] ListOfIndexsets);

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void MultiplyScalar([System.Runtime.InteropServices.In()] double Value);

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void MultiplyMatrices([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Matrix1, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Matrix2);

        /// <summary>
        /// Marshaled the same way as Init's list: in only, so the caller's array stays unchanged on
        /// return.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void SetValues([System.Runtime.InteropServices.In()] ref object[] ListOfValues);

        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void TransposeMatrix();

        /// <summary>
        /// DispId -4 is the standard new-enum ID that late-bound For Each uses. The custom
        /// marshaler wraps the native IEnumVARIANT in a managed IEnumerator, so foreach works on
        /// this interface, which also inherits IEnumerable.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, C" +
            "ustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Property getter exposed as a plain method. It takes up to five VARIANT indexes, each
        /// marked Optional, so C# callers can omit trailing ones and a missing-value VARIANT is
        /// sent in their place.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_ValueByNumIndex([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);

        /// <summary>
        /// Shares DispId 10 with the getter because both halves belong to one property, a get and a
        /// put. The value to store comes last, after all five index slots, so callers that pass
        /// fewer indexes must still place the value in the sixth position.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void set_ValueByNumIndex([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object pVal);

        /// <summary>
        /// Returns a 32-bit count for the given index set position; what counts as a valid
        /// position, and what happens outside it, is left to the component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        int get_SizeOfIndexset([System.Runtime.InteropServices.In()] int Indexset);

        /// <summary>
        /// The BStr return is converted to a managed string, and the native string is freed by the
        /// marshaler.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_IndexsetElement([System.Runtime.InteropServices.In()] int Indexset, [System.Runtime.InteropServices.In()] int Element);

        /// <summary>
        /// Same DispId as the getter, forming the put half of one indexed string property; the new
        /// value is sent as a BSTR after both integer positions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void set_IndexsetElement([System.Runtime.InteropServices.In()] int Indexset, [System.Runtime.InteropServices.In()] int Element, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);

        /// <summary>
        /// The single argument is one string naming the full index, as opposed to the positional
        /// VARIANT indexes of get_ValueByNumIndex.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_ValueByFullIndexName([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Indexname);

        /// <summary>
        /// The return is marshaled as IDispatch, so callers get a late-bound object and must cast
        /// or use dynamic to reach a typed interface. Its indexes follow the same five-slot
        /// optional pattern as the value accessors.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_Enum([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
    }

    /// <summary>
    /// Dual and non-extensible like IMOPSArray, so the same rule applies: member order here fixes
    /// the vtable slots.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("2F7DA439-C0D1-4B95-B823-090C581819D1")]
    public interface IMOPSArrayEnum : System.Collections.IEnumerable
    {
        /// <summary>
        /// Declared first, so it takes the first slot after the IDispatch methods. FRestricted
        /// hides it in the type library from macro and scripting callers, while the -4 ID still
        /// lets For Each and managed foreach reach it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, C" +
            "ustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Takes the array as a raw IDispatch reference rather than as IMOPSArray, so any dispatch
        /// object can be passed here; the five optional VARIANT indexes follow in the same order as
        /// in get_Enum.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Init([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pIMOPSArray, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);

        /// <summary>
        /// Neither move method returns a value, so any position or end-of-data state stays inside
        /// the component; managed callers that need the elements go through GetEnumerator.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void MoveFirst();

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void MoveNext();
    }
}
