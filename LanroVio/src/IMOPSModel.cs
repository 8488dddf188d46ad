/*
 * Declares IMOPSModel, the COM interface through which managed code builds, edits, reads, writes
 * and solves a model held by a native object. The model is made of rows, columns and nonzero
 * coefficients. None of the members has a managed body: each call goes through a runtime-generated
 * stub. The stub converts arguments to COM types (VARIANT for object parameters, BSTR for strings,
 * IDispatch pointers, SAFEARRAYs for arrays) and converts results back. All model state lives on
 * the native side. The properties at the end read counts, solver status, results and file
 * locations back after the methods above have built or solved the model.
 */
namespace LanroVio
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// The flags FDual, FNonExtensible and FDispatchable make it a dual interface, so calls bind
    /// through the vtable and the declaration order of every member below must match the type
    /// library exactly. Inserting, removing or reordering a member shifts every later slot and
    /// makes calls land on the wrong native function without any error. Each method lacks
    /// PreserveSig, so a failing HRESULT from the solver surfaces as a COMException instead of a
    /// return code.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("77B9B4A4-4155-4741-9453-B8721CFEF44F")]
    [ComImport()]
    public interface IMOPSModel
    {
        
        /// <summary>
        /// With the default dual layout, Test takes the first slot after the seven inherited
        /// IUnknown and IDispatch slots, so even a rarely used member here cannot be removed.
        /// </summary>
        [DispId(999)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Test();
        
        /// <summary>
        /// Cost and Name travel as VARIANTs. An omitted optional argument reaches the native side
        /// as a missing-parameter VARIANT rather than a null. The Type enum is marshaled as its
        /// underlying integer value.
        /// </summary>
        [DispId(8)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddCol([In()] double LB, [In()] double UB, [In()] PRINEZOColType Type, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object Cost, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object Name);
        
        /// <summary>
        /// The argument is passed as an IDispatch pointer, so it has to be a COM object that
        /// exposes IDispatch.
        /// </summary>
        [DispId(145)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddVar([MarshalAs(UnmanagedType.IDispatch)] [In()] object PRINEZOVar);
        
        /// <summary>
        /// Row comes before Col here, as in get_NZ and set_NZ. The index VARIANT takes its type
        /// from the boxed argument: an int 3 becomes an integer variant and a string becomes a BSTR
        /// variant.
        /// </summary>
        [DispId(37)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddNZ([MarshalAs(UnmanagedType.Struct)] [In()] object Row, [MarshalAs(UnmanagedType.Struct)] [In()] object Col, [In()] double newVal);
        
        /// <summary>
        /// Unlike AddCol there is no type argument, and only the name is optional.
        /// </summary>
        [DispId(12)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRow([In()] double LB, [In()] double UB, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object Name);
        
        [DispId(146)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRes([MarshalAs(UnmanagedType.IDispatch)] [In()] object PRINEZORes);
        
        /// <summary>
        /// The object goes over as IDispatch and the position goes over as a VARIANT, so the boxed
        /// type of Index decides what the native side receives.
        /// </summary>
        [DispId(32)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AttachVar([MarshalAs(UnmanagedType.IDispatch)] [In()] object PRINEZOVar, [MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        [DispId(33)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AttachRes([MarshalAs(UnmanagedType.IDispatch)] [In()] object PRINEZORes, [MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        [DispId(13)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AutoRenameVariables();
        
        [DispId(14)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DelModel();
        
        /// <summary>
        /// Col is a VARIANT, so the same call shape accepts whatever boxed index type the caller
        /// passes.
        /// </summary>
        [DispId(26)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DelCol([MarshalAs(UnmanagedType.Struct)] [In()] object Col);
        
        [DispId(27)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DelRow([MarshalAs(UnmanagedType.Struct)] [In()] object Row);
        
        /// <summary>
        /// The column comes first in this call, the reverse of AddNZ, get_NZ and set_NZ. Swapping
        /// the arguments compiles without complaint.
        /// </summary>
        [DispId(30)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DelNZ([MarshalAs(UnmanagedType.Struct)] [In()] object Col, [MarshalAs(UnmanagedType.Struct)] [In()] object Row);
        
        /// <summary>
        /// The file name is marshaled as a BSTR, and a null string arrives as a null BSTR.
        /// </summary>
        [DispId(151)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExecuteAMPLModel([MarshalAs(UnmanagedType.BStr)] [In()] string MODFileName);
        
        [DispId(25)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void GenFileNames([MarshalAs(UnmanagedType.BStr)] [In()] string FileName);
        
        /// <summary>
        /// Ten of the twelve parameters are out, so the caller must supply a receiving variable for
        /// each one. Each out object receives a VARIANT converted to the matching managed type; for
        /// example, a double variant comes back as a boxed double. Parameters are addressed here by
        /// integer id, while get_Parameter and set_Parameter use a name.
        /// </summary>
        [DispId(47)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void GetParameterInfo([In()] int ParameterID, out int Type, [MarshalAs(UnmanagedType.BStr)] out string Name, [MarshalAs(UnmanagedType.Struct)] out object Min, [MarshalAs(UnmanagedType.Struct)] out object Max, [MarshalAs(UnmanagedType.Struct)] out object Default, [MarshalAs(UnmanagedType.Struct)] out object Value, out int StingLen, out int NumberOfOptions, [MarshalAs(UnmanagedType.BStr)] out string bsDescription, out int lpCategory, out int lpControl);
        
        /// <summary>
        /// Takes the same kind of integer parameter id as GetParameterInfo, plus an option id, and
        /// returns the option's value and name through out parameters.
        /// </summary>
        [DispId(58)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void GetParameterOption([In()] int lParameterID, [In()] int lOptionID, out int lpOptionValue, [MarshalAs(UnmanagedType.BStr)] out string bsOptionName);
        
        [DispId(46)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void KillThread();
        
        [DispId(19)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Optimize();
        
        /// <summary>
        /// The asynchronous start, its stop method and KillThread sit at separate, non-adjacent
        /// slots. Grouping them together in source would shift the slots between them.
        /// </summary>
        [DispId(44)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OptimizeAsync();
        
        /// <summary>
        /// The ref object array is marshaled as a SAFEARRAY of VARIANTs passed by reference. Each
        /// element's boxed type decides its variant type.
        /// </summary>
        [DispId(39)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddObjSum([In()] ref object[] CoeffsAndCols);
        
        /// <summary>
        /// DATFileNames uses the same SAFEARRAY-of-VARIANT form, while the model file name is a
        /// plain BSTR.
        /// </summary>
        [DispId(16)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadAMPLModel([MarshalAs(UnmanagedType.BStr)] [In()] string MODFileName, [In()] ref object[] DATFileNames);
        
        /// <summary>
        /// Unlike ReadAMPLModel, at most one data file is passed, as an optional VARIANT instead of
        /// an array.
        /// </summary>
        [DispId(43)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadMathProgModel([MarshalAs(UnmanagedType.BStr)] [In()] string MODFileName, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object DATFileName);
        
        /// <summary>
        /// FileName and eFileFormat carry no [In] attribute, but a string and an enum passed by
        /// value are marshaled in only, so the behavior matches the attributed members.
        /// </summary>
        [DispId(17)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadModel([MarshalAs(UnmanagedType.BStr)] string FileName, PRINEZOFileFormatType eFileFormat);
        
        [DispId(45)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadMPLModel([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(18)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadProfile([MarshalAs(UnmanagedType.BStr)] [In()] string ProfileName);
        
        /// <summary>
        /// Takes no arguments and returns nothing, so its only effect is on the native object's
        /// state.
        /// </summary>
        [DispId(24)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ResetParameters();
        
        /// <summary>
        /// Each of the three arguments is a VARIANT. Passing a managed array wraps it as a variant
        /// holding a SAFEARRAY.
        /// </summary>
        [DispId(36)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetNZStair([MarshalAs(UnmanagedType.Struct)] [In()] object RowIndices, [MarshalAs(UnmanagedType.Struct)] [In()] object ColIndices, [MarshalAs(UnmanagedType.Struct)] [In()] object Nonzeros);
        
        /// <summary>
        /// Restricted and hidden, so scripting clients cannot call this member. It
        /// stays declared only to keep the vtable slot in place.
        /// </summary>
        [DispId(20)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetRequiresSaveProperties(int bSave);
        
        /// <summary>
        /// pbDirty is an int passed by reference in both directions, so read it after the call
        /// rather than assuming it kept its input value.
        /// </summary>
        [DispId(21)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShowPropertyPage(ref int pbDirty);
        
        [DispId(157)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void StopOptimizeAsync();
        
        /// <summary>
        /// All four bounds are optional VARIANTs. Any subset can be left out, for example by naming
        /// only the arguments that are given, and each omitted one arrives as a missing parameter.
        /// </summary>
        [DispId(48)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void WriteDebugModel([MarshalAs(UnmanagedType.BStr)] string FileName, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object StartRow, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object EndRow, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object StartCol, [Optional()] [In()] [MarshalAs(UnmanagedType.Struct)] object EndCol);
        
        /// <summary>
        /// The same file format enum as ReadModel, marshaled as its integer value.
        /// </summary>
        [DispId(23)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void WriteModel([MarshalAs(UnmanagedType.BStr)] string FileName, PRINEZOFileFormatType eFileFormat);
        
        [DispId(28)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void WriteProfile([MarshalAs(UnmanagedType.BStr)] [In()] string ProfileName);
        
        /// <summary>
        /// The getter and setter share DispId 103, which late-bound callers tell apart by the get
        /// or put invoke flag. In the vtable they are two separate slots, with the getter first.
        /// </summary>
        [DispId(103)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        double get_ColCost([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        /// <summary>
        /// pVal comes last, after the index, which is the parameter order that a property put with
        /// an index uses.
        /// </summary>
        [DispId(103)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ColCost([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [In()] double pVal);
        
        /// <summary>
        /// Takes a VARIANT and returns a plain int that can then be passed back as the index of the
        /// other column members.
        /// </summary>
        [DispId(142)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int get_ColIndex([MarshalAs(UnmanagedType.Struct)] [In()] object ColName);
        
        /// <summary>
        /// FNonBrowsable only hides the member from browsers. It is still
        /// callable and still holds its vtable slot.
        /// </summary>
        [DispId(104)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        double get_ColIPSol([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Same get/set pairing under one DispId as get_ColCost and set_ColCost.
        /// </summary>
        [DispId(105)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        double get_ColLB([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        [DispId(105)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ColLB([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [In()] double pVal);
        
        /// <summary>
        /// Marked non-browsable like get_ColIPSol, with the same effect.
        /// </summary>
        [DispId(106)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        double get_ColLPSol([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Unlike most column members, the index here is a plain int rather than a VARIANT, so a
        /// name cannot be passed. The result is marshaled from a BSTR.
        /// </summary>
        [DispId(107)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        string get_ColName([In()] int Index);
        
        /// <summary>
        /// Takes the same int index as get_ColName, with the new name passed as a BSTR.
        /// </summary>
        [DispId(107)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_ColName([In()] int Index, [MarshalAs(UnmanagedType.BStr)] [In()] string pVal);
        
        [DispId(108)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        double get_ColRedCost([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// The status comes back as an enum converted from its integer value.
        /// </summary>
        [DispId(109)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        PRINEZOColRowStatusType get_ColStatus([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Returns the same column type enum that AddCol and set_ColType take.
        /// </summary>
        [DispId(110)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        PRINEZOColType get_ColType([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        [DispId(110)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ColType([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [In()] PRINEZOColType pVal);
        
        /// <summary>
        /// Upper-bound counterpart of get_ColLB and set_ColLB, sharing DispId 111 between its two
        /// slots.
        /// </summary>
        [DispId(111)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        double get_ColUB([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        [DispId(111)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ColUB([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [In()] double pVal);
        
        /// <summary>
        /// Two VARIANT indices, row first, which addresses a single coefficient.
        /// </summary>
        [DispId(150)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        double get_NZ([MarshalAs(UnmanagedType.Struct)] [In()] object vRow, [MarshalAs(UnmanagedType.Struct)] [In()] object vCol);
        [DispId(150)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_NZ([MarshalAs(UnmanagedType.Struct)] [In()] object vRow, [MarshalAs(UnmanagedType.Struct)] [In()] object vCol, [In()] double pVal);
        
        /// <summary>
        /// The result is a VARIANT converted to object. A SAFEARRAY inside it comes back as a
        /// managed array, which the caller must cast.
        /// </summary>
        [DispId(149)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_NZs([MarshalAs(UnmanagedType.Struct)] [In()] object RowIndices, [MarshalAs(UnmanagedType.Struct)] [In()] object ColIndices);
        /// <summary>
        /// pVal is again a VARIANT, so an array of values passes through as a SAFEARRAY.
        /// </summary>
        [DispId(149)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_NZs([MarshalAs(UnmanagedType.Struct)] [In()] object RowIndices, [MarshalAs(UnmanagedType.Struct)] [In()] object ColIndices, [MarshalAs(UnmanagedType.Struct)] [In()] object pVal);
        
        /// <summary>
        /// Parameters are looked up by name. In set_Parameter, the boxed value type picks the
        /// variant type: passing 5 sends an integer variant while 5.0 sends a double variant.
        /// </summary>
        [DispId(130)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_Parameter([MarshalAs(UnmanagedType.BStr)] [In()] string ParameterName);
        [DispId(130)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Parameter([MarshalAs(UnmanagedType.BStr)] [In()] string ParameterName, [MarshalAs(UnmanagedType.Struct)] [In()] object pVal);
        
        /// <summary>
        /// The returned IDispatch pointer is wrapped as a runtime callable wrapper held in object.
        /// </summary>
        [DispId(148)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object get_Res([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        /// <summary>
        /// The replacement object must expose IDispatch, the same form that get_Res returns.
        /// </summary>
        [DispId(148)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Res([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [MarshalAs(UnmanagedType.IDispatch)] [In()] object pVal);
        
        /// <summary>
        /// One of the non-browsable row result getters; it is still callable by name.
        /// </summary>
        [DispId(138)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        double get_RowDual([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Row counterpart of get_ColIndex, returning an int from a VARIANT name.
        /// </summary>
        [DispId(144)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int get_RowIndex([MarshalAs(UnmanagedType.Struct)] [In()] object RowName);
        
        [DispId(137)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        double get_RowIPSol([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Row members mirror the column members: a VARIANT index, and a shared DispId for each
        /// get/set pair.
        /// </summary>
        [DispId(133)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        double get_RowLHS([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        [DispId(133)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_RowLHS([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [In()] double pVal);
        
        [DispId(136)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        double get_RowLPSol([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Like get_ColName, this takes a plain int index only.
        /// </summary>
        [DispId(135)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        string get_RowName([In()] int Index);
        
        [DispId(135)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        void set_RowName([In()] int Index, [MarshalAs(UnmanagedType.BStr)] [In()] string pVal);
        
        /// <summary>
        /// Returns the same status enum as get_ColStatus.
        /// </summary>
        [DispId(139)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
        PRINEZOColRowStatusType get_RowStatus([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        
        /// <summary>
        /// Reads and writes under DispId 134, separate from the LHS pair at 133.
        /// </summary>
        [DispId(134)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        double get_RowRHS([MarshalAs(UnmanagedType.Struct)] [In()] object Index);
        [DispId(134)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_RowRHS([MarshalAs(UnmanagedType.Struct)] [In()] object Index, [In()] double pVal);
        
        /// <summary>
        /// Hidden. bsName is a BSTR passed by reference, so the native side may rewrite
        /// the caller's string.
        /// </summary>
        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void _AddVarSetElement([MarshalAs(UnmanagedType.BStr)] [In()] ref string bsName, [MarshalAs(UnmanagedType.IDispatch)] object pIMOPSVarSet);
        
        /// <summary>
        /// Mirrors _AddVarSetElement with a ResSet object; the name is a by-reference BSTR in the
        /// same way.
        /// </summary>
        [DispId(38)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void _AddResSetElement([MarshalAs(UnmanagedType.BStr)] [In()] ref string bsName, [MarshalAs(UnmanagedType.IDispatch)] object pIMOPSResSet);
        
        /// <summary>
        /// The result comes back only through the out int, which the caller must receive into a
        /// variable.
        /// </summary>
        [DispId(140)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void VarSetStartIndex([MarshalAs(UnmanagedType.IDispatch)] [In()] object pIMOPSVarSet, out int Index1);
        
        [DispId(141)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ResSetStartIndex([MarshalAs(UnmanagedType.IDispatch)] [In()] object pIMOPSResSet, out int Index1);
        
        /// <summary>
        /// Every argument after lIndex0 is passed by reference, so each one has to be a variable,
        /// including the enum and the BSTR name.
        /// </summary>
        [DispId(15)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void _ChangeCol([In()] int lIndex0, [In()] ref double pdLB, [In()] ref double pdUB, [In()] ref PRINEZOColType peType, [In()] ref double pdCost, [MarshalAs(UnmanagedType.BStr)] [In()] ref string pbsName);
        
        /// <summary>
        /// The row form has no type or cost argument, matching how AddRow differs from AddCol.
        /// </summary>
        [DispId(31)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void _ChangeRow([In()] int lIndex0, [In()] ref double pdLB, [In()] ref double pdUB, [MarshalAs(UnmanagedType.BStr)] [In()] ref string pbsName);
        
        /// <summary>
        /// Hidden like the other underscore members; the set object goes over as IDispatch.
        /// </summary>
        [DispId(34)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void _ClearPRINEZOResSet([MarshalAs(UnmanagedType.IDispatch)] [In()] object PRINEZOResSet);
        
        [DispId(35)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void _ClearPRINEZOVarSet([MarshalAs(UnmanagedType.IDispatch)] [In()] object PRINEZOVarSet);
        
        /// <summary>
        /// FHidden hides this from browsers but, unlike SetRequiresSaveProperties, it is not
        /// restricted.
        /// </summary>
        [DispId(40)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void ReadAMPLStub([MarshalAs(UnmanagedType.BStr)] string StubFileName);
        
        /// <summary>
        /// Declared last among the type library members, so any new member has to go below it.
        /// </summary>
        [DispId(41)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void _WriteAMPLSolStub([MarshalAs(UnmanagedType.BStr)] string StubFileName);
    
        // The members below are properties the studio reads and writes that the type library
        // declarations above did not carry; they follow every declared slot, so the slots above
        // keep their order. DispIds 201-221 are not used by any member above.

        [DispId(201)]
        int NumberOfRows { get; }

        /// <summary>
        /// A get-only property takes one vtable slot for its getter.
        /// </summary>
        [DispId(202)]
        int NumberOfCols { get; }

        [DispId(203)]
        int NumberOfNZ { get; }

        [DispId(204)]
        int NumberOfParameters { get; }

        /// <summary>
        /// Exposed as int rather than bool, so no boolean conversion happens in marshaling and the
        /// raw value reaches the caller.
        /// </summary>
        [DispId(205)]
        int IsIPModel { get; }

        /// <summary>
        /// Returned as an enum converted from its integer value, separate from the solution status
        /// read next.
        /// </summary>
        [DispId(206)]
        PRINEZOSolverStatusTyp SolverStatus { get; }

        [DispId(207)]
        PRINEZOSolutionStatusTyp SolutionStatus { get; }

        /// <summary>
        /// A null BSTR from the native side arrives as a null string, so check for null before
        /// using the message.
        /// </summary>
        [DispId(208)]
        string LastSolverMessage { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Read-only double with no index; its IP counterpart follows it.
        /// </summary>
        [DispId(209)]
        double LPObjFunctValue { get; }

        [DispId(210)]
        double IPObjFunctValue { get; }

        [DispId(211)]
        string AMPLOutputBuffer { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// A get/set property takes two slots, getter then setter, so turning it read-only would
        /// shift every slot after it.
        /// </summary>
        [DispId(212)]
        int AMPLOutputBufferMaxSize { get; set; }

        /// <summary>
        /// Each location property marshals its value as a BSTR in both directions.
        /// </summary>
        [DispId(213)]
        string LocationOfMOPSDLL { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(214)]
        string LocationOfAMPLEXE { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(215)]
        string LocationOfMOPSAMPLEXE { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(216)]
        string LocationOfMathProgDLL { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Read-only, so it has a single slot, unlike the location properties around it.
        /// </summary>
        [DispId(217)]
        string MOPSDLLVersion { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// An int like IsIPModel, read without conversion.
        /// </summary>
        [DispId(218)]
        int IsMPLAvailable { get; }

        /// <summary>
        /// Read and write, so it takes two slots.
        /// </summary>
        [DispId(219)]
        string MPLWorkingDirectory { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Read alongside MPLErrorMessage, the last slot of the interface.
        /// </summary>
        [DispId(220)]
        int MPLErrorLine { get; }

        /// <summary>
        /// Last member; new members can only be added after it without moving existing slots.
        /// </summary>
        [DispId(221)]
        string MPLErrorMessage { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }
}
