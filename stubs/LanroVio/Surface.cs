namespace LanroVio
{
    using System;
    using System.Runtime.InteropServices;

    public partial class PRINEZOModelClass
    {
        public virtual void AutoRenameVariables() { throw new NotImplementedException(); }
        public virtual void ExecuteAMPLModel(string MODFileName) { throw new NotImplementedException(); }
        public virtual void GetParameterInfo(int ParameterID, out int Type, out string Name, out object Min, out object Max, out object Default, out object Value, out int StingLen, out int NumberOfOptions, out string bsDescription, out int lpCategory, out int lpControl) { throw new NotImplementedException(); }
        public virtual void GetParameterOption(int lParameterID, int lOptionID, out int lpOptionValue, out string bsOptionName) { throw new NotImplementedException(); }
        public virtual void KillThread() { throw new NotImplementedException(); }
        public virtual void OptimizeAsync() { throw new NotImplementedException(); }
        public virtual void ReadAMPLModel(string MODFileName, ref object[] DATFileNames) { throw new NotImplementedException(); }
        public virtual void ReadMathProgModel(string MODFileName, [Optional] object DATFileName) { throw new NotImplementedException(); }
        public virtual void ReadModel(string FileName, PRINEZOFileFormatType eFileFormat) { throw new NotImplementedException(); }
        public virtual void ReadMPLModel(string FileName) { throw new NotImplementedException(); }
        public virtual void ReadProfile(string ProfileName) { throw new NotImplementedException(); }
        public virtual void ResetParameters() { throw new NotImplementedException(); }
        public virtual void ShowPropertyPage(ref int pbDirty) { throw new NotImplementedException(); }
        public virtual void StopOptimizeAsync() { throw new NotImplementedException(); }
        public virtual void WriteDebugModel(string FileName, [Optional] object StartRow, [Optional] object EndRow, [Optional] object StartCol, [Optional] object EndCol) { throw new NotImplementedException(); }
        public virtual void WriteModel(string FileName, PRINEZOFileFormatType eFileFormat) { throw new NotImplementedException(); }
        public virtual void WriteProfile(string ProfileName) { throw new NotImplementedException(); }
        public virtual int get_ColIndex(object ColName) { throw new NotImplementedException(); }
        public virtual double get_ColIPSol(object Index) { throw new NotImplementedException(); }
        public virtual double get_ColLPSol(object Index) { throw new NotImplementedException(); }
        public virtual string get_ColName(int Index) { throw new NotImplementedException(); }
        public virtual object get_Parameter(string ParameterName) { throw new NotImplementedException(); }
        public virtual void set_Parameter(string ParameterName, object pVal) { throw new NotImplementedException(); }
        public virtual int get_RowIndex(object RowName) { throw new NotImplementedException(); }

        public virtual int NumberOfRows { get { throw new NotImplementedException(); } }
        public virtual int NumberOfCols { get { throw new NotImplementedException(); } }
        public virtual int NumberOfNZ { get { throw new NotImplementedException(); } }
        public virtual int NumberOfParameters { get { throw new NotImplementedException(); } }
        public virtual int IsIPModel { get { throw new NotImplementedException(); } }
        public virtual PRINEZOSolverStatusTyp SolverStatus { get { throw new NotImplementedException(); } }
        public virtual PRINEZOSolutionStatusTyp SolutionStatus { get { throw new NotImplementedException(); } }
        public virtual string LastSolverMessage { get { throw new NotImplementedException(); } }
        public virtual double LPObjFunctValue { get { throw new NotImplementedException(); } }
        public virtual double IPObjFunctValue { get { throw new NotImplementedException(); } }
        public virtual string AMPLOutputBuffer { get { throw new NotImplementedException(); } }
        public virtual int AMPLOutputBufferMaxSize { get; set; }
        public virtual string LocationOfMOPSDLL { get; set; }
        public virtual string LocationOfAMPLEXE { get; set; }
        public virtual string LocationOfMOPSAMPLEXE { get; set; }
        public virtual string LocationOfMathProgDLL { get; set; }
        public virtual string MOPSDLLVersion { get { throw new NotImplementedException(); } }
        public virtual int IsMPLAvailable { get { return 1; } }
        public virtual string MPLWorkingDirectory { get; set; }
        public virtual int MPLErrorLine { get { throw new NotImplementedException(); } }
        public virtual string MPLErrorMessage { get { throw new NotImplementedException(); } }
    }
}
