/*
 * Declares managed views of five COM interfaces so .NET code can call a COM server through runtime
 * callable wrappers. The five are IMOPSRes, IMOPSResSet, IMOPSResSetEnum, IMOPSSeries and
 * IMOPSSeriesEnum. None of the methods has a body: early-bound calls go through the vtable slot
 * set by declaration order, and late-bound callers reach the same methods through the
 * DispIdAttribute values. IMOPSResSet.get_Enum returns an IDispatch and takes the same five
 * optional VARIANT indexes as IMOPSResSetEnum.Init, which receives a set as IDispatch. Three of
 * the interfaces expose DISPID -4, so a C# foreach can walk them. Compiler warning 1591 for
 * missing XML comments is turned off for the file.
 */
#pragma warning disable 1591

namespace LanroVio
{
    /// <summary>
    /// Dual interface: FDispatchable, FDual and FNonExtensible. No InterfaceType
    /// attribute is given, so the runtime binds early through the vtable. The methods must
    /// therefore stay in the type library's order. Inserting, removing or reordering a member
    /// shifts every later slot and calls the wrong native method, with no error from the compiler.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("04FD15CB-C6D7-445B-A745-8145A71225C0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSRes
    {
        
        /// <summary>
        /// Attach receives the model as IDispatch and Row as a VARIANT, so Row may hold any
        /// Automation type. Counting from zero, the three IUnknown slots and four IDispatch slots
        /// come first. That places Attach in slot 7 and Sum, the last member, in slot 13.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Attach([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object PRINEZOModel, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Row);
        
        /// <summary>
        /// Takes no arguments and returns nothing. As with every method in this file, a failing
        /// HRESULT from the server reaches the caller as a thrown exception, not as a return value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Detach();
        
        /// <summary>
        /// Bound is a double passed by value, so InAttribute adds nothing here. On IMOPSResSet the
        /// methods with the same names take Bound as a VARIANT and also take indexes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void SetLT([System.Runtime.InteropServices.In()] double Bound);
        
        /// <summary>
        /// SetLT, SetEQ and SetGT have identical signatures, so swapping two of their declarations
        /// still compiles. Early-bound callers would then silently run the other native method,
        /// while late-bound callers would still work because they go by DISPID.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void SetEQ([System.Runtime.InteropServices.In()] double Bound);
        
        /// <summary>
        /// Slot 11, counted from zero. The hidden SetIMOPSModel follows in slot 12 and must stay
        /// between this method and Sum.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void SetGT([System.Runtime.InteropServices.In()] double Bound);
        
        /// <summary>
        /// Hidden, so scripting and object browsers do not list this member. It still
        /// occupies a vtable slot and must stay in place.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void SetIMOPSModel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object IMOPSModel, int lRowIndex1);
        
        /// <summary>
        /// The object[] is marshaled by reference as a SAFEARRAY of VARIANTs, and each element is
        /// converted to a VARIANT on the way in. The same DISPID, 7, means a different member on
        /// IMOPSResSet.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void Sum([System.Runtime.InteropServices.In()] ref object[] CoeffsAndCols);
    }

    /// <summary>
    /// A dual interface bound through the vtable like IMOPSRes, so declaration order fixes every
    /// slot. GetEnumerator comes first after IDispatch and set_ItemByIndex comes last. The DISPIDs
    /// skip 7 to 11, 17, 18 and 22; that does not affect early binding. Each property's getter and
    /// setter share one DISPID but occupy separate slots.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("8148FE3C-1208-460E-9B17-18C13DDA5050")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSResSet : System.Collections.IEnumerable
    {
        /// <summary>
        /// DISPID -4 is the standard DISPID_NEWENUM, and FRestricted hides the member from
        /// scripting callers. The custom marshaler wraps the IEnumVARIANT that the server returns
        /// as an IEnumerator, so a C# foreach over the set runs through this slot and yields each
        /// VARIANT as an object.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// The model arrives as IDispatch, Name as a BSTR, and Indexsets as a SAFEARRAY of VARIANTs
        /// passed by reference.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Init([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object PRINEZOModel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.InAttribute()] ref object[] Indexsets);
        
        /// <summary>
        /// No arguments. Its slot sits between Init and SetLT and must stay there.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Clear();
        
        /// <summary>
        /// Bound and all five indexes are VARIANTs. An index left out in C# is filled with
        /// Type.Missing, which the marshaler sends as a missing-argument VARIANT. One declaration
        /// can therefore address anywhere from zero to five index positions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void SetLT([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Bound, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// For example, SetEQ(5.0, "a") sends Index1 as the string "a" and sends Index2 to Index5
        /// as missing. This works because the compiler supplies Type.Missing for each omitted
        /// optional object parameter.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void SetEQ([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Bound, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Same signature as SetLT and SetEQ on this interface. A reorder among the three compiles
        /// cleanly but binds early callers to the wrong native method.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void SetGT([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Bound, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Uses the same array marshaling as IMOPSRes.Sum but sits at DISPID 6 here, not 7. A
        /// DISPID cached for one interface must not be reused on the other.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void Sum([System.Runtime.InteropServices.InAttribute()] ref object[] CoeffsAndCols);

        /// <summary>
        /// The write half of the property at DISPID 12, declared before its getter, which is the
        /// reverse of the Item pairs below. Each half has its own slot, so keep this order. pVal
        /// comes last and is required. A C# caller using fewer indexes must pass Type.Missing for
        /// the unused ones or name the value, as in set_UB("a", pVal: 10.0).
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void set_UB([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object pVal);
        
        /// <summary>
        /// The read half of DISPID 12. Late-bound callers see a single property, UB, while
        /// early-bound callers call get_UB directly with the same five optional indexes as set_UB.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_UB([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Returns a VARIANT converted to object. The declaration fixes no runtime type, so callers
        /// must test or cast the result.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_Status([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// get_Status, get_IPSol, get_LPSol and get_Dual share one signature and differ only in
        /// slot and in DISPIDs 13 to 16. They can be misordered with no compiler error.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_IPSol([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Its slot lies between get_IPSol and get_Dual. Like its neighbours, it returns whatever
        /// VARIANT the server supplies, converted to object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_LPSol([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Last of the getters at DISPIDs 13 to 16. The skipped DISPIDs 17 and 18 that follow do
        /// not shift any vtable slot.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object get_Dual([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Index set numbers here are plain 32-bit ints passed by value, unlike the VARIANT indexes
        /// of the other members. Any failure comes back as an exception, not as a special count.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        int get_SizeOfIndexset([System.Runtime.InteropServices.InAttribute()] int Indexset);
        
        /// <summary>
        /// The returned BSTR is copied into a managed string and then freed by the marshaler. This
        /// declaration does not fix whether Element counts from zero or one.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_IndexsetElement([System.Runtime.InteropServices.InAttribute()] int Indexset, [System.Runtime.InteropServices.InAttribute()] int Element);
        
        /// <summary>
        /// Returns an IDispatch. The five optional VARIANT indexes match those that
        /// IMOPSResSetEnum.Init accepts after its set argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_Enum([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// Takes one required VARIANT index, unlike the five optional indexes of ItemByIndex. Reads
        /// at DISPID 23 and returns an IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_Item([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index);
        
        /// <summary>
        /// The write half of DISPID 23, declared after its getter. pVal must be an object the
        /// marshaler can expose as IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        void set_Item([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pVal);
        
        /// <summary>
        /// DISPID 0 makes this the default member, so a late-bound caller can index the set
        /// directly without naming the member. Early-bound C# callers must still call
        /// get_ItemByIndex by name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_ItemByIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// The last slot of the interface. As with set_UB, the required pVal follows five optional
        /// indexes, so C# callers pass Type.Missing for unused positions or name pVal.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        void set_ItemByIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pVal);
    }

    /// <summary>
    /// VB_Reset, VB_Skip and VB_Next name the Reset, Skip and Next steps of an IEnumVARIANT and
    /// expose them through IDispatch. GetEnumerator again holds the first slot, ahead of Init.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("2C742975-DE98-4E1C-BFD3-221B5486133A")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSResSetEnum : System.Collections.IEnumerable
    {
        /// <summary>
        /// Uses the same DISPID -4 and custom marshaler as on IMOPSResSet, so a C# foreach works
        /// directly on an object of this interface.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// The set arrives as IDispatch, followed by five optional VARIANT indexes. Any index that
        /// is omitted is sent as a missing-argument VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Init([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object PRINEZOResSet, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index5);
        
        /// <summary>
        /// No arguments. It sits between Init and VB_Skip, and moving it would shift both its own
        /// slot and VB_Skip's.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void VB_Reset();
        
        /// <summary>
        /// ItemsToSkip is an int passed by value. The runtime turns only failure HRESULTs into
        /// exceptions and discards success codes such as S_FALSE, so from C# a short skip looks the
        /// same as a full one.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void VB_Skip([System.Runtime.InteropServices.InAttribute()] int ItemsToSkip);

        /// <summary>
        /// The server fills both out arguments: Items comes back as a VARIANT converted to object,
        /// and NumberOfItemsFetched as an int. Unlike IEnumVARIANT.Next, the caller passes in no
        /// requested count.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void VB_Next([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Items, out int NumberOfItemsFetched);
    }

    /// <summary>
    /// Here Init is declared before GetEnumerator, the reverse of IMOPSResSet and IMOPSResSetEnum.
    /// Init therefore takes the first slot after IDispatch and GetEnumerator the second.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4DE4765C-CB02-4285-A13E-FD8CA6CF2CE6")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSSeries : System.Collections.IEnumerable
    {
        
        /// <summary>
        /// Start and End are doubles passed by value, and Step is an optional VARIANT. Init(1.0,
        /// 5.0) sends Step as a missing VARIANT, while Init(1.0, 5.0, 0.5) sends a double.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Init(double Start, double End, [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Step);

        /// <summary>
        /// Lets a C# foreach run over the series through DISPID -4. Each item arrives as an object
        /// converted from its VARIANT.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cu" +
            "stomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// Unlike IMOPSResSetEnum, this interface does not derive from IEnumerable and has no DISPID -4
    /// member, so foreach cannot be used on it. Its single method occupies the first slot after
    /// IDispatch.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("48F107B8-B985-4A5F-A95C-E064D82885FC")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMOPSSeriesEnum
    {

        /// <summary>
        /// Hidden, and Step is required here, whereas it is optional on IMOPSSeries.Init.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void Init(double Start, double End, double Step);
    }
}
