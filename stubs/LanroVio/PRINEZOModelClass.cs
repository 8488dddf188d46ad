// STAND-IN for the engine's COM coclass LanroVio.PRINEZOModelClass (LanroVio/src/PRINEZOModelClass.cs).
// No COM here: this managed class implements the interop's interfaces and does the engine's work itself.
// This file: the members the studio never calls (NotSupportedException); the rest is in
// Engine.cs (reading, converting, parameters, results) and Solver.cs (solving).
namespace LanroVio
{
    using System;
    using System.Runtime.InteropServices;

    public partial class PRINEZOModelClass : IMOPSModel, PRINEZOModel, _IMOPSModelEvents_Event
    {
        public PRINEZOModelClass() { }


        // ---- members the studio does not call -------------------------------------------------
        public virtual void Test() { throw new NotSupportedException(); }
        public virtual void AddCol(double LB, double UB, PRINEZOColType Type, [Optional] object Cost, [Optional] object Name) { throw new NotSupportedException(); }
        public virtual void AddVar(object PRINEZOVar) { throw new NotSupportedException(); }
        public virtual void AddNZ(object Row, object Col, double newVal) { throw new NotSupportedException(); }
        public virtual void AddRow(double LB, double UB, [Optional] object Name) { throw new NotSupportedException(); }
        public virtual void AddRes(object PRINEZORes) { throw new NotSupportedException(); }
        public virtual void AttachVar(object PRINEZOVar, object Index) { throw new NotSupportedException(); }
        public virtual void AttachRes(object PRINEZORes, object Index) { throw new NotSupportedException(); }
        public virtual void DelModel() { throw new NotSupportedException(); }
        public virtual void DelCol(object Col) { throw new NotSupportedException(); }
        public virtual void DelRow(object Row) { throw new NotSupportedException(); }
        public virtual void DelNZ(object Col, object Row) { throw new NotSupportedException(); }
        public virtual void GenFileNames(string FileName) { throw new NotSupportedException(); }
        public virtual void Optimize() { throw new NotSupportedException(); }
        public virtual void AddObjSum(ref object[] CoeffsAndCols) { throw new NotSupportedException(); }
        public virtual void SetNZStair(object RowIndices, object ColIndices, object Nonzeros) { throw new NotSupportedException(); }
        public virtual void SetRequiresSaveProperties(int bSave) { throw new NotSupportedException(); }
        public virtual double get_ColCost(object Index) { throw new NotSupportedException(); }
        public virtual void set_ColCost(object Index, double pVal) { throw new NotSupportedException(); }
        public virtual double get_ColLB(object Index) { throw new NotSupportedException(); }
        public virtual void set_ColLB(object Index, double pVal) { throw new NotSupportedException(); }
        public virtual void set_ColName(int Index, string pVal) { throw new NotSupportedException(); }
        public virtual double get_ColRedCost(object Index) { throw new NotSupportedException(); }
        public virtual PRINEZOColRowStatusType get_ColStatus(object Index) { throw new NotSupportedException(); }
        public virtual PRINEZOColType get_ColType(object Index) { throw new NotSupportedException(); }
        public virtual void set_ColType(object Index, PRINEZOColType pVal) { throw new NotSupportedException(); }
        public virtual double get_ColUB(object Index) { throw new NotSupportedException(); }
        public virtual void set_ColUB(object Index, double pVal) { throw new NotSupportedException(); }
        public virtual double get_NZ(object vRow, object vCol) { throw new NotSupportedException(); }
        public virtual void set_NZ(object vRow, object vCol, double pVal) { throw new NotSupportedException(); }
        public virtual object get_NZs(object RowIndices, object ColIndices) { throw new NotSupportedException(); }
        public virtual void set_NZs(object RowIndices, object ColIndices, object pVal) { throw new NotSupportedException(); }
        public virtual object get_Res(object Index) { throw new NotSupportedException(); }
        public virtual void set_Res(object Index, object pVal) { throw new NotSupportedException(); }
        public virtual double get_RowDual(object Index) { throw new NotSupportedException(); }
        public virtual double get_RowIPSol(object Index) { throw new NotSupportedException(); }
        public virtual double get_RowLHS(object Index) { throw new NotSupportedException(); }
        public virtual void set_RowLHS(object Index, double pVal) { throw new NotSupportedException(); }
        public virtual double get_RowLPSol(object Index) { throw new NotSupportedException(); }
        public virtual string get_RowName(int Index) { throw new NotSupportedException(); }
        public virtual void set_RowName(int Index, string pVal) { throw new NotSupportedException(); }
        public virtual PRINEZOColRowStatusType get_RowStatus(object Index) { throw new NotSupportedException(); }
        public virtual double get_RowRHS(object Index) { throw new NotSupportedException(); }
        public virtual void set_RowRHS(object Index, double pVal) { throw new NotSupportedException(); }
        public virtual void _AddVarSetElement(ref string bsName, object pIMOPSVarSet) { throw new NotSupportedException(); }
        public virtual void _AddResSetElement(ref string bsName, object pIMOPSResSet) { throw new NotSupportedException(); }
        public virtual void VarSetStartIndex(object pIMOPSVarSet, out int Index1) { throw new NotSupportedException(); }
        public virtual void ResSetStartIndex(object pIMOPSResSet, out int Index1) { throw new NotSupportedException(); }
        public virtual void _ChangeCol(int lIndex0, ref double pdLB, ref double pdUB, ref PRINEZOColType peType, ref double pdCost, ref string pbsName) { throw new NotSupportedException(); }
        public virtual void _ChangeRow(int lIndex0, ref double pdLB, ref double pdUB, ref string pbsName) { throw new NotSupportedException(); }
        public virtual void _ClearPRINEZOResSet(object PRINEZOResSet) { throw new NotSupportedException(); }
        public virtual void _ClearPRINEZOVarSet(object PRINEZOVarSet) { throw new NotSupportedException(); }
        public virtual void ReadAMPLStub(string StubFileName) { throw new NotSupportedException(); }
        public virtual void _WriteAMPLSolStub(string StubFileName) { throw new NotSupportedException(); }
    }
}
