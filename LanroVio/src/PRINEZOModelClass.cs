/*
 * Binds the engine's model object to .NET as a COM-imported class. Every member is extern with no
 * managed body, and the runtime forwards each call through the IMOPSModel member it implicitly
 * implements by name and signature, so renaming one or changing its signature here breaks that
 * match at compile time. new PRINEZOModel() or new PRINEZOModelClass() activates the COM class
 * with this class's Guid. ClassInterfaceType.None means no class interface is generated, so COM
 * clients reach the object only through IMOPSModel. ComSourceInterfaces lists _IMOPSModelEvents as
 * the outgoing interface. That list is null-separated and ends in a double null. The
 * OptimizationFinished event hooks into it.
 */
namespace LanroVio {
    /// <summary>
    ///   Class LanroVio.PRINEZOModelClass
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfaces("LanroVio._IMOPSModelEvents\0\0")]
    [System.Runtime.InteropServices.Guid("5399FED9-B7DE-4185-B90C-98154E43F2F7")]
    [System.Runtime.InteropServices.ComImport()]
    public partial class PRINEZOModelClass : IMOPSModel, PRINEZOModel, _IMOPSModelEvents_Event {
        
        /// <summary>
        /// Failures in any extern call here come back from COM as HRESULTs and surface as
        /// COMException.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(999)]
        public virtual extern void Test();

        /// <summary>
        /// Cost and Name are optional VARIANTs. Pass Type.Missing, or omit them where the language
        /// allows, to leave them unset. Passing null sends an empty VARIANT instead, which the
        /// engine may treat differently.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern void AddCol(
                    [System.Runtime.InteropServices.In()] double LB, 
                    [System.Runtime.InteropServices.In()] double UB, 
                    [System.Runtime.InteropServices.In()] PRINEZOColType Type, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Cost, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Name);

        /// <summary>
        /// The argument is typed object and marshalled as IDispatch, so the compiler accepts any
        /// value. The object handed in must expose IDispatch, because the static type gives no
        /// check. AttachVar takes the same kind of object plus an Index VARIANT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(145)]
        public virtual extern void AddVar([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object PRINEZOVar);

        /// <summary>
        /// Row and Col come first here, while DelNZ takes Col before Row. Keep the argument order
        /// straight when switching between the two calls.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(37)]
        public virtual extern void AddNZ(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Row, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Col, 
                    [System.Runtime.InteropServices.In()] double newVal);

        /// <summary>
        /// Name is an optional VARIANT; omit it with Type.Missing instead of passing null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(12)]
        public virtual extern void AddRow(
                    [System.Runtime.InteropServices.In()] double LB, 
                    [System.Runtime.InteropServices.In()] double UB, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Name);

        /// <summary>
        /// Mirrors AddVar on the Res side, with the same IDispatch marshalling of a plain object.
        /// The parameter type does not tell the two kinds apart, so passing a Var object here, or a
        /// Res object to AddVar, compiles without complaint.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(146)]
        public virtual extern void AddRes([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object PRINEZORes);

        /// <summary>
        /// Unlike AddVar, this takes an Index along with the object. Index travels as a VARIANT, as
        /// the column and row indices do elsewhere in this class, so a boxed int or any other value
        /// a VARIANT can hold reaches the engine unchanged.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(32)]
        public virtual extern void AttachVar(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object PRINEZOVar, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Res counterpart of AttachVar. It pairs an IDispatch object with a VARIANT Index in the
        /// same way, and its parameter types likewise do not separate Var objects from Res objects.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(33)]
        public virtual extern void AttachRes(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object PRINEZORes, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Takes no arguments and returns nothing, so its effect shows only through later reads.
        /// Names read with get_ColName or get_RowName before this call can differ from those read
        /// after it, so redo any name-keyed lookups.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        public virtual extern void AutoRenameVariables();

        /// <summary>
        /// After this the column and row indices held by the caller no longer refer to anything.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(14)]
        public virtual extern void DelModel();

        /// <summary>
        /// Deleting a column can move the positions of the columns after it, so int indices cached
        /// earlier may then point elsewhere.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(26)]
        public virtual extern void DelCol([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Col);

        /// <summary>
        /// As with DelCol, int row indices cached before the deletion may no longer match.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(27)]
        public virtual extern void DelRow([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Row);

        /// <summary>
        /// Column comes before row in this call, the reverse of AddNZ, get_NZ and set_NZ.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(30)]
        public virtual extern void DelNZ(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Col, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Row);

        /// <summary>
        /// Takes only the model file name, as a BSTR. ReadAMPLModel takes the same name plus a
        /// by-reference DATFileNames array, so the two are not interchangeable at the call site.
        /// AMPLOutputBuffer and AMPLOutputBufferMaxSize at the end of the class share this prefix.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(151)]
        public virtual extern void ExecuteAMPLModel([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string MODFileName);

        /// <summary>
        /// One BSTR goes in and nothing comes back, so anything the engine does with FileName is
        /// visible only through later calls. A failure arrives as a COMException rather than as a
        /// return value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(25)]
        public virtual extern void GenFileNames([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string FileName);

        /// <summary>
        /// Every out value is filled by the engine. Min, Max, Default and Value are VARIANTs whose
        /// runtime type depends on the parameter's type, so check that type before casting.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(47)]
        public virtual extern void GetParameterInfo(
                    [System.Runtime.InteropServices.In()] int ParameterID, 
                    out int Type, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string Name, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Min, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Max, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Default, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object Value, 
                    out int StingLen, 
                    out int NumberOfOptions, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string bsDescription, 
                    out int lpCategory, 
                    out int lpControl);

        /// <summary>
        /// Reads one option of a parameter by number. Calling GetParameterInfo first gives the
        /// option count that bounds lOptionID.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(58)]
        public virtual extern void GetParameterOption(
                    [System.Runtime.InteropServices.In()] int lParameterID, 
                    [System.Runtime.InteropServices.In()] int lOptionID, 
                    out int lpOptionValue, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string bsOptionName);

        /// <summary>
        /// Acts on the engine's worker thread from outside the normal optimize flow.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(46)]
        public virtual extern void KillThread();

        /// <summary>
        /// Blocks the calling thread until the engine returns. Use OptimizeAsync where the caller
        /// must stay responsive.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(19)]
        public virtual extern void Optimize();

        /// <summary>
        /// Returns while the engine keeps working. Results should be read only after completion is
        /// signalled through the _IMOPSModelEvents source interface, or after stopping with
        /// StopOptimizeAsync.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(44)]
        public virtual extern void OptimizeAsync();

        /// <summary>
        /// A params object[] travels as one SAFEARRAY of VARIANTs, so an empty call sends an empty
        /// array and not null. The name suggests coefficients and columns are interleaved, so
        /// element order matters.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(39)]
        public virtual extern void AddObjSum([System.Runtime.InteropServices.In()] ref object[] CoeffsAndCols);

        /// <summary>
        /// DATFileNames travels as a SAFEARRAY of VARIANTs, so any number of data files, including
        /// none, can follow the model file.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(16)]
        public virtual extern void ReadAMPLModel(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string MODFileName, 
                    [System.Runtime.InteropServices.In()] ref object[] DATFileNames);

        /// <summary>
        /// DATFileName is an optional VARIANT, so a model file can be read without any data file.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(43)]
        public virtual extern void ReadMathProgModel(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string MODFileName, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object DATFileName);

        /// <summary>
        /// The file format is passed explicitly as a PRINEZOFileFormatType, which travels as its
        /// integer value, so that enum must keep the engine's numbering. Leaving off In changes
        /// nothing for by-value arguments. WriteModel takes the same two arguments in the same
        /// order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(17)]
        public virtual extern void ReadModel(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, 
                    PRINEZOFileFormatType eFileFormat);

        /// <summary>
        /// Takes a single file name with neither a data file nor a format, unlike ReadModel and
        /// ReadMathProgModel. IsMPLAvailable, MPLWorkingDirectory, MPLErrorLine and MPLErrorMessage
        /// at the end of the class share this call's MPL prefix.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(45)]
        public virtual extern void ReadMPLModel([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Loads parameter values from a profile; later set_Parameter calls override what it
        /// loaded.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(18)]
        public virtual extern void ReadProfile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string ProfileName);

        /// <summary>
        /// Sets every parameter back to the engine's defaults, including any loaded with
        /// ReadProfile.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(24)]
        public virtual extern void ResetParameters();

        /// <summary>
        /// All three arguments are VARIANTs carrying parallel arrays; entries are matched up by
        /// position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(36)]
        public virtual extern void SetNZStair(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object RowIndices, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object ColIndices, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Nonzeros);

        /// <summary>
        /// FRestricted and FHidden keep this member out of object browsers and away from late-bound
        /// script callers, but early-bound .NET code can still call it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(20)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted | System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void SetRequiresSaveProperties(int bSave);

        /// <summary>
        /// pbDirty is passed by reference so the engine can report back through the same variable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(21)]
        public virtual extern void ShowPropertyPage(ref int pbDirty);

        /// <summary>
        /// Pairs with OptimizeAsync. After stopping, solution values may be partial.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(157)]
        public virtual extern void StopOptimizeAsync();

        /// <summary>
        /// The four range bounds are optional VARIANTs. Omit them with Type.Missing so the engine
        /// picks its own range; supplying only some of them is allowed by the signature.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(48)]
        public virtual extern void WriteDebugModel(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object StartRow, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object EndRow, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object StartCol, 
                    [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object EndCol);

        /// <summary>
        /// Takes the same FileName and PRINEZOFileFormatType pair as ReadModel, in the same order,
        /// so one format value can drive both. The enum travels as an integer, so reordering its
        /// members would change which format the engine is asked for.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(23)]
        public virtual extern void WriteModel(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, 
                    PRINEZOFileFormatType eFileFormat);

        /// <summary>
        /// Writes the current parameter values, so a later ReadProfile can restore them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(28)]
        public virtual extern void WriteProfile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string ProfileName);

        /// <summary>
        /// Reads the ColCost value for one Index. set_ColCost, just below, writes it with the same
        /// Index form. AddCol's optional Cost argument and _ChangeCol's pdCost are the other places
        /// this class passes a cost in.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(103)]
        public virtual extern double get_ColCost([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// The setter shares DispId 103 with get_ColCost because both are accessors of one COM
        /// property; giving them different ids would split the property for late-bound callers.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(103)]
        public virtual extern void set_ColCost(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.In()] double pVal);

        /// <summary>
        /// ColName is a VARIANT. The returned int is the form that get_ColName and set_ColName
        /// require, because those accessors take no name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(142)]
        public virtual extern int get_ColIndex([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object ColName);

        /// <summary>
        /// The solution accessors below return whatever the engine holds, so call them only after
        /// an optimize call has finished.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(104)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern double get_ColIPSol([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Shares DispId 105 with set_ColLB, forming one indexed COM property, so late-bound
        /// callers reach both accessors through that id. AddCol's LB and _ChangeCol's pdLB are the
        /// other arguments carrying an LB value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(105)]
        public virtual extern double get_ColLB([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Writes one double for the given Index per call. Nothing in this class compares it with
        /// the ColUB value, so any rule between the two is left to the engine, and a violation can
        /// only come back as a COMException.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(105)]
        public virtual extern void set_ColLB(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.In()] double pVal);

        /// <summary>
        /// Returns one double per call, so reading a full vector costs one COM round trip per
        /// column. NumberOfCols gives the count to loop over. get_ColIPSol, above, reads the IPSol
        /// value for the same Index in the same way.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(106)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern double get_ColLPSol([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Unlike most accessors here, Index is a plain int rather than a VARIANT, so a column name
        /// cannot be passed to look up a column's name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(107)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_ColName([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Shares DispId 107 with get_ColName and also takes a plain int Index. The marshaller
        /// builds a BSTR from pVal and frees it when the call returns, so the engine never holds on
        /// to the managed string itself.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(107)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern void set_ColName(
                    [System.Runtime.InteropServices.In()] int Index, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string pVal);

        /// <summary>
        /// Reduced costs, like duals, exist only after an optimize run.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(108)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern double get_ColRedCost([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Returns PRINEZOColRowStatusType, the same enum get_RowStatus returns, so one switch can
        /// handle both. The integer from COM is cast to the enum without a range check, so a value
        /// with no named member can still appear.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(109)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern PRINEZOColRowStatusType get_ColStatus([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Returns the same PRINEZOColType that AddCol's Type and _ChangeCol's peType take, so a
        /// value read here can be passed straight back to either call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(110)]
        public virtual extern PRINEZOColType get_ColType([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Shares DispId 110 with get_ColType. The enum travels as its integer value, so
        /// PRINEZOColType must number its members exactly as the engine does, or a column is given
        /// a different type than the one named.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(110)]
        public virtual extern void set_ColType(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.In()] PRINEZOColType pVal);

        /// <summary>
        /// Pairs with set_ColUB under DispId 111 as the UB counterpart of get_ColLB. AddCol's UB
        /// argument and _ChangeCol's pdUB are the other places a UB value is passed in.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(111)]
        public virtual extern double get_ColUB([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Writes a single double for one Index per call. There is no array form here, unlike
        /// set_NZs for coefficients, so updating many columns means one COM call each.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(111)]
        public virtual extern void set_ColUB(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.In()] double pVal);

        /// <summary>
        /// Reads one coefficient by vRow and vCol, in the same row-then-column order as AddNZ and
        /// set_NZ. For many coefficients, get_NZs returns them in one call instead of one COM round
        /// trip each.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(150)]
        public virtual extern double get_NZ(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object vRow, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object vCol);

        /// <summary>
        /// The setter shares DispId 150 with get_NZ as one indexed property over a (row, column)
        /// pair, so both ids have to stay equal.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(150)]
        public virtual extern void set_NZ(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object vRow, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object vCol, 
                    [System.Runtime.InteropServices.In()] double pVal);

        /// <summary>
        /// Returns a VARIANT whose contents depend on the index arrays given; cast it only after
        /// checking its runtime type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(149)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object get_NZs(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object RowIndices, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object ColIndices);

        /// <summary>
        /// The setter shares DispId 149 with get_NZs. The index and value arguments are VARIANTs,
        /// so whole arrays can travel in one call rather than one coefficient per call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(149)]
        public virtual extern void set_NZs(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object RowIndices, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object ColIndices, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object pVal);

        /// <summary>
        /// Looks a parameter up by its BSTR name and returns the value as a VARIANT, so the managed
        /// result may be a boxed int, double, string or other type. Test it with is before casting.
        /// GetParameterInfo reads parameters by numeric id instead of by name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(130)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object get_Parameter([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string ParameterName);

        /// <summary>
        /// The setter shares DispId 130 with get_Parameter. The value is a VARIANT, so its runtime
        /// type has to be one the engine accepts for that parameter name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(130)]
        public virtual extern void set_Parameter(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string ParameterName, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object pVal);

        /// <summary>
        /// The result is typed object. Casting it to IMOPSRes or PRINEZORes queries the native
        /// object for that interface and throws InvalidCastException if the interface is not
        /// supported.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(148)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object get_Res([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// The setter shares DispId 148 with get_Res. The value is marshalled as IDispatch, so it
        /// has to be a COM-visible object and not a plain managed value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(148)]
        public virtual extern void set_Res(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object pVal);

        /// <summary>
        /// Duals come from the LP solve and mean nothing before an optimize run.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(138)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern double get_RowDual([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Returns the int position for a row name, which get_RowName and set_RowName need because
        /// they accept only an int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(144)]
        public virtual extern int get_RowIndex([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object RowName);

        /// <summary>
        /// Row counterpart of get_ColIPSol, with the same VARIANT index and the same cost of one
        /// COM call per value. NumberOfRows gives the count to loop over.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(137)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern double get_RowIPSol([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Reads the RowLHS double for one Index, addressed as a VARIANT like the other row
        /// getters. set_RowLHS, below, writes it under the same DispId 133.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(133)]
        public virtual extern double get_RowLHS([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Takes one Index and one double per call, as set_RowRHS does. Rows have no array setter,
        /// so changing many rows means one COM call per row.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(133)]
        public virtual extern void set_RowLHS(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.In()] double pVal);

        /// <summary>
        /// Returns the LPSol double for one row. LPObjFunctValue, at the end of the class, is a
        /// single model-wide double rather than a value per row.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(136)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern double get_RowLPSol([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Index is a plain int here, unlike the VARIANT indices used by the other row accessors.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(135)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_RowName([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Shares DispId 135 with get_RowName and, like set_ColName, takes a plain int Index and a
        /// BSTR freed by the marshaller after the call. get_RowIndex works by name, so a lookup by
        /// the old name may no longer succeed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(135)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern void set_RowName(
                    [System.Runtime.InteropServices.In()] int Index, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] string pVal);

        /// <summary>
        /// Returns the same PRINEZOColRowStatusType as get_ColStatus. The integer from COM is cast
        /// to the enum unchecked, so handle values that match no named member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(139)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        public virtual extern PRINEZOColRowStatusType get_RowStatus([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Reads the RowRHS double for one Index. It shares DispId 134 with set_RowRHS, just below,
        /// so late-bound callers see the two as one indexed property.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(134)]
        public virtual extern double get_RowRHS([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index);

        /// <summary>
        /// Each call crosses into COM once for one row. _ChangeRow, further down, instead takes a
        /// zero-based-named int index with by-reference bounds and name in a single call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(134)]
        public virtual extern void set_RowRHS(
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] [System.Runtime.InteropServices.In()] object Index, 
                    [System.Runtime.InteropServices.In()] double pVal);

        /// <summary>
        /// bsName is passed by reference even though it is marked In, so the marshaller copies the
        /// string both ways. Pass a variable, not a literal.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _AddVarSetElement([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] ref string bsName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pIMOPSVarSet);

        /// <summary>
        /// As with _AddVarSetElement, the name goes by reference and the set object must be
        /// COM-visible.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(38)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _AddResSetElement([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] ref string bsName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pIMOPSResSet);

        /// <summary>
        /// Index1 is an out value set by the engine; its earlier value is ignored.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(140)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void VarSetStartIndex([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object pIMOPSVarSet, out int Index1);

        /// <summary>
        /// Res counterpart of VarSetStartIndex. Because Index1 is out, C# requires no initial value
        /// and treats the variable as assigned only after a normal return. In a catch block
        /// following a throw, it is not definitely assigned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(141)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void ResSetStartIndex([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object pIMOPSResSet, out int Index1);

        /// <summary>
        /// Every field is passed by reference, so callers need local variables for the bounds,
        /// type, cost and name. None of them can be omitted the way AddCol allows.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(15)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _ChangeCol([System.Runtime.InteropServices.In()] int lIndex0, [System.Runtime.InteropServices.In()] ref double pdLB, 
                    [System.Runtime.InteropServices.In()] ref double pdUB, 
                    [System.Runtime.InteropServices.In()] ref PRINEZOColType peType, 
                    [System.Runtime.InteropServices.In()] ref double pdCost, 
                    [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] ref string pbsName);

        /// <summary>
        /// The bounds and name go by reference, so callers must supply variables and not constants.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(31)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _ChangeRow([System.Runtime.InteropServices.In()] int lIndex0, [System.Runtime.InteropServices.In()] ref double pdLB, [System.Runtime.InteropServices.In()] ref double pdUB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In()] ref string pbsName);

        /// <summary>
        /// Hidden but still callable from managed code. It takes the set object as IDispatch, the
        /// same kind of object _AddResSetElement takes alongside its by-reference name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(34)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _ClearPRINEZOResSet([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object PRINEZOResSet);

        /// <summary>
        /// Var counterpart of _ClearPRINEZOResSet, with the same IDispatch marshalling. The two
        /// differ only in DispId, 35 here and 34 there, so a late-bound caller that mixes up the
        /// ids reaches the other set kind.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(35)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _ClearPRINEZOVarSet([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] [System.Runtime.InteropServices.In()] object PRINEZOVarSet);

        /// <summary>
        /// Takes a stub file name as a BSTR without In, which marshals a by-value string the same
        /// way. _WriteAMPLSolStub, below, takes the same kind of single argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(40)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void ReadAMPLStub([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string StubFileName);

        /// <summary>
        /// Paired by name with ReadAMPLStub. Both take one BSTR file name and return nothing, so
        /// success shows only as the absence of a COMException.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(41)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern void _WriteAMPLSolStub([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string StubFileName);
    
        /// <summary>
        /// Raised by the engine through the _IMOPSModelEvents connection point when a run ends.
        /// </summary>
        public virtual extern event _IMOPSModelEvents_OptimizationFinishedEventHandler OptimizationFinished;

        /// <summary>
        /// A read-only count. DispId 201 sits on the property and InternalCall on its get accessor.
        /// It is the loop bound for the per-row getters, each of which costs one COM call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(201)]
        public virtual extern int NumberOfRows { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Column count, the loop bound for get_ColLPSol, get_ColIPSol and the other per-column
        /// getters. Each of those makes one COM call per column.
        /// </summary>
        [System.Runtime.InteropServices.DispId(202)]
        public virtual extern int NumberOfCols { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Each read is a fresh COM call, so nothing is cached on the managed side. Reading it
        /// after AddNZ, DelNZ or SetNZStair returns whatever the engine reports at that moment.
        /// </summary>
        [System.Runtime.InteropServices.DispId(203)]
        public virtual extern int NumberOfNZ { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// A read-only int. GetParameterInfo and GetParameterOption take int parameter ids, and
        /// this count is the bound to iterate up to if those ids run consecutively.
        /// </summary>
        [System.Runtime.InteropServices.DispId(204)]
        public virtual extern int NumberOfParameters { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Typed int, not bool, so test it for nonzero rather than comparing it with 1. A COM true
        /// can arrive as -1 as well as 1.
        /// </summary>
        [System.Runtime.InteropServices.DispId(205)]
        public virtual extern int IsIPModel { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Returns PRINEZOSolverStatusTyp as an integer cast without checking, so unnamed values
        /// can appear. SolutionStatus, just below, is a separate enum type read through its own
        /// DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispId(206)]
        public virtual extern PRINEZOSolverStatusTyp SolverStatus { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// A different enum type from SolverStatus, so comparing the two needs a cast to int. Each
        /// read goes to COM, so read it once into a local if several checks follow.
        /// </summary>
        [System.Runtime.InteropServices.DispId(207)]
        public virtual extern PRINEZOSolutionStatusTyp SolutionStatus { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// The getter's BSTR is copied into a managed string and then freed by the marshaller. A
        /// null BSTR comes back as a null string, so check it before using string members.
        /// </summary>
        [System.Runtime.InteropServices.DispId(208)]
        public virtual extern string LastSolverMessage { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// A model-wide double fetched on each access. The per-element LPSol getters, get_ColLPSol
        /// and get_RowLPSol, give the matching per-column and per-row values.
        /// </summary>
        [System.Runtime.InteropServices.DispId(209)]
        public virtual extern double LPObjFunctValue { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// IP counterpart of LPObjFunctValue, also a single double fetched fresh on every read. It
        /// sits beside IsIPModel, the int flag sharing its IP prefix.
        /// </summary>
        [System.Runtime.InteropServices.DispId(210)]
        public virtual extern double IPObjFunctValue { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Every read copies the BSTR into a new managed string, so reading large output repeatedly
        /// allocates each time. Keep the result in a local rather than reading the property in a
        /// loop.
        /// </summary>
        [System.Runtime.InteropServices.DispId(211)]
        public virtual extern string AMPLOutputBuffer { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// The only int property in the class with a setter. Both accessors are extern and share
        /// DispId 212, and its name ties it to AMPLOutputBuffer just above.
        /// </summary>
        [System.Runtime.InteropServices.DispId(212)]
        public virtual extern int AMPLOutputBufferMaxSize { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// Read-write string. The setter's param attribute marshals the value as BSTR, just as the
        /// getter's return attribute does, so a null assigned here travels as a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(213)]
        public virtual extern string LocationOfMOPSDLL { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// Same read-write BSTR shape as LocationOfMOPSDLL. ExecuteAMPLModel, ReadAMPLModel,
        /// ReadAMPLStub and _WriteAMPLSolStub share its AMPL prefix.
        /// </summary>
        [System.Runtime.InteropServices.DispId(214)]
        public virtual extern string LocationOfAMPLEXE { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// A separate setting from LocationOfAMPLEXE despite the similar name, with its own DispId
        /// 215. Assigning one does not assign the other through this class.
        /// </summary>
        [System.Runtime.InteropServices.DispId(215)]
        public virtual extern string LocationOfMOPSAMPLEXE { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// Read-write BSTR like the other Location properties. ReadMathProgModel is the call
        /// sharing its MathProg prefix.
        /// </summary>
        [System.Runtime.InteropServices.DispId(216)]
        public virtual extern string LocationOfMathProgDLL { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// A read-only string. Nothing in this class parses it into a version type, so any
        /// comparison has to be done on the text.
        /// </summary>
        [System.Runtime.InteropServices.DispId(217)]
        public virtual extern string MOPSDLLVersion { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Another int flag like IsIPModel, so test it for nonzero. It is read-only and fetched
        /// from COM on every access.
        /// </summary>
        [System.Runtime.InteropServices.DispId(218)]
        public virtual extern int IsMPLAvailable { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// The only MPL-named property with a setter. IsMPLAvailable, MPLErrorLine and
        /// MPLErrorMessage are read-only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(219)]
        public virtual extern string MPLWorkingDirectory { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// A plain int read on demand. Pair it with MPLErrorMessage, the string member sharing the
        /// same prefix.
        /// </summary>
        [System.Runtime.InteropServices.DispId(220)]
        public virtual extern int MPLErrorLine { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// A BSTR copied into a managed string on each read. Like LastSolverMessage, it comes back
        /// as null when the engine returns a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(221)]
        public virtual extern string MPLErrorMessage { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }
    }
}
